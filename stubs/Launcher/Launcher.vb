' Stand-in for the client launcher, another program that starts the updater and that the updater
' starts again: it only writes to launcher.log in the folder it runs in that it started.
Module Launcher
    Sub Main()
        File.AppendAllText("launcher.log", "launcher started" + vbNewLine)
    End Sub
End Module
