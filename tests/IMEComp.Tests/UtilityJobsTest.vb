Imports System.Diagnostics

''' <summary>The jobs of Utility.exe (U1-U5).</summary>
Public Class UtilityJobsTest

    ''' <summary>
    ''' Runs the sqlite3 command-line tool with the database and the SQL as two quoted arguments,
    ''' and returns what it printed. The output is read to its end before WaitForExit, so a full
    ''' output pipe cannot stall the child while the test waits on it.
    ''' </summary>
    Private Shared Function Sqlite(db As String, sql As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo("sqlite3", """" & db & """ """ & sql & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim out As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return out
    End Function

    ''' <summary>The start script in root, as a user runs it: ./run.sh program arguments.</summary>
    Private Shared Sub RunSh(root As String, arguments As String)
        ' The arguments are passed to bash as written, so "Utility.exe 99 -preVR ..." reaches
        ' run.sh as separate words. Output is not redirected and goes to the test's console.
        Dim script As Process = Process.Start(New ProcessStartInfo("bash", """" & Path.Combine(root, "run.sh") & """ " & arguments) With {.UseShellExecute = False})
        ' the upgrade summary closes itself after 10 s, then the program ends
        Assert.True(script.WaitForExit(120000))
        ' A non-zero exit from the script fails the test, as does a run longer than two minutes.
        Assert.Equal(0, script.ExitCode)
    End Sub

    <Fact>
    Public Sub U1_UpgradeRunsTheStepsBetweenTheVersionsInAnInstallTheStartScriptLaidOut()
        ' a copy of the repository's start script, schema scripts and placeholders, with the built programs in its run/bin
        Dim programs As String = GetType(UtilityJobsTest).Assembly.GetCustomAttributes(GetType(Reflection.AssemblyMetadataAttribute), False).Cast(Of Reflection.AssemblyMetadataAttribute)().Single().Value
        ' The programs folder comes from the test assembly's single AssemblyMetadata attribute,
        ' and the repository is two folders above it; a programs folder of /r/a/b gives /r.
        Dim repository As String = Path.GetFullPath(Path.Combine(programs, "..", ".."))
        ' A fresh folder name per run (32 hex digits, no dashes) keeps runs from using each
        ' other's install.
        Dim root As String = Path.Combine(Path.GetTempPath(), "u1_" & Guid.NewGuid().ToString("N"))
        Dim schema As String = Path.Combine(repository, "003_RegistersSetting", "schema", "data", "db")
        ' Each file is copied to the same relative place under root. Substring(repository.Length +
        ' 1) drops the repository path and its separator, so repository/resources/x.b64 lands at
        ' root/resources/x.b64 and run.sh at root/run.sh.
        For Each file As String In Directory.GetFiles(schema).Concat(Directory.GetFiles(Path.Combine(repository, "resources"), "*.b64")) _
                .Concat({Path.Combine(repository, "run.sh"), Path.Combine(repository, "stubs", "Windows", "fonts.conf")})
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(root, file.Substring(repository.Length + 1))))
            IO.File.Copy(file, Path.Combine(root, file.Substring(repository.Length + 1)))
        Next
        ' The built programs go flat into run/bin, where the start script is expected to find
        ' them.
        Directory.CreateDirectory(Path.Combine(root, "run", "bin"))
        For Each file As String In Directory.GetFiles(programs)
            IO.File.Copy(file, Path.Combine(root, "run", "bin", Path.GetFileName(file)))
        Next
        ' The first start lays out a new install; the steps below rely on run/data/db existing
        ' after it.
        RunSh(root, "NewInstall.exe")

        ' the install as 0.1.0.60 left it: no receiptStop yet, short item indexes and goods codes, no PtTreat; one training receipt
        Dim db As String = Path.Combine(root, "run", "data", "db")
        ' Each change below turns one part of the fresh install back to its older form, and each
        ' is checked against the asserts that follow the upgrade run.
        IO.File.Delete(Path.Combine(db, "receiptStop.mdb"))
        Sqlite(Path.Combine(db, "receiptUnchecked.mdb"), "DROP TABLE ReceiptSlipItemMaster; CREATE TABLE ReceiptSlipItemMaster (ReceiptIndex SMALLINT, GoodsCode INTEGER)")
        Sqlite(Path.Combine(db, "supply.mdb"), "DROP TABLE SupplySlipItemMaster; CREATE TABLE SupplySlipItemMaster (SlipIndex SMALLINT, GoodsCode INTEGER)")
        Sqlite(Path.Combine(db, "registerService.mdb"), "ALTER TABLE RegisterServiceMaster DROP COLUMN PtTreat")
        ' One row in receiptT.mdb must survive the upgrade; the assert on receiptT checks that its
        ' count is still 1.
        Sqlite(Path.Combine(db, "receiptT.mdb"), "INSERT INTO ReceiptSlipMaster (StoreCode, RegiCode, ReceiptSlipCode) VALUES (1, 1, 1)")

        ' the next start of the script runs the step as LiqPos starts it after an update from 0.1.0.60 to 0.1.0.75
        RunSh(root, "Utility.exe 99 -preVR 0 1 0 60 -newVR 0 1 0 75")

        ' .schema prints the CREATE statement, so the test looks for the upgraded column types as
        ' text.
        Assert.Contains("ReceiptIndex DOUBLE, GoodsCode DOUBLE", Sqlite(Path.Combine(db, "receiptUnchecked.mdb"), ".schema ReceiptSlipItemMaster"))
        Assert.Contains("SlipIndex DOUBLE", Sqlite(Path.Combine(db, "supply.mdb"), ".schema"))
        Assert.Contains("PtTreat", Sqlite(Path.Combine(db, "registerService.mdb"), ".schema"))
        ' receiptStop.mdb, deleted above, must be there again with an empty ReceiptSlipMaster.
        Assert.Equal("0", Sqlite(Path.Combine(db, "receiptStop.mdb"), "SELECT COUNT(*) FROM ReceiptSlipMaster").Trim())
        Assert.Equal("0", Sqlite(Path.Combine(db, "receiptReserve.mdb"), "SELECT COUNT(*) FROM ReceiptSlipMaster").Trim())
        Assert.Equal("1", Sqlite(Path.Combine(db, "receiptT.mdb"), "SELECT COUNT(*) FROM ReceiptSlipMaster").Trim())
        ' The folder is removed only when every assert has passed, so a failed run leaves its
        ' install in the temp folder.
        Directory.Delete(root, True)
    End Sub

    <Fact>
    Public Sub U2_EditorWritesAndReadsTheEncryptedFile()
        ' GetTempFileName creates an empty file, so the editor starts on an existing file with no
        ' content.
        Dim file As String = Path.GetTempFileName()
        Dim editor As New ConfigEditorForm(file, "pass1")
        editor.Show()
        editor.Controls("DataText").Text = "[Store]" & vbCrLf & "StoreNo=12"
        DirectCast(editor.Controls("WriteButton"), Button).PerformClick()

        ' The raw bytes must not contain the key name in plain text.
        Assert.DoesNotContain("StoreNo", System.Text.Encoding.UTF8.GetString(IO.File.ReadAllBytes(file)))
        Assert.Equal("[Store]" & vbCrLf & "StoreNo=12", New ConfigEditorForm(file, "pass1").Controls("DataText").Text)
        ' Reading with another password must not give back the same text.
        Assert.NotEqual("[Store]" & vbCrLf & "StoreNo=12", New ConfigEditorForm(file, "other").Controls("DataText").Text)
    End Sub

    <Fact>
    Public Sub U3_LicenceKeyToolFailsWithoutWmiAndWritesNoKey()
        Dim failure As Exception = Nothing
        ' Exceptions raised on the UI thread inside the form's event handling reach
        ' Application.ThreadException. The handler keeps the last one for the assert below.
        Dim handler As Threading.ThreadExceptionEventHandler = Sub(sender, e) failure = e.Exception
        AddHandler Application.ThreadException, handler
        CertUsbForm.ShowForm()
        ' The handler is removed right after ShowForm, so later tests see no such handler.
        RemoveHandler Application.ThreadException, handler

        Assert.IsType(Of NotImplementedException)(failure)
        ' Single fails unless exactly one CertUsbForm is open, so the form must stay open after
        ' its failure.
        Dim drives As ListBox = Application.OpenForms.OfType(Of CertUsbForm)().Single().Controls.OfType(Of ListBox)().Single()
        Assert.DoesNotContain(drives.Items.Cast(Of String)(), Function(item) item.Contains("USB"))
    End Sub

    <Fact>
    Public Sub U4_LogsShowOnlyOnceOpenedAndEach003TypeLandsInItsFile()
        ' base ends with a separator because the test and OpenLogFile get file names joined to it
        ' as plain text, such as base & "config.dat".
        Dim base As String = Path.Combine(Path.GetTempPath(), "u4_" & Guid.NewGuid().ToString("N"), "bin") & Path.DirectorySeparatorChar
        Directory.CreateDirectory(base)
        FileIO.PutToIniFileBinFromString("[Log]" & vbCrLf & "ErrFileName=err.log", base & "config.dat", "pw")
        ' Before OpenLogFile has run, ShowLog is expected to give -1.
        Assert.Equal(-1, MyLog.ShowLog(MyLog.LogType.err))

        Assert.Equal(0, MyLog.OpenLogFile(base, "config.dat", "pw"))
        MyLog.WriteLog("price lookup failed", MyLog.LogType.ErrorType)
        Assert.Equal(0, MyLog.ShowLog(MyLog.LogType.err))
        ' The name err.log comes from ErrFileName in the encrypted config. The file is read as
        ' Shift_JIS.
        Assert.Contains("price lookup failed", IO.File.ReadAllText(base & "err.log", System.Text.Encoding.GetEncoding("Shift_JIS")))
    End Sub

    <Fact>
    Public Sub U4_LinesLoggedFromSeveralThreadsAtOnceAllReachTheFile()
        ' The u4_<guid> folder is not created here, so the test relies on MyLogForm writing to a
        ' path whose folder does not exist yet.
        Dim file As String = Path.Combine(Path.GetTempPath(), "u4_" & Guid.NewGuid().ToString("N"), "com.log")
        Dim log As New MyLogForm(file)

        ' as the server's connection threads log each their own line
        Dim threads As Threading.Thread() = Enumerable.Range(0, 8).Select(Function(t) New Threading.Thread(
            Sub()
                For i As Integer = 1 To 100
                    log.WriteLog("received " & t & "-" & i)
                Next
            End Sub)).ToArray()
        Array.ForEach(threads, Sub(thread) thread.Start())
        Array.ForEach(threads, Sub(thread) thread.Join())
        ' 8 threads × 100 lines gives 800. A lost or merged line lowers the count.
        Assert.Equal(800, IO.File.ReadAllLines(file).Length)
    End Sub

    <Fact>
    Public Sub U5_Menu6ReturnsAndMenu8OpensTmp1Form()
        Dim menu As New UtilityMenuForm()
        menu.Show()
        ' The open forms are saved before Button6 so that the list afterwards can be compared with
        ' them.
        Dim before As Form() = Application.OpenForms.Cast(Of Form)().ToArray()
        DirectCast(menu.Controls("Button6"), Button).PerformClick()
        ' DoEvents lets any form that Button6's click posted appear before the lists are compared.
        Application.DoEvents()
        Assert.Equal(before, Application.OpenForms.Cast(Of Form)())
        Assert.True(menu.Visible)
        DirectCast(menu.Controls("Button8"), Button).PerformClick()
        Assert.Contains(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is Tmp1Form)
    End Sub

    <Fact>
    Public Sub U5_Tmp1FormPaintsItsPictureAndThenRests()
        Using form As New Tmp1Form()
            Dim picture As Control = form.Controls("PictureBox1")
            Dim paints As Integer = 0
            ' a picture that paints on and on is hidden after 10 paints, so that the loop below ends
            AddHandler picture.Paint, Sub()
                                          paints += 1
                                          If paints >= 10 Then picture.Hide()
                                      End Sub
            form.Show()
            For i As Integer = 1 To 20
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Next
            ' 20 pumps of 50 ms give about a second. 0 paints means the picture never drew, and 10
            ' or more means it kept repainting.
            Assert.InRange(paints, 1, 9)
        End Using
    End Sub
End Class
