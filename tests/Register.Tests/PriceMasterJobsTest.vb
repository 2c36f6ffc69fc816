Imports System.Windows.Forms

''' <summary>The tax-rate and campaign masters of a new install, in MasterReportJobsTest's install and answers.</summary>
Partial Public Class MasterReportJobsTest

    ''' <summary>
    ''' Ten is typed as a percent, committed with Enter and saved with F10; GetTaxinfo must then
    ''' hold exactly one row, since Single throws on none or several, and that row stores 10 as the
    ''' fraction 0.1.
    ''' </summary>
    <Fact>
    Public Sub TaxRateTypedAndSavedIsStoredAsAFraction()
        Dim form As New TaxMasterForm()
        SetBox(form, "DigitTextBox1", "10")
        Invoke(form, "DigitTextBox1_PressEnter")
        Invoke(form, "F10Button_Click")
        Dim rates As Data.DataRow() = Nothing
        Assert.Equal(0, DB.GetTaxinfo(rates))
        Assert.Equal(0.1, CDbl(rates.Single()("TaxPercent")))
        form.Dispose()
    End Sub

    ''' <summary>A campaign screen with goods 1 (1,234 yen, a case 12,000) added as the clerk adds it: 商品追加, the code in the search, then its pick.</summary>
    Private Function CampaignWithGoods() As CampaignMasterForm
        ' Goods 1 names section 3 among its AddGoodsInfo arguments, so the ビール section is added
        ' before the goods row.
        AddBeerSection()
        Dim clash As Double
        Assert.Equal(0, DB.AddGoodsInfo(1, "BEER", "", 1234, 12000, 0, 0, 0, 0, 4901234567894.0, 0, 0, 3, 1, 1, 0, 0, 350, 24, 0, 200, 0, 0, 0, 1, 0, 0, "", "", 0, 0, 0, clash))
        Dim form As New CampaignMasterForm()
        ' The search step is queued before AddGoods because AddGoods opens the goods search, and
        ' DialogAnswers hands that form the next queued step: code 1 typed, Tab to list the
        ' matches, the first row picked with F1.
        answers.Steps.Enqueue(Sub(search)
                                  SetBox(search, "GoodsCodeBox", "1")
                                  Invoke(search, "GoodsCodeBox_PressTab")
                                  DirectCast(search.Controls.Find("ListBox1", True)(0), ListBox).SelectedIndex = 0
                                  Invoke(search, "F1Button_Click")
                              End Sub)
        Invoke(form, "AddGoods")
        Return form
    End Function

    <Fact>
    Public Sub CampaignWithAGoodsLineIsSavedWithItsPrice()
        Dim form As CampaignMasterForm = CampaignWithGoods()
        SetBox(form, "DigitTextBoxC1", "1")
        DirectCast(form.Controls.Find("DateTimePickerC4", True)(0), DateTimePicker).Value = Now.AddYears(1)
        ' The campaign price is committed to the selected line with Enter before F10 saves
        ' campaign 1, so GetCampaignInfo must return that one goods row at 250.
        SetBox(form, "CampaignPriceBox", "250")
        Invoke(form, "CampaignPriceBox_PressEnter")
        Invoke(form, "F10Button_Click")
        Dim campaign As Data.DataRow = Nothing, goods As Data.DataRow() = Nothing
        Assert.Equal(0, DB.GetCampaignInfo(1, campaign, goods))
        Assert.Equal(250.0, CDbl(goods.Single()("Price")))
        form.Dispose()
    End Sub

    <Fact>
    Public Sub CampaignBulkChangeAppliesTheChosenOperation()
        Dim form As CampaignMasterForm = CampaignWithGoods()
        ' × 1.1, rounded half up to the tens: 1,234 gives 1,357.4 and so 1,360.
        answers.Steps.Enqueue(Sub(d)
                                  DirectCast(d.Controls("OperatorBox"), ComboBox).SelectedIndex = 2
                                  SetBox(d, "OperandBox", "1.1")
                                  DirectCast(d.Controls("RoundBox"), ComboBox).SelectedIndex = 2
                                  DirectCast(d.Controls("FigureBox"), ComboBox).SelectedIndex = 1
                                  Invoke(d, "OKButton")
                              End Sub)
        ' F6 opens the bulk-change dialog that runs the step queued above; its OKButton applies
        ' the chosen operation to the listed line.
        Invoke(form, "F6Button_Click")
        ' Substring(58) skips the fixed-width columns ahead of the prices. The single price 1,234
        ' × 1.1 gives 1,357.4 and then 1,360. The case price 12,000 × 1.1 gives exactly 13,200, so
        ' rounding leaves it unchanged. The last two fields stay 0.
        Assert.Equal("      1,360|     13,200|0|0", DirectCast(form.Controls("ListBox1"), ListBox).Items(0).ToString().Substring(58))
        Assert.Contains("変更しました", answers.Prompts)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub PriceDeletedFromACustomersGoodsListIsThatCustomers()
        ' Customers 1 and 2 hold a price for goods 1; customer 2's bottle list is opened in between.
        AddBeerSection()
        Dim clash As Double
        Assert.Equal(0, DB.AddGoodsInfo(1, "BEER", "", 1234, 12000, 0, 0, 0, 0, 4901234567894.0, 0, 0, 3, 1, 1, 0, 0, 350, 24, 0, 200, 0, 0, 0, 1, 0, 0, "", "", 0, 0, 0, clash))
        ' The prices, 1,200 for customer 1 and 1,100 for customer 2, are written straight into
        ' customer.mdb by sqlite3, so reopenDB is needed before the program reads them.
        Sqlite(Path.Combine(run, "data", "db", "customer.mdb"), "insert into CustomerPriceMaster (StoreCode, CustomerCode, GoodsCode, Price) values (1, 1, 1, 1200), (1, 2, 1, 1100);")
        Assert.Equal(0, DB.reopenDB())
        Dim owner As New CustomerPriceMasterForm()
        ' The delete confirmation is answered with its second button, and the first two screens
        ' shown are closed untouched.
        answers.SecondButton.Add("削除しますか")
        answers.Steps.Enqueue(Sub(f) f.Close())
        answers.Steps.Enqueue(Sub(f) f.Close())
        ' BeginInvoke defers the pick, F8 and close until the shown form's message loop runs them,
        ' so F8's own confirmation appears over a live form.
        answers.Steps.Enqueue(Sub(f) f.BeginInvoke(Sub()
                                                        DirectCast(f.Controls.Find("ListBox1", True)(0), ListBox).SelectedIndex = 0
                                                        Invoke(f, "F8Button_Click")
                                                        f.Close()
                                                    End Sub))
        Dim goodsCode As Double, day As Date, tmpIn As Boolean
        SelectGoodsForm.ShowForm(owner, 1, 1, 1, goodsCode, day, tmpIn, -1)
        SelectGoodsForm.ShowForm(owner, 2, 1, 5, goodsCode, day, tmpIn, -2)
        ' Only this third screen, opened with the same numbers as the first, deletes its first
        ' row.
        SelectGoodsForm.ShowForm(owner, 1, 1, 1, goodsCode, day, tmpIn, -1)
        Dim prices As Data.DataRow() = Nothing, goods As Data.DataRow() = Nothing
        ' After the delete, customer 1's price list read must fail while customer 2's is still
        ' read with 0.
        Assert.NotEqual(0, DB.GetCustomerPriceList(Nothing, 1, 1, 0, False, prices, goods))
        Assert.Equal(0, DB.GetCustomerPriceList(Nothing, 1, 2, 0, False, prices, goods))
        owner.Dispose()
    End Sub

    <Fact>
    Public Sub SupplierInAndDiscountAmountsAreSavedWithTheBalance()
        answers.Steps.Enqueue(Sub(f)
                                  SetBox(f, "DigitTextBox1", "50000")
                                  SetBox(f, "DigitTextBox2", "20000")
                                  SetBox(f, "DigitTextBox3", "500")
                                  ' AddButton and the close are deferred as above, so the three
                                  ' amounts are already in their boxes when the entry is added.
                                  f.BeginInvoke(Sub()
                                                    Invoke(f, "AddButton")
                                                    f.Close()
                                                End Sub)
                              End Sub)
        SetPreForm.ShowForm(Nothing, 1, 2, 7)
        Dim pre As Data.DataRow() = Nothing
        ' The balance is read with 1 and 7, the first and last numbers the dialog was opened with.
        ' It must hold the 20,000 paid in and the 500 discount, typed in the second and third
        ' boxes.
        Assert.Equal(0, DB.GetSupplierPreReport(1, 7, pre))
        Assert.Equal({20000.0, 500.0}, {CDbl(pre.Single()("PreIn")), CDbl(pre.Single()("PreDiscount"))})
    End Sub

    <Fact>
    Public Sub CampaignWithOnlyACasePriceLeavesTheSinglePrice()
        AddBeerSection()
        Dim clash As Double
        Assert.Equal(0, DB.AddGoodsInfo(1, "BEER", "", 1234, 12000, 0, 0, 0, 0, 4901234567894.0, 0, 0, 3, 1, 1, 0, 0, 350, 24, 0, 200, 0, 0, 0, 1, 0, 0, "", "", 0, 0, 0, clash))
        ' The campaign goods row is written by sqlite3 with only CasePrice set, and campaign 1 has
        ' DayOfWeek 0.
        Sqlite(Path.Combine(run, "data", "db", "campaign.mdb"), "insert into CampaignMaster (CampaignCode, DayOfWeek) values (1, 0); insert into CampaignGoods (CampaignCode, GoodsCode, CasePrice) values (1, 1, 11000);")
        Assert.Equal(0, DB.reopenDB())
        Dim row As Data.DataRow = Nothing, price As Long, point As Integer, campaign As Boolean, section As String = "", sectionPoint As Double, mmt As Data.DataRow() = Nothing
        Dim prices(4) As Long, points(4) As Integer, cost1 As Double, cost2 As Double, tax1 As Integer, tax2 As Integer
        ' The price is looked up by the goods' barcode string. Because the campaign row carries no
        ' single price, the lookup must keep the master's 1,234 and report no campaign.
        Assert.Equal(0, DB.GetPriceRow("4901234567894", 1, 0, False, row, price, point, campaign, section, sectionPoint, mmt, prices(0), points(0), prices(1), points(1), prices(2), points(2), prices(3), points(3), prices(4), points(4), cost1, cost2, tax1, tax2))
        Assert.Equal(1234L, price)
        Assert.False(campaign)
    End Sub

End Class
