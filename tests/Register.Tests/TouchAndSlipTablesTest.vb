Imports System.Data
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports Registers.Setting

''' <summary>
''' The touch register screens, redrawn after a touch-master change, and the slip, customer-price
''' and stock tables, fed through their own methods and read back from their row controls.
''' </summary>
Public Class TouchAndSlipTablesTest
    Implements IDisposable

    Private ReadOnly workingFolder As String = Environment.CurrentDirectory
    Private run As String

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = workingFolder
        DB.appPath = ""
        If run IsNot Nothing Then Directory.Delete(run, True)
    End Sub

    Private Shared Sub Click(c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Function Texts(row As Control) As String()
        Return Enumerable.Range(1, row.Controls.Count).Select(Function(i) row.Controls("Label" & i).Text).ToArray()
    End Function

    Private Shared Function FirstRow(Of T As Control)(table As Control) As T
        Return table.Controls.Find("TableBasePanel", True)(0).Controls.OfType(Of T)().First(Function(r) r.Top = 0)
    End Function

    ''' <summary>Every column of the header sits over the same column of the rows.</summary>
    Private Shared Sub AssertColumnsLineUp(table As Control, row As Control)
        Dim title As Control = table.Controls("RegisterGoodsRowTitle1")
        For i As Integer = 1 To row.Controls.Count
            Assert.Equal(row.Controls("Label" & i).Bounds.X, title.Controls("Label" & i).Bounds.X)
            Assert.Equal(row.Controls("Label" & i).Width, title.Controls("Label" & i).Width)
        Next
    End Sub

    <Fact>
    Public Sub BothTouchScreensRedrawTheirKeysAfterTheTouchMasterChanges()
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(root, "003_RegistersSetting"))
            root = Path.GetDirectoryName(root)
        Loop
        run = Path.Combine(Path.GetTempPath(), "run" & Guid.NewGuid().ToString("N"))
        Dim touchFile As String = Path.Combine(run, "touch.mdb")
        Directory.CreateDirectory(run)
        Dim p = Process.Start(New ProcessStartInfo("sqlite3", touchFile) With {.UseShellExecute = False, .RedirectStandardInput = True})
        Dim script = Encoding.UTF8.GetBytes(File.ReadAllText(Path.Combine(root, "003_RegistersSetting/schema/data/db/touch.mdb.sql")))
        p.StandardInput.BaseStream.Write(script, 0, script.Length)
        p.StandardInput.Close()
        p.WaitForExit()
        Assert.Equal(0, DB.OpenTouchMaster(touchFile))

        Dim register As New RegisterForm2()
        register.Show()
        GetType(RegisterForm2).GetMethod("ShowFormSubTouch", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(register, Nothing)
        TouchForm.ShowForm(Nothing)

        ' Num 9 is the first key of the second row on both layouts; page row 0 names the page tabs.
        Dim goods As DataRow = Nothing, page As DataRow = Nothing
        Assert.Equal(0, DB.GetTouchPanelNewDR(goods))
        goods("Page") = 1 : goods("Num") = 9 : goods("Name") = "生ビール" : goods("CodeType") = 1 : goods("Code") = 4901234567894
        Assert.Equal(0, DB.GetTouchPanelNewDR(page))
        page("Page") = 0 : page("Num") = 2 : page("Name") = "ビール"
        Assert.Equal(0, DB.PutTouchPanel({goods, page}))

        RegisterForm2.UpdateForm()
        TouchForm.UpdateForm()
        Dim touch = DirectCast(GetType(TouchForm).GetField("_instance", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Form)
        For Each f As Form In {register, touch}
            Assert.Equal("生ビール", DirectCast(f.Controls.Find("ButtonLabel21", True)(0), IMEComp.ButtonLabel).LText)
            Assert.Equal("", DirectCast(f.Controls.Find("ButtonLabel11", True)(0), IMEComp.ButtonLabel).LText)
            Assert.Equal("ビール", DirectCast(f.Controls.Find("ButtonLabelRad2", True)(0), IMEComp.ButtonLabel).LText)
        Next
        register.Close()
    End Sub

    <Fact>
    Public Sub SlipTableShowsAWrittenLineAndSelectsItByClick()
        Dim table As New RegisterGoodsTable2() With {.Width = 1248}
        table.WriteRowText(RegisterGoodsRow2.AttributeType.none, "生ビール", 350, 24, 2, "ｹｰｽ", 4800, 1, 9600, RegisterGoodsRow2.TaxType.outside, 1200, 12.5)
        Dim row = FirstRow(Of RegisterGoodsRow2)(table)
        Assert.Equal({"1", "", "生ビール", "350", "24", "2", "ｹｰｽ", "4,800", "特", "9,600", "外", "1,200", "12.5%"}, Texts(row))
        Assert.Equal(1200.0, table.GetProfit(1))
        AssertColumnsLineUp(table, row)

        Click(row.Controls("Label3"))
        Assert.Equal(1, table.SelectedRow)
        Click(table.Controls("RegisterGoodsRowTitle1").Controls("Label1"))
        Assert.Equal(0, table.SelectedRow)
    End Sub

    <Fact>
    Public Sub CustomerPriceTableShowsUnitAndCaseColumnsUntilCleared()
        Dim table As New RegisterGoodsTable3() With {.Width = 1248}
        table.WriteRowText("生ビール", 350, 24, RegisterGoodsRow3.TaxType.included, 210, 30, 14.3, 4800, 600, 12.5)
        Dim row = FirstRow(Of RegisterGoodsRow3)(table)
        Assert.Equal({"1", "生ビール", "350", "24", "内", "210", "30", "14.3%", "4,800", "600", "12.5%"}, Texts(row))
        AssertColumnsLineUp(table, row)

        table.ClearRowTextAll()
        Assert.All(Texts(row), Sub(t) Assert.Equal("", t))
    End Sub

    <Fact>
    Public Sub StockTableHeaderFollowsTheRowColumnsWhenWidened()
        Dim table As New RegisterGoodsTable4() With {.Width = 1248}
        AssertColumnsLineUp(table, FirstRow(Of RegisterGoodsRow4)(table))
    End Sub

End Class
