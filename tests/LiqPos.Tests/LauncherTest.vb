Imports System.Text

''' <summary>
''' L1: LiqPos.exe, started as a program in a laid-out folder, updates from ..\download\Release when that version is newer.
''' </summary>
Public Class LauncherTest

    ''' <summary>
    ''' Both z.vr files and new.txt are written in this encoding.
    ''' </summary>
    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("shift_jis")

    ' Lays out root\bin (LiqPos.exe, z.vr) and root\download\Release (z.vr, new.txt); Nothing leaves a file out.
    Private Shared Function Layout(installed As String, download As String) As String
        Dim root As String = Path.Combine(Path.GetTempPath(), "l1-" & Guid.NewGuid().ToString("N"))
        Dim bin As String = Path.Combine(root, "bin")
        Dim rel As String = Path.Combine(root, "download", "Release")
        Directory.CreateDirectory(bin)
        Directory.CreateDirectory(rel)
        ' The LiqPos assembly under test is copied in as bin/LiqPos.exe, so the program runs from
        ' the laid-out folder.
        File.Copy(GetType(Global.LiqPos).Assembly.Location, Path.Combine(bin, "LiqPos.exe"))
        ' A version file has four lines, one per part: "1", "0", "0", "60" is 1.0.0.60.
        If installed IsNot Nothing Then File.WriteAllText(Path.Combine(bin, "z.vr"), installed, SJIS)
        If download IsNot Nothing Then File.WriteAllText(Path.Combine(rel, "z.vr"), download, SJIS)
        ' new.txt is always in the download; finding it in bin is what Updated takes as proof that
        ' the files were copied.
        File.WriteAllText(Path.Combine(rel, "new.txt"), "update", SJIS)
        Return root
    End Function

    Friend Shared Sub StartLiqPos(bin As String)
        Dim psi As New ProcessStartInfo("mono", "LiqPos.exe")
        psi.WorkingDirectory = bin
        psi.UseShellExecute = False
        ' MONO_IOMAP=all makes Mono match paths without regard to case and with backslashes, so
        ' Windows-style paths in the program resolve on Linux.
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            Assert.True(p.WaitForExit(60000), "LiqPos.exe did not end")
        End Using
    End Sub

    Private Shared Function Updated(root As String) As Boolean
        Return File.Exists(Path.Combine(root, "bin", "new.txt"))
    End Function

    <Fact>
    Public Sub NewerDownloadIsBackedUpAndCopiedOver()
        Dim root As String = Layout("1" & vbCrLf & "0" & vbCrLf & "0" & vbCrLf & "60", "1" & vbCrLf & "0" & vbCrLf & "0" & vbCrLf & "75")
        StartLiqPos(Path.Combine(root, "bin"))
        Assert.True(Updated(root))
        Assert.StartsWith("1" & vbCrLf & "0" & vbCrLf & "0" & vbCrLf & "75", File.ReadAllText(Path.Combine(root, "bin", "z.vr"), SJIS))
        Assert.EndsWith("60", File.ReadAllText(Path.Combine(root, "backup", "binOld", "z.vr"), SJIS))
    End Sub

    <Theory>
    <InlineData("1" & vbCrLf & "2" & vbCrLf & "0" & vbCrLf & "0", "1" & vbCrLf & "1" & vbCrLf & "9" & vbCrLf & "99")>
    <InlineData("1" & vbCrLf & "0" & vbCrLf & "0" & vbCrLf & "60", Nothing)>
    <InlineData(Nothing, "1" & vbCrLf & "0" & vbCrLf & "0" & vbCrLf & "75")>
    Public Sub OlderOrMissingVersionLeavesTheProgram(installed As String, download As String)
        Dim root As String = Layout(installed, download)
        StartLiqPos(Path.Combine(root, "bin"))
        Assert.False(Updated(root))
        ' No update also means no backup folder is made.
        Assert.False(Directory.Exists(Path.Combine(root, "backup")))
    End Sub

End Class
