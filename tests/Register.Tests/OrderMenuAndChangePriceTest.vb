Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' A new install (store and terminal 1) whose edit locks and sync go to this program's own server
''' on this machine: the order-menu master's keys (J53) and a terminal's change-price master
''' uploaded to the store server (J55). DialogAnswers answers each message box with its first button
''' and hands the goods search the next code to pick.
''' </summary>
Public Class OrderMenuAndChangePriceTest
    Inherits NewInstallTest

    ''' <summary>The goods search's step: the code typed, Tab, the first row picked with F1.</summary>
    Private Shared Function PickGoods(code As String) As Action(Of Form)
        Return Sub(f)
                   SetBox(f, "GoodsCodeBox", code)
                   Invoke(f, "GoodsCodeBox_PressTab")
                   DirectCast(f.Controls.Find("ListBox1", True)(0), ListBox).SelectedIndex = 0
                   Invoke(f, "F1Button_Click")
               End Sub
    End Function

    Private Shared Sub Click(c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub GoodsPutOnTwoOrderMenuKeysAreSavedWithTheKeysThereBefore()
        Dim server As New ServerStart("127.0.0.1", 11191, "YOUR_COM_PASSWORD")
        Config.SetConnectAddressPort("127.0.0.1", 11191, "127.0.0.1", 11191)
        Dim clash As Double
        Assert.Equal(0, DB.AddGoodsInfo(1001, "beer a", "", 200, 0, 0, 0, 0, 0, 1001, 0, 0, 3, 1, 1, 0, 0, 350, 24, 5.5, 150, 0, 3600, 0, 1, 10, 20, "", "", 0, 0, 0, clash))
        Assert.Equal(0, DB.AddGoodsInfo(1002, "wine b", "", 1500, 0, 0, 0, 0, 0, 1002, 0, 0, 3, 1, 1, 0, 0, 750, 12, 12.5, 900, 0, 9000, 0, 1, 10, 20, "", "", 0, 0, 0, clash))

        ' A new install's layout is empty: a key clicked first, then the screen closed with F12.
        Dim empty As New SettingMenuForm()
        empty.ShowForm(Nothing)
        Click(empty.Controls("ButtonLabel13"))
        Invoke(empty, "F12Button_Click")

        ' The touch-panel master (J51) has put the second goods on key 2 of page 1.
        Dim before As Data.DataRow = Nothing
        Assert.Equal(0, DB.GetTouchPanelNewDR(before))
        before("Page") = 1 : before("Num") = 2 : before("Name") = "wine b" : before("CodeType") = 1 : before("Code") = 1002
        Assert.Equal(0, DB.PutTouchPanel({before}))

        Dim form As New SettingMenuForm()
        form.ShowForm(Nothing)
        ' J51's key shows on opening; key 3 is clicked first, then 1001 goes on key 1 and 1002 on key 5.
        Assert.Equal("wine b", CallByName(form.Controls("ButtonLabel12"), "LText", CallType.Get))
        Click(form.Controls("ButtonLabel13"))
        Click(form.Controls("ButtonLabel11"))
        answers.Steps.Enqueue(PickGoods("1001"))
        Invoke(form, "F3Button_Click")
        Click(form.Controls("ButtonLabel15"))
        answers.Steps.Enqueue(PickGoods("1002"))
        Invoke(form, "F3Button_Click")
        ' Pages 2 and 1, the second tab's pages 10 and 9, and back to the first tab, on page 1 again.
        For Each label As String In {"ButtonLabelRad2", "ButtonLabelRad1", "ButtonLabelRad12", "ButtonLabelRad2", "ButtonLabelRad1", "ButtonLabelRad11"}
            Click(form.Controls(label))
        Next
        Assert.Equal("wine b", CallByName(form.Controls("ButtonLabel15"), "LText", CallType.Get))
        Invoke(form, "F10Button_Click")
        form.Dispose()

        Assert.Equal(0, DB.reopenDB())
        Dim keys As Data.DataRow() = Nothing
        Assert.Equal(0, DB.GetTouchPanel(keys))
        Assert.Equal({"1-1 1001", "1-2 1002", "1-5 1002"}, keys.Select(Function(k) $"{k("Page")}-{k("Num")} {k("Code")}").OrderBy(Function(k) k).ToArray())
    End Sub

    ''' <summary>
    ''' The store server is this program in a second application domain on the same install, so it
    ''' holds its own masters and versions in memory as a second register does.
    ''' </summary>
    <Fact>
    Public Sub NewerChangePriceMasterOfATerminalReachesTheStoreServer()
        Dim store As AppDomain = AppDomain.CreateDomain("store", Nothing, AppDomain.CurrentDomain.SetupInformation)
        store.SetData("bin", DB.appPath)
        store.DoCallBack(AddressOf StartStoreServer)

        ' The terminal saves a scheduled price change as its change-price master does, then its
        ' sync thread (ReceiptCom) makes its next pass.
        Assert.Equal(0, DB.AddChangePriceInfo(7, 1, Now.AddDays(1), "spring", {1001.0}, {180.0}, {0.0}, {0}, {0}, {2}, {False}))
        Assert.Equal(0, DB.PutVersion(12, CDbl(Now.ToString("yyyyMMddHHmmss"))))
        Assert.Equal(0, SendCom.Open("127.0.0.1", 11192))
        SendCom.GetChangePriceMaster(1, 1, "127.0.0.1", 11192, "posuser", "97", "97")
        SendCom.Close()

        store.DoCallBack(AddressOf ReadStorePrice)
        Assert.Equal(180.0, store.GetData("price"))
    End Sub

    Private Shared storeServer As ServerStart

    Private Shared Sub StartStoreServer()
        DB.appPath = CStr(AppDomain.CurrentDomain.GetData("bin"))
        Config.GetConfig(DB.appPath, "..\data\config.dat", "KEY_PLACEHOLDER")
        DB.reopenDB()
        storeServer = New ServerStart("127.0.0.1", 11192, "YOUR_COM_PASSWORD")
    End Sub

    Private Shared Sub ReadStorePrice()
        Dim plan As Data.DataRow = Nothing, items As Data.DataRow() = Nothing
        If DB.GetChangePriceInfo(7, plan, items) = 0 Then AppDomain.CurrentDomain.SetData("price", items(0)("Price"))
    End Sub

    <Fact>
    Public Sub BulkChangeKeepsAStorePriceDeleteMark()
        Sqlite(Path.Combine(run, "data", "db", "config.mdb"), "INSERT INTO RegiConfig VALUES (1, 1, 'honten', 0); INSERT INTO RegiConfig VALUES (2, 1, 'shiten', 0);")
        Assert.Equal(0, DB.reopenDB())
        Dim clash As Double
        Assert.Equal(0, DB.AddGoodsInfo(1001, "beer a", "", 200, 0, 0, 0, 0, 0, 1001, 0, 0, 3, 1, 1, 0, 0, 350, 24, 5.5, 150, 0, 3600, 0, 1, 10, 20, "", "", 0, 0, 0, clash))
        Assert.Equal(0, DB.PutGoodsStorePrice(1, 1001, 180, 0, 0, 0, 0, 0))
        ' Store 1's price of 1001 marked for deletion, then every price raised by 10.
        Dim form As New ChangePriceMasterForm()
        Invoke(form, "SetStore")
        DirectCast(form.Controls.Find("StoreCodeBox", True)(0), ComboBox).SelectedIndex = 1
        answers.Steps.Enqueue(PickGoods("1001"))
        Invoke(form, "F3Button_Click")
        Click(form.Controls.Find("ButtonLabel7", True)(0))
        Invoke(form, "ChangeAll", JudgeFactorForm.FACTOR_ADD, 10.0, -1, 0, -1)
        Dim row As String = DirectCast(form.Controls.Find("ListBox1", True)(0), ListBox).Items(0).ToString()
        form.Dispose()
        Assert.EndsWith("削除", row)
    End Sub

    <Fact>
    Public Sub ReopenedChangePriceListShowsItsStorePriceDeleteMark()
        Dim clash As Double
        Assert.Equal(0, DB.AddGoodsInfo(1001, "beer a", "", 200, 0, 0, 0, 0, 0, 1001, 0, 0, 3, 1, 1, 0, 0, 350, 24, 5.5, 150, 0, 3600, 0, 1, 10, 20, "", "", 0, 0, 0, clash))
        Assert.Equal(0, DB.AddChangePriceInfo(7, 1, Now.AddDays(1), "spring", {1001.0}, {180.0}, {0.0}, {0}, {0}, {2}, {True}))
        Dim form As New ChangePriceMasterForm()
        SetBox(form, "DigitTextBoxC1", "7")
        Invoke(form, "DigitTextBoxC1_PressTab")
        Dim row As String = DirectCast(form.Controls.Find("ListBox1", True)(0), ListBox).Items(0).ToString()
        form.Dispose()
        Assert.EndsWith("削除", row)
    End Sub

End Class
