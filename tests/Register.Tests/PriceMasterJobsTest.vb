Imports System.Reflection
Imports System.Windows.Forms

''' <summary>The tax-rate and campaign masters of a new install, in MasterReportJobsTest's install and answering timer.</summary>
Partial Public Class MasterReportJobsTest

    <Fact>
    Public Sub TaxRateTypedAndSavedIsStoredAsAFraction()
        Dim form As New TaxMasterForm()
        CallByName(form.Controls.Find("DigitTextBox1", True)(0), "Value", CallType.Let, "10")
        For Each method In {"DigitTextBox1_PressEnter", "F10Button_Click"}
            GetType(TaxMasterForm).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, Nothing)
        Next
        Dim rates As Data.DataRow() = Nothing
        Assert.Equal(0, DB.GetTaxinfo(rates))
        Assert.Equal(0.1, CDbl(rates.Single()("TaxPercent")))
        form.Dispose()
    End Sub

    <Fact>
    Public Sub CampaignWithAGoodsLineIsSavedWithItsPrice()
        Dim form As New CampaignMasterForm()
        CallByName(form.Controls.Find("DigitTextBoxC1", True)(0), "Value", CallType.Let, "1")
        DirectCast(form.Controls.Find("DateTimePickerC4", True)(0), DateTimePicker).Value = Now.AddYears(1)
        DirectCast(form.Controls.Find("ListBox1", True)(0), ListBox).Items.Add("1".PadLeft(10) & "|" & "BEER".PadRight(30) & "|" & "4901234567894".PadLeft(15) & "|" & "\250".PadLeft(11) & "|" & "\0".PadLeft(11) & "|0|0")
        GetType(CampaignMasterForm).GetMethod("F10Button_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, Nothing)
        Dim campaign As Data.DataRow = Nothing, goods As Data.DataRow() = Nothing
        Assert.Equal(0, DB.GetCampaignInfo(1, campaign, goods))
        Assert.Equal(250.0, CDbl(goods.Single()("Price")))
        form.Dispose()
    End Sub

End Class
