Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Purchasing and stock jobs of a new install (store and terminal 1, section 3, supplier 1 paying
''' on the 31st, goods 1), each through its own screen and keys; DialogAnswers answers the dialogs.
''' </summary>
Public Class PurchaseStockJobsTest
    Inherits NewInstallTest

    Public Sub New()
        AddBeerSection()
        Assert.Equal(0, DB.PutSupplierInfo(1, "酒問屋", "", "", "", "", "", "", "", "", 31, 0, 0, "", "", "", 1, 0, 0))
        Dim clash As Double
        Assert.Equal(0, DB.AddGoodsInfo(1, "生ビール", "", 300, 0, 0, 0, 0, 0, 4901234567894.0, 0, 0, 3, 1, 1, 0, 0, 350, 24, 0, 200, 0, 0, 0, 1, 0, 1, "", "", 0, 1, 0, clash))
    End Sub

    ''' <summary>The purchase screen with supplier 1 entered and 取引先 off, as the clerk opens it.</summary>
    Private Function OpenPurchaseScreen() As PartnerRegisterForm
        Dim screen As New PartnerRegisterForm()
        screen.ShowForm(2)
        SetBox(screen, "PartnerCodeBox", "1")
        Invoke(screen, "PartnerCodeBox_PressEnter")
        ' With 取引先 off the typed code is the goods code; Enter on the tax box commits the line.
        DirectCast(screen.Controls.Find("CheckBox1", True)(0), CheckBox).Checked = False
        Return screen
    End Function

    ''' <summary>A purchase slip of supplier 1 with 10 of goods 1 at 200 (or the quantity and price given), typed and saved (F10) as the clerk does.</summary>
    Private Sub EnterPurchaseSlip(Optional quantity As String = "10", Optional price As String = "200")
        Dim screen As PartnerRegisterForm = OpenPurchaseScreen()
        TypeSlipLine(screen, "1", quantity, price)
        screen.Dispose()
    End Sub

    <Fact>
    Public Sub PurchaseSlipIsSavedWithItsLine()
        EnterPurchaseSlip()
        Assert.Contains("完了しました", answers.Prompts)
        Dim slipCode As Double = 1
        Dim header As String() = Nothing
        Dim items As String()() = Nothing
        Assert.Equal(0, DB.GetSupplySlip(1, 1, slipCode, header, items))
        Assert.Equal({"生ビール"}, items.Select(Function(i) i(2)))
        Assert.Equal({"2000"}, items.Select(Function(i) i(6)))
    End Sub

    <Fact>
    Public Sub PurchaseSlipOfADecimalPriceIsReadBackWithItsAmountUnrounded()
        ' 伝票訂正 (F11) reopens a slip from what GetSupplySlip reads back
        EnterPurchaseSlip("3", "12.5")
        Dim header As String() = Nothing
        Dim items As String()() = Nothing
        Assert.Equal(0, DB.GetSupplySlip(1, 1, 1, header, items))
        Assert.Equal({"37.5"}, items.Select(Function(i) i(6)))
    End Sub

    <Fact>
    Public Sub PurchaseLineSelectedAgainKeepsItsTypedPrice()
        ' the supplier's own cost of goods 1 is 200; the clerk types 180
        Assert.Equal(0, DB.PutSupplierCost(1, 1, 1, 200, True, 0, False, 1))
        Dim screen As PartnerRegisterForm = OpenPurchaseScreen()
        SetBox(screen, "GoodsCodeBox", "1")
        Invoke(screen, "InputBox_KeyPress", 3)
        SetBox(screen, "QuantityBox", "10")
        SetBox(screen, "PriceBox", "180")
        Invoke(screen, "InputBox_KeyPress", 8)
        ' row 1 selected again and committed as it is (Enter on the tax box), then the slip saved
        CallByName(screen.Controls.Find("RegisterGoodsTable1", True)(0), "SelectedRow", CallType.Let, 1)
        Invoke(screen, "InputBox_KeyPress", 8)
        Invoke(screen, "F10Button_Click")
        screen.Dispose()
        Dim header As String() = Nothing
        Dim items As String()() = Nothing
        Assert.Equal(0, DB.GetSupplySlip(1, 1, 1, header, items))
        Assert.Equal({"1800"}, items.Select(Function(i) i(6)))
    End Sub

    <Fact>
    Public Sub StockTakeTypedOnTheStockScreenIsStored()
        answers.SecondButton.AddRange({"日付はよろしいですか", "登録しますか"})
        Dim report As New Report2InputForm()
        report.ShowForm(New Form())
        ' 棚卸入力 (F9) opens the stock-take screen on every goods row of the sections.
        DirectCast(report.Controls.Find("RadioButton4", True)(0), RadioButton).Checked = True
        Invoke(report, "F9Button_Click")
        Dim screen As InputStockMasterForm = Application.OpenForms.OfType(Of InputStockMasterForm)().Single()
        SetBox(screen, "StockBox", "8")
        Invoke(screen, "StockBox_PressEnter")
        ' the counted row shows 差異 = 実在庫 − 計算在庫
        Dim table As Control = screen.Controls.Find("RegisterGoodsTable1", True)(0)
        Dim rows As Array = DirectCast(table.GetType().GetField("_registerGoodsRow", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(table), Array)
        Dim counted As Control = DirectCast(rows.GetValue(CInt(CallByName(table, "SelectedRow", CallType.Get)) - 1), Control)
        Assert.Equal(Format(8 - CDbl(counted.Controls.Find("Label7", True)(0).Text), "#,0"), counted.Controls.Find("Label9", True)(0).Text)
        Invoke(screen, "F10Button_Click")
        screen.Dispose()
        report.Dispose()
        Dim row As Data.DataRow = Nothing
        Assert.Equal(0, DB.GetStock(1, 1, row))
        Assert.Equal(8.0, CDbl(row("InputStock")))
    End Sub

    <Fact>
    Public Sub StockTakeCountTypedAgainOnTheLastRowReplacesTheFirst()
        answers.SecondButton.AddRange({"日付はよろしいですか", "登録しますか"})
        Dim report As New Report2InputForm()
        report.ShowForm(New Form())
        DirectCast(report.Controls.Find("RadioButton4", True)(0), RadioButton).Checked = True
        Invoke(report, "F9Button_Click")
        Dim screen As InputStockMasterForm = Application.OpenForms.OfType(Of InputStockMasterForm)().Single()
        ' goods 1 is the only row, so the last: the clerk corrects the count typed there
        For Each count As String In {"8", "9"}
            SetBox(screen, "StockBox", count)
            Invoke(screen, "StockBox_PressEnter")
        Next
        Invoke(screen, "F10Button_Click")
        screen.Dispose()
        report.Dispose()
        Dim row As Data.DataRow = Nothing
        Assert.Equal(0, DB.GetStock(1, 1, row))
        Assert.Equal(9.0, CDbl(row("InputStock")))
    End Sub

    <Fact>
    Public Sub PaymentListCloseCarriesThePurchasesOver()
        EnterPurchaseSlip()
        answers.SecondButton.AddRange({"締めますか", "締日"})
        Dim list As New Report1InputForm()
        list.ShowForm(New Form(), 2)
        SetBox(list, "DigitTextBox11", "31")
        SetBox(list, "DigitTextBox1", "1")
        Invoke(list, "F9Button_Click")
        list.Dispose()
        Dim pre As Data.DataRow() = Nothing
        Assert.Equal(0, DB.GetSupplierPreReport(1, 1, pre))
        Assert.Equal(2000.0, CDbl(pre.Single()("PreTotal")))
    End Sub

End Class
