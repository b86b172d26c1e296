' Stand-in for the client launcher, which the updater starts again: it only writes to
' launcher.log in its working folder that it started.
Module Launcher
    Sub Main()
        File.AppendAllText("launcher.log", "launcher started" + vbNewLine)
    End Sub
End Module
