' Replaces the launcher executable named in the first command-line argument with
' ClientLauncherNew.exe, then starts the replaced executable. It also raises the client version
' stored encrypted in the ini file, using a key read from that file. With no arguments the program
' exits at once.
Imports System.IO
Public Class Form1

    Private CommandLineArgs As ObjectModel.ReadOnlyCollection(Of String) = My.Application.CommandLineArgs
    Private inisettings As New ini(Application.StartupPath + "\settings\config.ini")
    Private cFiles As New List(Of String)
    ''' <summary>
    ''' Busy-waits while pumping messages, so the form repaints and the progress indicator animates
    ''' during pauses.
    ''' </summary>
    Sub wait(ByVal interval As Integer)
        Dim sw As New Stopwatch
        sw.Start()
        Do While sw.ElapsedMilliseconds < interval
            Application.DoEvents()
        Loop
        sw.Stop()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' CByte throws if the decrypted text isn't a number from 0 to 255, and this line sits
        ' outside the Try.
        Dim currver As Byte = CByte(TripleDES_Decrypt(inisettings.GetString("clientVer", "ver", ""), inisettings.GetString("donotmodify", "val", "")))

        For i = 0 To CommandLineArgs.Count - 1
            cFiles.Add(Replace(CommandLineArgs(i), "_", " "))
        Next
        If cFiles.Count > 0 Then
            ' Mono maps the window only once Load returns, unless Visible changes within it.
            Me.Visible = False
            Me.Show()
            Label1.Text = ""
            Me.Refresh()
            ' Fields are "|"-separated, and field 1 is the target file, so "x|Launcher.exe" gives
            ' "Launcher.exe".
            Dim updString As String() = cFiles(0).Split("|"c)

            Try
                Label1.Text = "Updating Client..."
                File.Delete(Application.StartupPath + "\" + updString(1))
                CircularProgress1.IsRunning = True
                wait(2000)
                File.Copy(Application.StartupPath + "\ClientLauncherNew.exe", Application.StartupPath + "\" + updString(1), True)
                File.Delete(Application.StartupPath + "\ClientLauncherNew.exe")
                ' Stores the incremented version, e.g. 3 becomes "4".
                inisettings.WriteString("clientver", "ver", TripleDES_Encrypt(CStr(currver + 1), inisettings.GetString("donotmodify", "val", "")))
                wait(2000)

                Process.Start(Application.StartupPath + "\" + updString(1))
                wait(500)
                Me.Close()
                End
            Catch ex As Exception
                ' Any failure ends the program, keeping whatever file steps already completed.
                MsgBox(ex.Message)
                End
            End Try
        Else
            End
        End If
    End Sub

End Class
