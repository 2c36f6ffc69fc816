Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Purchasing jobs of a new install (store and terminal 1, section 3, supplier 1 paying on the 31st,
''' goods 1 and the payment goods 9001), through the purchase screen and the supplier payment list.
''' A timer answers every message box with its first button ("登録", "了解"), the closing-day check with "続行".
''' </summary>
Public Class PurchaseStockJobsTest
    Implements IDisposable

    Private ReadOnly workingFolder As String = Environment.CurrentDirectory
    Private ReadOnly run As String = Path.Combine(Path.GetTempPath(), "run" & Guid.NewGuid().ToString("N"))
    Private ReadOnly timer As New Windows.Forms.Timer With {.Interval = 50}
    Private ReadOnly prompts As New List(Of String)

    Public Sub New()
        NewInstall.Open(run)
        AddBeerSection()
        Assert.Equal(0, DB.PutSupplierInfo(1, "酒問屋", "", "", "", "", "", "", "", "", 31, 0, 0, "", "", "", 1, 0, 0))
        Dim clash As Double
        Assert.Equal(0, DB.AddGoodsInfo(1, "生ビール", "", 300, 0, 0, 0, 0, 0, 4901234567894.0, 0, 0, 3, 1, 1, 0, 0, 350, 24, 0, 200, 0, 0, 0, 1, 0, 1, "", "", 0, 1, 0, clash))
        Assert.Equal(0, DB.AddGoodsInfo(9001, "現金支払", "", 0, 0, 0, 0, 0, 0, 0, 0, 0, 3, 1, 1, 0, 0, 0, 0, 0, 0, 0, 0, 0, 1, 0, 0, "", "", 0, 8, 0, clash))
        AddHandler timer.Tick, AddressOf Answer
        timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        Leave(run, workingFolder)
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If f.Visible AndAlso TypeOf f Is IMEComp.MsgBoxForm Then
                prompts.Add(DirectCast(f, IMEComp.MsgBoxForm).Message)
                Dim button As String = If(prompts.Last().StartsWith("締日"), "Button2", "Button1")
                DirectCast(f.Controls.Find(button, True)(0), Button).PerformClick()
            End If
        Next
    End Sub

    Private Shared Function Invoke(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing,
                                          args.Select(Function(a) a.GetType()).ToArray(), Nothing).Invoke(target, args)
    End Function

    ''' <summary>A line typed as the clerk does: code (or picked goods), quantity, price, then Enter on the tax box.</summary>
    Private Shared Sub EnterLine(screen As Form, quantity As String, price As String)
        SetBox(screen, "QuantityBox", quantity)
        SetBox(screen, "PriceBox", price)
        Invoke(screen, "InputBox_KeyPress", 8)
    End Sub

    Private Shared Sub SetBox(f As Form, name As String, value As String)
        Dim box = f.Controls.Find(name, True)(0)
        CallByName(box, If(TypeOf box Is TextBox, "Text", "Value"), CallType.Let, value)
    End Sub

    <Fact>
    Public Sub PurchaseSlipWithPaymentIsSavedThenStockTakenAndPaymentListClosed()
        Dim screen As New PartnerRegisterForm()
        screen.ShowForm(2)
        SetBox(screen, "PartnerCodeBox", "1")
        Invoke(screen, "PartnerCodeBox_PressEnter")
        ' J25: with 取引先 off the typed code is the goods code.
        DirectCast(screen.Controls.Find("CheckBox1", True)(0), CheckBox).Checked = False
        SetBox(screen, "GoodsCodeBox", "1")
        Invoke(screen, "InputBox_KeyPress", 3)
        EnterLine(screen, "10", "200")
        ' J26: the payment line F9 picks from the goods of type 8.
        Invoke(screen, "PutAdd", 9001.0, 8, New Date(), False)
        EnterLine(screen, "1", "1500")
        screen.GetType().GetMethod("F10Button_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(screen, Nothing)
        screen.Dispose()
        Assert.Contains("完了しました", prompts)

        Dim slipCode As Double = 1
        Dim header As String() = Nothing
        Dim items As String()() = Nothing
        Assert.Equal(0, DB.GetSupplySlip(1, 1, slipCode, header, items))
        Assert.Equal({"生ビール", "現金支払"}, items.Select(Function(i) i(2)))
        Assert.Equal({"2000", "-1500"}, items.Select(Function(i) i(6)))

        ' J33: the stock-take screen's save, read back as this month's stock.
        Dim inputDay As DateTime = Today
        Assert.Equal(0, DB.PutStock(1, 1, 8, inputDay, -2))
        Dim row As Data.DataRow = Nothing
        Assert.Equal(0, DB.GetStock(1, 1, row))
        Assert.Equal(8.0, CDbl(row("InputStock")))

        ' J32: closing the payment list keeps 2,000 purchased less 1,500 paid.
        Dim list As New Report1InputForm()
        list.ShowForm(New Form(), 2)
        SetBox(list, "DigitTextBox11", "31")
        SetBox(list, "DigitTextBox1", "1")
        Invoke(list, "print", -1)
        list.Dispose()
        Dim pre As Data.DataRow() = Nothing
        Assert.Equal(0, DB.GetSupplierPreReport(1, 1, pre))
        Assert.Equal(500.0, CDbl(pre.Single()("PreTotal")))
    End Sub

End Class
