' Runs the built Updater.exe with Mono in a folder of its own, as the client launcher starts it.
Public Class UpdateTests
    Private ReadOnly bin As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' Each test instance gets its own random folder, so runs share no files.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly settings As New Updater.ini(Path.Combine(dir, "settings", "config.ini"))

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(dir, "settings"))
        File.Copy(Path.Combine(bin, "Updater.exe"), Path.Combine(dir, "Updater.exe"))
        File.WriteAllText(Path.Combine(dir, "Client Launcher.exe"), "old")
        settings.WriteString("donotmodify", "val", "secret")
        ' The version is encrypted with the same passphrase stored under donotmodify, so Run can
        ' decrypt it with that passphrase.
        settings.WriteString("clientVer", "ver", Updater.TripleDES_Encrypt("7", "secret"))
    End Sub

    ''' <summary>
    ''' Runs Updater.exe under Mono in the test folder. With ends True, it asserts the process exits
    ''' within 60 s. With ends False, it asserts the process is still running after 10 s, then kills
    ''' it. Either way it returns the decrypted version left in config.ini.
    ''' </summary>
    Private Function Run(ByVal arguments As String, Optional ByVal ends As Boolean = True) As String
        Dim start As New ProcessStartInfo("mono", "Updater.exe " + arguments) With {.UseShellExecute = False, .WorkingDirectory = dir}
        ' MONO_IOMAP=all makes Mono treat file paths case-insensitively and map backslashes.
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        ' Only Updater.exe is copied, so MONO_PATH lets Mono load the other assemblies from the
        ' test output folder.
        start.EnvironmentVariables("MONO_PATH") = bin
        Dim started As Process = Process.Start(start)
        Assert.Equal(ends, started.WaitForExit(If(ends, 60000, 10000)))
        If Not ends Then started.Kill()
        Return Updater.TripleDES_Decrypt(settings.GetString("clientVer", "ver", ""), "secret")
    End Function

    <Fact>
    Public Sub ReplacesTheLauncherRaisesTheVersionAndStartsIt()
        Dim launcher As Byte() = File.ReadAllBytes(Path.Combine(bin, "ClientLauncher.exe"))
        File.WriteAllBytes(Path.Combine(dir, "ClientLauncherNew.exe"), launcher)
        Assert.Equal("8", Run("x|Client_Launcher.exe"))
        Assert.Equal(launcher, File.ReadAllBytes(Path.Combine(dir, "Client Launcher.exe")))
        Assert.False(File.Exists(Path.Combine(dir, "ClientLauncherNew.exe")))
        Dim log As String = Path.Combine(dir, "launcher.log")
        ' The launcher runs after the updater, so this waits up to 50 × 200 ms = 10 s for its log.
        For i As Integer = 1 To 50
            If Not File.Exists(log) Then Threading.Thread.Sleep(200)
        Next
        Assert.Equal("launcher started", File.ReadAllText(log).Trim())
    End Sub

    <Fact>
    Public Sub EndsAtOnceWithoutArgument()
        ' A snapshot of every file, used to prove the run neither created nor removed any.
        Dim files As String() = Directory.GetFiles(dir, "*", SearchOption.AllDirectories)
        Assert.Equal("7", Run(""))
        Assert.Equal(files, Directory.GetFiles(dir, "*", SearchOption.AllDirectories))
    End Sub

    <Fact>
    Public Sub KeepsTheVersionAndShowsTheErrorWhenTheUpdateFails()
        ' With no ClientLauncherNew.exe, the updater must stay open, keep version 7 and not start
        ' the launcher.
        Assert.Equal("7", Run("x|Client_Launcher.exe", False))
        Assert.False(File.Exists(Path.Combine(dir, "launcher.log")))
    End Sub
End Class
