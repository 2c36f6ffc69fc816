' Stand-in for Windows Explorer, which the programs start to show a folder ("EXPLORER.EXE /n, <folder>").
' Built as EXPLORER.EXE into the program folder, where Mono starts it by name. It shows nothing.
Module Explorer
    Sub Main()
    End Sub
End Module
