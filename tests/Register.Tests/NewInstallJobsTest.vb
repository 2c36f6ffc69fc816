Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Jobs that rest on what a new install lays out and sets: store and terminal 1 (J1), the payment
''' kinds of the goods master (J26) and the free tables of the order screen (J64). DialogAnswers
''' answers every message box with its first button, the closing-day check with "登録続行".
''' </summary>
Public Class NewInstallJobsTest
    Inherits NewInstallTest

    Public Sub New()
        answers.SecondButton.Add("締日")
    End Sub

    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(20)
        Do Until condition() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    <Fact>
    Public Sub J1_FirstPassOfTheReceiptThreadSendsToTheStoreServerWithTheInstallsNumbers()
        ' the user's own port for this register's listener and store server, saved as J60 saves it
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = DirectCast(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        Config.SetConnectAddressPort("127.0.0.1", port, Config.GetConnectAddress2(), Config.GetConnectPort2())
        Dim server As New ServerStart("127.0.0.1", port, "YOUR_COM_PASSWORD")

        Dim firstPass As MethodInfo = GetType(ReceiptCom).GetMethod("MainProc", BindingFlags.NonPublic Or BindingFlags.Static)
        Assert.Null(Record.Exception(Sub() firstPass.Invoke(Nothing, Nothing)))
    End Sub

    <Fact>
    Public Sub J26_CustomerReceiptPicksAPaymentKindAndLowersTheBalance()
        AddBeerSection()
        Assert.Equal(0, DB.PutCustomerInfo(1, 1, "酒販店", "", "", "", "", "", "", "", "", 31, 0, 0, "", "", "", 1, 0, 0))
        Dim clash As Double
        Assert.Equal(0, DB.AddGoodsInfo(1, "生ビール", "", 300, 0, 0, 0, 0, 0, 4901234567894.0, 0, 0, 3, 1, 1, 0, 0, 350, 24, 0, 200, 0, 0, 0, 1, 0, 1, "", "", 0, 1, 0, clash))
        Dim screen As New PartnerRegisterForm()
        screen.ShowForm(1)
        ' J24: an outside-sales slip of 10,000, then the receipt on a slip of its own
        SetBox(screen, "PartnerCodeBox", "1")
        Invoke(screen, "PartnerCodeBox_PressEnter")
        TypeSlipLine(screen, "1", "50", "200")
        SetBox(screen, "PartnerCodeBox", "1")
        Invoke(screen, "PartnerCodeBox_PressEnter")
        ' F9 lists the payment kinds; 振り込み is picked
        Dim paymentKinds As String() = Nothing
        answers.Steps.Enqueue(Sub(f)
                                  Dim kinds As ListBox = DirectCast(f.Controls.Find("ListBox1", True)(0), ListBox)
                                  paymentKinds = kinds.Items.Cast(Of String).ToArray()
                                  kinds.SelectedIndex = Array.FindIndex(paymentKinds, Function(kind) kind.StartsWith(" 900000008"))
                                  If kinds.SelectedIndex < 0 Then f.Close() Else Invoke(f, "AddGoods")
                              End Sub)
        Invoke(screen, "F9Button_Click")
        SetBox(screen, "QuantityBox", "1")
        SetBox(screen, "PriceBox", "3000")
        Invoke(screen, "InputBox_KeyPress", 8)
        Invoke(screen, "F10Button_Click")
        screen.Dispose()

        Assert.Equal(10, paymentKinds.Length)
        Assert.Contains(paymentKinds, Function(kind) kind.Contains("現金"))
        Dim header As String() = Nothing
        Dim items As String()() = Nothing
        Assert.Equal(0, DB.GetOutStoreSlip(1, 1, 2, header, items))
        Dim line As String() = items.Single()
        Assert.Equal({"900000008", "振り込み", "-3000", "8"}, {line(0), line(2), line(6), line(17)})

        ' J31: the billing list's close keeps 10,000 sold less 3,000 received
        Dim list As New Report1InputForm()
        list.ShowForm(New Form(), 1)
        SetBox(list, "DigitTextBox11", "31")
        SetBox(list, "DigitTextBox1", "1")
        Invoke(list, "print", -1)
        list.Dispose()
        Dim pre As Data.DataRow() = Nothing
        Assert.Equal(0, DB.GetCustomerPreReport(1, 1, pre))
        Assert.Equal(7000.0, CDbl(pre.Single()("PreTotal")))
    End Sub

    <Fact>
    Public Sub J64_TableMonitorShowsTheTablesFreeAndSeatingTakesOne()
        Dim screen As New MainForm()
        screen.Show()
        Dim tile As Label = DirectCast(screen.Controls.Find("Table3", True)(0), Label)
        WaitFor(Function() tile.Text.Contains("予約無し"))
        Assert.Equal(screen.Controls.Find("ColorLabel0", True)(0).BackColor, tile.BackColor)

        ' an order client's PUT_ORDERCUSTOMERINFO: a new party of three at table 3
        Dim customer As String = "0"
        Assert.Equal(0, DB.PutOrderCustomerInfo(customer, "2", "1", "0", "clerk", "0", {3}))
        WaitFor(Function() tile.Text.Contains("[0000000001]"))
        Assert.Contains("男2女1", tile.Text)
        Assert.Equal(screen.Controls.Find("ColorLabel3", True)(0).BackColor, tile.BackColor)

        ' a slip of that party with no goods lines yet reaches the order list
        Assert.Equal(0, DB.PutOrderSlip({"3", customer, "2", "1", "0", "3", "clerk", "0", "", ""}, Nothing))
        Dim orders As ListBox = DirectCast(screen.Controls.Find("OrderListBox", True)(0), ListBox)
        WaitFor(Function() orders.Items.Count > 0)
        Assert.StartsWith("0000000001|", orders.Items(0).ToString())
        ' its PUT_ORDER of a dish that is no goods of the master, then the register reads the order back
        Assert.Equal(0, DB.PutOrderSlip({"3", customer, "2", "1", "0", "3", "clerk", "500", "", ""}, {New String() {"777", "お通し", "500", "1", "500"}}))
        Dim order As String()() = Nothing
        Assert.Equal(0, DB.GetOrder(CInt(customer), order))
        Assert.Equal({"777", "0", "0"}, {order.Single()(0), order(0)(5), order(0)(6)})
        screen.Close()
    End Sub

    <Fact>
    Public Sub J64_RightClickOnATableWhileTheScreenWasBusyIsAnswered()
        Dim screen As New MainForm()
        screen.Show()
        Dim tile As Label = DirectCast(screen.Controls.Find("Table3", True)(0), Label)
        WaitFor(Function() tile.Text.Contains("予約無し"))
        Assert.Equal(0, DB.PutOrderCustomerInfo("0", "2", "1", "0", "clerk", "0", {3}))
        ' the screen is busy past the next poll, which finds table 3 taken, and then the clerk's
        ' right click on it is handled; a right click still waiting after 15 seconds is stopped
        Threading.Thread.Sleep(5000)
        Dim screenThread As Threading.Thread = Threading.Thread.CurrentThread
        Dim answered As New Threading.ManualResetEvent(False)
        Dim watch As New Threading.Thread(Sub() If Not answered.WaitOne(15000) Then screenThread.Interrupt())
        watch.Start()
        TableMonitor.RightClick(tile, screen)
        answered.Set()
        Assert.Contains("選択してください", answers.Prompts)
        WaitFor(Function() tile.Text.Contains("[0000000001]"))
        Assert.Contains("[0000000001]", tile.Text)
        screen.Close()
    End Sub

End Class
