''' <summary>
''' Tests ini's case-insensitive updating, inserting, appending and defaults, and tests the
''' TripleDES round trip. xUnit builds a new instance per test, so each test gets its own file from
''' GetTempFileName.
''' </summary>
Public Class IniTests
    Private ReadOnly iniFile As String = Path.GetTempFileName()

    <Fact>
    Public Sub WritesInPlaceOrAddsWhateverTheCase()
        File.WriteAllLines(iniFile, {"; note", "[clientVer]", "ver=7", "[b]", "z=1"})
        Dim settings As New Updater.ini(iniFile)
        settings.WriteString("clientver", "ver", "8")
        settings.WriteString("clientVer", "n", "2")
        settings.WriteString("c", "m", "3")
        Assert.Equal("8", settings.GetString("CLIENTVER", "VER", ""))
        ' "n=2" lands inside clientVer, before "[b]". The new "[c]" section goes at the end. The
        ' stored header keeps its original case, while "ver" is rewritten as given.
        Assert.Equal({"; note", "[clientVer]", "ver=8", "n=2", "[b]", "z=1", "[c]", "m=3"}, File.ReadAllLines(iniFile))
    End Sub

    <Fact>
    Public Sub GivesTheDefaultForWhatIsMissing()
        File.Delete(iniFile)
        Dim settings As New Updater.ini(iniFile)
        Assert.Equal("none", settings.GetString("a", "k", "none"))
        ' A section or key that does not match still falls back to the default.
        settings.WriteString("a", "k", "v")
        Assert.Equal("none", settings.GetString("b", "k", "none"))
        Assert.Equal("none", settings.GetString("a", "j", "none"))
    End Sub

    <Fact>
    Public Sub OnlyTheSamePassphraseDecrypts()
        Dim text As String = Updater.TripleDES_Encrypt("7", "secret")
        Assert.Equal("7", Updater.TripleDES_Decrypt(text, "secret"))
        ' With the wrong passphrase, decryption may throw on the padding check or return other
        ' text. The test accepts either.
        Try
            Assert.NotEqual("7", Updater.TripleDES_Decrypt(text, "other"))
        Catch ex As Security.Cryptography.CryptographicException
        End Try
    End Sub
End Class
