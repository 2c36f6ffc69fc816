Imports System.Data
Imports System.Text

''' <summary>
''' A new install in a temporary run folder, as the program finds it: bin (the working folder) beside
''' log and data\db, every database made from the shipped schema scripts.
''' </summary>
Friend Module NewInstall

    Friend Function RepositoryRoot() As String
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(root, "003_RegistersSetting"))
            root = Path.GetDirectoryName(root)
        Loop
        Return root
    End Function

    ''' <summary>Lays out the run folder; its bin becomes the working folder and DB's program folder.</summary>
    Friend Sub LayOut(run As String)
        Dim bin As String = Path.Combine(run, "bin")
        Directory.CreateDirectory(bin)
        Directory.CreateDirectory(Path.Combine(run, "log"))
        Dim schema As String = Path.Combine(RepositoryRoot(), "003_RegistersSetting", "schema")
        For Each script As String In Directory.GetFiles(schema, "*.mdb.sql", SearchOption.AllDirectories)
            Sqlite(Path.Combine(run, script.Substring(schema.Length + 1).Replace(".sql", "")), File.ReadAllText(script))
        Next
        Environment.CurrentDirectory = bin
        DB.appPath = bin & "\"
    End Sub

    ''' <summary>LayOut, then the settings read through Config and written as NewInstall.exe writes them, and the databases opened.</summary>
    Friend Sub Open(run As String)
        LayOut(run)
        Assert.Equal(0, Config.GetConfig(DB.appPath, "..\data\config.dat", "KEY_PLACEHOLDER"))
        Global.NewInstall.WriteSettings()
        Assert.Equal(0, DB.reopenDB())
    End Sub

    ''' <summary>Section 3 ビール, which the goods rows of the tests belong to.</summary>
    Friend Sub AddBeerSection()
        Dim section As DataRow = Nothing
        DB.GetSectionInfoNewDR(section)
        section("SectionCode") = 3
        section("SectionName") = "ビール"
        DB.PutSectionInfo({section})
    End Sub

    ''' <summary>The receipt printer, line display and drawer, opened as the register opens them.</summary>
    Friend Sub StartDevices()
        Dim started As New Threading.ManualResetEvent(False)
        AddHandler OposIF.Initialized, Sub(r) started.Set()
        OposIF.Init("prn", "", "ld", "drw", False, "", True, False, False, True, False, False)
        Assert.True(started.WaitOne(10000))
    End Sub

    ''' <summary>What the receipt printer has printed so far, read from the run folder's log.</summary>
    Friend Function Printed() As String
        Dim file As String = Path.Combine("..", "log", "posprinter.txt")
        Return If(IO.File.Exists(file), IO.File.ReadAllText(file), "")
    End Function

    ''' <summary>A screen's own non-public handler, called as its key or button calls it.</summary>
    Friend Function Invoke(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                                          args.Select(Function(a) a.GetType()).ToArray(), Nothing).Invoke(target, args)
    End Function

    ''' <summary>Types the value into a screen's text or digit box.</summary>
    Friend Sub SetBox(f As Windows.Forms.Form, name As String, value As String)
        Dim box = f.Controls.Find(name, True)(0)
        CallByName(box, If(TypeOf box Is Windows.Forms.TextBox, "Text", "Value"), CallType.Let, value)
    End Sub

    ''' <summary>One line of an outside-sales or purchase slip typed as the clerk types it, then the slip saved (F10).</summary>
    Friend Sub TypeSlipLine(screen As Windows.Forms.Form, goods As String, quantity As String, price As String)
        SetBox(screen, "GoodsCodeBox", goods)
        Invoke(screen, "InputBox_KeyPress", 3)
        SetBox(screen, "QuantityBox", quantity)
        SetBox(screen, "PriceBox", price)
        Invoke(screen, "InputBox_KeyPress", 8)
        Invoke(screen, "F10Button_Click")
    End Sub

    Friend Sub Sqlite(file As String, sql As String)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Dim p = Process.Start(New ProcessStartInfo("sqlite3", file) With {.UseShellExecute = False, .RedirectStandardInput = True})
        Dim bytes = Encoding.UTF8.GetBytes(sql)
        p.StandardInput.BaseStream.Write(bytes, 0, bytes.Length)
        p.StandardInput.Close()
        p.WaitForExit()
    End Sub

    ''' <summary>Back to the test's own working folder; the run folder is deleted.</summary>
    Friend Sub Leave(run As String, workingFolder As String)
        Environment.CurrentDirectory = workingFolder
        DB.appPath = ""
        Directory.Delete(run, True)
    End Sub
End Module

''' <summary>A test class whose every test runs in a new install of its own, its dialogs answered by DialogAnswers.</summary>
Public MustInherit Class NewInstallTest
    Implements IDisposable

    Private ReadOnly workingFolder As String = Environment.CurrentDirectory
    Protected ReadOnly run As String = Path.Combine(Path.GetTempPath(), "run" & Guid.NewGuid().ToString("N"))
    Friend ReadOnly answers As New DialogAnswers()

    Protected Sub New()
        NewInstall.Open(run)
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        answers.Dispose()
        Leave(run, workingFolder)
    End Sub
End Class
