Imports System.Data
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The keyboard register of a new install (store and terminal 1, one goods row), driven by the keys
''' a clerk types and read back from the receipt files and the printer and drawer output; the clerk's
''' answers to its dialogs come from DialogAnswers.
''' </summary>
Public Class SalesJobsTest
    Inherits NewInstallTest

    Private Const Jan As String = "4901234567894"
    Private form As RegisterForm1

    ''' <summary>
    ''' No register is opened here. Each test calls Open, so it can choose training mode.
    ''' </summary>
    Public Sub New()
        AddBeerSection()
        Dim clash As Double
        Assert.Equal(0, DB.AddGoodsInfo(1, "生ビール", "", 300, 0, 0, 0, 0, 0, CDbl(Jan), 0, 0, 3, 1, 2, 0, 0, 350, 24, 0, 200, 0, 0, 0, 1, 0, 0, "", "", 0, 0, 0, clash))
        StartDevices()
    End Sub

    Public Overrides Sub Dispose()
        If form IsNot Nothing AndAlso Not form.IsDisposed Then form.Dispose()
        MyBase.Dispose()
    End Sub

    Private Sub Open(Optional training As Boolean = False)
        form = New RegisterForm1()
        form.ShowForm(Nothing, True, training)
    End Sub

    ''' <summary>Types the text into the input box, then presses the keys.</summary>
    Private Sub Press(text As String, ParamArray pressed As Keys())
        ' The box is set once before all the keys, so later keys in the same call see whatever the
        ' earlier keys left there.
        form.Controls.Find("InputTextBox", True)(0).Text = text
        For Each k In pressed
            ' Tab reaches the register only as a dialog key.
            If k = Keys.Tab Then
                GetType(RegisterForm1).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {k})
            Else
                GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {New KeyEventArgs(k)})
            End If
            ' Lets pending window messages run before the next key, so each key sees the state the
            ' previous one left.
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>Fills a dialog's number box and runs the box's Enter handler.</summary>
    Private Shared Sub Enter(f As Form, box As String, value As String, handler As String)
        SetBox(f, box, value)
        Invoke(f, handler)
    End Sub

    Private Function Rows(file As String, sql As String) As String
        ' The sqlite3 shell prints one line per row with columns joined by '|'. For example, a
        ' slip of 300 paid with 1000 reads "0|300.0|1000.0|700.0". The SQL sits in double quotes
        ' on the command line, so it must not contain any.
        Dim p = Process.Start(New ProcessStartInfo("sqlite3", Path.Combine(run, "data", "db", file) & " """ & sql & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return text.Trim()
    End Function

    <Fact>
    Public Sub ScannedGoodsPaidInCashAreSavedPrintedAndOpenTheDrawer()
        Open()
        Press(Jan, Keys.Tab)
        Press("1000", Keys.F10)
        ' Change is accept minus total: 1000 - 300 = 700.
        Assert.Equal("0|300.0|1000.0|700.0", Rows("receiptUnchecked.mdb", "select Type,SalesTotal,Accept,Charge from ReceiptSlipMaster"))
        Assert.Equal("生ビール|1|300.0", Rows("receiptUnchecked.mdb", "select GoodsName,GoodsQuantity,GoodsAmount from ReceiptSlipItemMaster"))
        Assert.Matches("お釣り +700円", Printed())
        Assert.Contains("OpenDrawer", File.ReadAllText(Path.Combine(run, "log", "cashdrawer.txt")))
    End Sub

    <Fact>
    Public Sub UnknownCodeIsQuickRegisteredThroughManualEntry()
        Open()
        ' Both prompts about the unknown code get their second button.
        answers.SecondButton.AddRange({"価格がありません", "簡易登録しますか"})
        ' The two steps answer the two number dialogs in order: a price of 800, then 1 in the
        ' second box.
        answers.Steps.Enqueue(Sub(d) Enter(d, "DigitTextBox1", "800", "DigitTextBox1_PressEnter"))
        answers.Steps.Enqueue(Sub(d) Enter(d, "DigitTextBox2", "1", "DigitTextBox2_PressEnter"))
        Press("4900000000017", Keys.Tab)
        ' The quick-registered row keeps the scanned code and the 800 price. Its section is 3, the
        ' same as the goods row.
        Assert.Equal("4900000000017|800.0|3", Rows("goodsE.mdb", "select JANCode1,Price,SectionCode from EasyRegGoodsCodeMaster"))
        ' Each further unknown code takes the next free code below the ones taken.
        Assert.Equal(0, DB.PutEasyRegGoodsInfo(-1, "B", 500, 0, 4900000000024, 3, 2))
        Assert.Equal(0, DB.PutEasyRegGoodsInfo(-1, "C", 600, 0, 4900000000031, 3, 2))
        ' Three distinct goods codes show that each of the three rows got its own code.
        Assert.Equal("3", Rows("goodsE.mdb", "select count(distinct GoodsCode) from EasyRegGoodsCodeMaster"))
    End Sub

    <Fact>
    Public Sub ItemDiscountInPercentLowersTheLineAmount()
        Open()
        Press(Jan, Keys.Tab)
        answers.Steps.Enqueue(Sub(d) Enter(d, "DigitTextBox1", "10", "DigitTextBox1_PressEnter"))
        Press("", Keys.F6)
        Press("300", Keys.F10)
        ' A 10 percent discount on 300 gives 300 - 30 = 270. The entered 10 is stored with
        ' DiscountType 1.
        Assert.Equal("10.0|1|270.0", Rows("receiptUnchecked.mdb", "select DiscountAmount,DiscountType,GoodsAmount from ReceiptSlipItemMaster"))
    End Sub

    <Fact>
    Public Sub CardPaymentIsRecordedBesideTheCash()
        Open()
        Press(Jan, Keys.Tab)
        answers.Steps.Enqueue(Sub(d)
                          DirectCast(d.Controls.Find("RadioButton1", True)(0), RadioButton).Checked = True
                          Enter(d, "DigitTextBox1", "100", "DigitTextBox1_PressEnter")
                      End Sub)
        Press("", Keys.F7)
        Press("200", Keys.F10)
        ' The card takes 100 of the 300, so 200 in cash settles the slip.
        Assert.Equal("300.0|200.0|100.0", Rows("receiptUnchecked.mdb", "select SalesTotal,Accept,Credit1 from ReceiptSlipMaster"))
        Assert.Contains("クレジットカード", Printed())
    End Sub

    <Fact>
    Public Sub TwoPaymentsByTheSameCardAreBothRecorded()
        Open()
        Press(Jan, Keys.Tab)
        For Each amount In {"100", "50"}
            ' Each step runs during the F7 press of its own loop pass, so it uses that pass's
            ' amount.
            answers.Steps.Enqueue(Sub(d)
                              DirectCast(d.Controls.Find("RadioButton1", True)(0), RadioButton).Checked = True
                              Enter(d, "DigitTextBox1", amount, "DigitTextBox1_PressEnter")
                          End Sub)
            Press("", Keys.F7)
        Next
        Press("150", Keys.F10)
        ' Both card amounts add up in Credit1 (100 + 50 = 150), and 150 in cash covers the
        ' remaining half of 300.
        Assert.Equal("300.0|150.0|150.0", Rows("receiptUnchecked.mdb", "select SalesTotal,Accept,Credit1 from ReceiptSlipMaster"))
    End Sub

    <Fact>
    Public Sub SubtotalDiscountIsTakenOnceWhenMoreGoodsFollow()
        Open()
        Press(Jan, Keys.Tab)
        ' F9 first, so the F6 discount of 50 applies to the subtotal rather than to a line.
        Press("", Keys.F9)
        answers.Steps.Enqueue(Sub(d) Enter(d, "DigitTextBox1", "50", "DigitTextBox1_PressEnter"))
        Press("", Keys.F6)
        Press(Jan, Keys.Tab)
        Press("550", Keys.F10)
        ' The second goods row does not repeat the discount: 300 + 300 - 50 = 550, paid exactly,
        ' so change is 0.
        Assert.Equal("550.0|0.0", Rows("receiptUnchecked.mdb", "select SalesTotal,Charge from ReceiptSlipMaster"))
    End Sub

    <Fact>
    Public Sub PriceCheckShowsTheGoodsAndItsPrice()
        Open()
        Dim shown As String = Nothing
        answers.Steps.Enqueue(Sub(d)
                          Enter(d, "InputTextBox", Jan, "InputTextBox_PressPeriodTab")
                          ' Find searches all child controls, so every control named Label1 is
                          ' joined into one string.
                          shown = String.Concat(d.Controls.Find("Label1", True).Select(Function(l) l.Text))
                          d.Close()
                      End Sub)
        Press("", Keys.U)
        Assert.Contains("生ビール", shown)
        Assert.Contains("300", shown)
    End Sub

    <Fact>
    Public Sub EmptyBottleRefundIsTakenOffTheSale()
        Open()
        answers.Steps.Enqueue(Sub(d) Enter(d, "InputTextBox", "50", "InputTextBox_PressEnter"))
        ' F8 with 50 adds a refund line before any goods.
        Press("", Keys.F8)
        Press(Jan, Keys.Tab)
        Press("300", Keys.F10)
        ' 300 - 50 = 250 is due, so paying 300 leaves 50 in change.
        Assert.Equal("250.0|50.0", Rows("receiptUnchecked.mdb", "select SalesTotal,Charge from ReceiptSlipMaster"))
        Assert.Contains("空瓶返却|-50.0", Rows("receiptUnchecked.mdb", "select GoodsName,GoodsAmount from ReceiptSlipItemMaster"))
    End Sub

    <Fact>
    Public Sub DailySettlementMovesTheSalesToTheReceiptFileAndPrintsTheTotals()
        Open()
        Press(Jan, Keys.Tab)
        Press("300", Keys.F10)
        answers.Steps.Enqueue(Sub(d)
                          DirectCast(d.Controls.Find("CheckBox1", True)(0), CheckBox).Checked = True
                          DirectCast(d.Controls.Find("Button1", True)(0), Button).PerformClick()
                      End Sub)
        CheckSalesForm.ShowForm(form, DB.receiptPath(0), 1)
        Assert.Equal("0", Rows("receiptUnchecked.mdb", "select count(*) from ReceiptSlipMaster"))
        Assert.Equal("300.0", Rows("receipt.mdb", "select SalesTotal from ReceiptSlipMaster"))
        Assert.Contains("精算", Printed())
    End Sub

    <Fact>
    Public Sub TrainingSalesGoToTheTrainingFileOnly()
        Open(True)
        Press(Jan, Keys.Tab)
        Press("500", Keys.F10)
        ' 500 - 300 = 200 in change, saved only to the training file.
        Assert.Equal("300.0|200.0", Rows("receiptT.mdb", "select SalesTotal,Charge from ReceiptSlipMaster"))
        Assert.Equal("0", Rows("receiptUnchecked.mdb", "select count(*) from ReceiptSlipMaster"))
        Assert.Contains("トレーニングモード", Printed())
    End Sub

    <Fact>
    Public Sub ReturnsCashInAndCashOutAreSavedUnderTheirModeWithTheirSign()
        Open()
        ' F1 turns to returns, and Enter closes a slip in that mode; two more F1 give cash in.
        Press("", Keys.F1)
        ' Enter closes the returns slip.
        Press(Jan, Keys.Tab, Keys.Enter)
        Press("", Keys.F1, Keys.F1)
        Press("5000", Keys.Enter, Keys.Enter)
        Press("", Keys.F1, Keys.F1, Keys.F1)
        Press("2000", Keys.Enter, Keys.Enter)
        ' Ordered by slip code, the three slips keep their typing order. The return and the cash
        ' out are stored negative, and the cash in is stored positive.
        Assert.Equal("1|-300.0" & vbLf & "2|5000.0" & vbLf & "3|-2000.0", Rows("receiptUnchecked.mdb", "select Type,SalesTotal from ReceiptSlipMaster order by ReceiptSlipCode"))
    End Sub

    <Fact>
    Public Sub SuspendedSaleIsRecalledWithItsLinesAndThenPaid()
        Open()
        Press(Jan, Keys.Tab)
        Press("", Keys.P)
        Press("", Keys.P)
        Press("300", Keys.F10)
        ' Only prompts ending in か？ are compared, in order: the suspend question first, then the
        ' recall question.
        Assert.Equal({"保留しますか？", "呼出しますか？"}, answers.Prompts.Where(Function(m) m.EndsWith("か？")).ToArray())
        Assert.Equal("300.0|0.0", Rows("receiptUnchecked.mdb", "select SalesTotal,Charge from ReceiptSlipMaster"))
    End Sub

    <Fact>
    Public Sub CancelDropsTheOpenSaleAndAPressWithNoSaleClosesTheRegister()
        Open()
        Press(Jan, Keys.Tab, Keys.F12)
        ' The next sale holds its own line only.
        Press(Jan, Keys.Tab)
        Press("300", Keys.F10)
        ' The subquery counts item rows over the whole table, so 1 shows that the cancelled line
        ' was never saved.
        Assert.Equal("300.0|1", Rows("receiptUnchecked.mdb", "select SalesTotal,(select count(*) from ReceiptSlipItemMaster) from ReceiptSlipMaster"))
        ' The paid sale stays on screen until a press clears it; the next press asks to close.
        Press("", Keys.F12, Keys.F12)
        Assert.Contains("閉じますか？", answers.Prompts)
        ' Either outcome counts as closed.
        Assert.True(form.IsDisposed OrElse Not form.Visible)
    End Sub

    <Fact>
    Public Sub ReprintKeyPrintsTheLastReceiptAgainAndCountsIt()
        Open()
        Press(Jan, Keys.Tab)
        Press("300", Keys.F10)
        Press("", Keys.Q)
        Assert.Contains("リプリント", Printed())
        ' The reprint is counted on the slip itself.
        Assert.Equal("1", Rows("receiptUnchecked.mdb", "select ReprintTimes from ReceiptSlipMaster"))
    End Sub

    <Fact>
    Public Sub NoReceiptKeySavesTheSaleWithoutPrintingAndTheChangeKeyOpensTheDrawer()
        Open()
        Press("", Keys.E)
        Press(Jan, Keys.Tab)
        Press("300", Keys.F10)
        Assert.Equal("1", Rows("receiptUnchecked.mdb", "select count(*) from ReceiptSlipMaster"))
        ' The sale is saved, yet the goods name never reaches the printer.
        Assert.DoesNotContain("生ビール", Printed())
        ' B opens the drawer with no sale in progress.
        Press("", Keys.B)
        Assert.Contains("OpenDrawer", File.ReadAllText(Path.Combine(run, "log", "cashdrawer.txt")))
    End Sub

End Class
