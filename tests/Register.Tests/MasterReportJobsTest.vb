Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Master jobs of a new install (store and terminal 1), through their own dialogs; DialogAnswers
''' answers each confirmation with "登録" and runs the queued step on any other dialog.
''' </summary>
Public Class MasterReportJobsTest
    Inherits NewInstallTest

    ''' <summary>
    ''' Each message starting with one of these prefixes is answered with the second button, which
    ''' in these dialogs is the "登録" answer. "登録しますか" alone would not cover "残登録しますか", because the
    ''' match is by StartsWith.
    ''' </summary>
    Public Sub New()
        answers.SecondButton.AddRange({"残登録しますか", "登録しますか"})
    End Sub

    <Fact>
    Public Sub SupplierOpeningBalanceIsSaved()
        ' The step runs on the timer tick that finds SetPreForm's modal dialog open. Closing the
        ' dialog after the save lets ShowForm return before the balance is read back.
        answers.Steps.Enqueue(Sub(f)
                                  SetBox(f, "DigitTextBox1", "50000")
                                  ' Run outside the timer's tick, so the timer answers the confirmation.
                                  f.BeginInvoke(Sub()
                                                    Invoke(f, "AddButton")
                                                    f.Close()
                                                End Sub)
                              End Sub)
        ' The 7 here is the supplier code that GetSupplierPreReport reads back below.
        SetPreForm.ShowForm(Nothing, 1, 2, 7)

        Dim pre As Data.DataRow() = Nothing
        Assert.Equal(0, DB.GetSupplierPreReport(1, 7, pre))
        ' Single fails if the save made no row or more than one row for supplier 7.
        Assert.Equal(50000.0, pre.Single()("PreTotal"))
    End Sub

    <Fact>
    Public Sub RegisterServiceIsSavedAndShownAgainOnReopening()
        Dim form As New RegisterServiceMasterForm()
        SetBox(form, "DigitTextBoxC1", "5")
        ' Pressing Tab after the code loads or starts the entry for service 5. The reopened form
        ' depends on this to show the saved text and amount.
        Invoke(form, "DigitTextBoxC1_PressTab")
        form.Controls("TextBoxC2").Text = "3000円以上で粗品"
        SetBox(form, "BaseAmountBox", "3000")
        Invoke(form, "F10Button_Click")
        ' Every message shown lands in Prompts, so this checks for an exact "登録完了" message from
        ' the F10 save.
        Assert.Contains("登録完了", answers.Prompts)
        form.Dispose()

        Dim again As New RegisterServiceMasterForm()
        SetBox(again, "DigitTextBoxC1", "5")
        Invoke(again, "DigitTextBoxC1_PressTab")
        Assert.Equal("3000円以上で粗品", again.Controls("TextBoxC2").Text)
        ' Value is read by late binding, and its text is parsed so the check holds whatever
        ' numeric type the box returns.
        Assert.Equal(3000.0, Double.Parse(CallByName(again.Controls("BaseAmountBox"), "Value", CallType.Get).ToString()))
        again.Dispose()
    End Sub

    <Fact>
    Public Sub LiquorReportOfASectionWithoutGoodsSaysThereAreNone()
        Dim liquor As Data.DataRow = Nothing
        Assert.Equal(0, DB.GetLiquorSectionInfoNewDR(liquor))
        liquor("SectionCode") = 3
        liquor("SectionName") = "ビール"
        DB.PutLiquorSectionInfo({liquor})
        Dim report As New Report3InputForm()
        report.ShowForm(Nothing)
        ' The liquor section has code 3 but no goods, so the report finds nothing and says so in a
        ' message box.
        Invoke(report, "F10Button_Click")
        report.Dispose()
        Assert.Contains("条件の商品がありません", answers.Prompts)
    End Sub

    <Fact>
    Public Sub GoodsMasterStartsNoSaveOnASpaceOnAGoodsTypeButton()
        Dim screen As New GoodsMasterForm()
        screen.ShowForm(New Form())
        SetBox(screen, "DigitTextBox1", "5")
        screen.Controls.Find("TextBox1", True)(0).Text = "sake"
        ' Clearing the earlier messages means the empty check below covers only what the key press
        ' shows.
        answers.Prompts.Clear()
        ' The handler gets RadioButton2 as its sender and a space as the key, as if space were
        ' pressed on that button.
        Invoke(screen, "RadioButton1_KeyPress", screen.Controls.Find("RadioButton2", True)(0), New KeyPressEventArgs(" "c))
        Assert.Empty(answers.Prompts)
        screen.Dispose()
    End Sub

    <Fact>
    Public Sub SetComponentCodeOfNoGoodsIsLeftWithoutAName()
        ' The form is reached through its private shared _instance field and is used without being
        ' shown.
        Dim setForm As Form = DirectCast(GetType(GoodsSetForm).GetField("_instance", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Form)
        SetBox(setForm, "DigitTextBox2", "99")
        Invoke(setForm, "DigitTextBox2_PressEnter")
        ' A new install has no goods with code 99, so no name is filled in.
        Assert.Equal("", setForm.Controls.Find("TextBox2", True)(0).Text)
    End Sub

    <Fact>
    Public Sub StaffEntryWithoutARankIsKeptUntilARankIsTyped()
        Dim form As New UserMasterForm()
        form.ShowForm(New Form())
        SetBox(form, "DigitTextBox1", "5")
        form.Controls.Find("TextBox1", True)(0).Text = "taro"
        SetBox(form, "DigitTextBox3", "")
        Dim list = DirectCast(form.Controls.Find("ListBox1", True)(0), ListBox)
        ' With the rank box empty, the entry is not added to the list.
        Invoke(form, "InputBox_KeyPress", 10)
        Assert.Empty(list.Items)
        SetBox(form, "DigitTextBox3", "1")
        Invoke(form, "InputBox_KeyPress", 10)
        ' The first ten characters of a list row hold the staff code, padded with spaces.
        Assert.Equal("5", list.Items.Cast(Of Object).Single().ToString().Substring(0, 10).Trim())
        form.Dispose()
    End Sub

    <Fact>
    Public Sub CombinationRowOfAPartKeepsItsTypeWhenItsAmountIsChanged()
        Dim clash As Double
        Assert.Equal(0, DB.AddGoodsInfo(1001, "beer a", "", 200, 0, 0, 0, 0, 0, 1001, 0, 0, 3, 1, 2, 0, 0, 0, 0, 0, 0, 0, 0, 0, 1, 0, 0, "", "", 0, 0, 0, clash))
        Assert.Equal(0, DB.AddGoodsInfo(2001, "beer set", "", 500, 0, 0, 0, 0, 0, 2001, 0, 0, 3, 1, 2, 0, 0, 0, 0, 0, 0, 0, 0, 0, 1, 0, 0, "", "", 1, 0, 0, clash))
        ' Set 2001 is given part 1001 with an amount of 2, so it is the first row the combination
        ' form lists for that part.
        Assert.Equal(0, DB.PutGoodsSet(0, 2001, {1001.0}, {2}))
        ' The set's row picked, its amount changed to 3 and Enter pressed, no radio button checked.
        Dim row As String = Nothing
        answers.Steps.Enqueue(Sub(f)
                                  Dim list = DirectCast(f.Controls.Find("ListBox1", True)(0), ListBox)
                                  list.SelectedIndex = 0
                                  SetBox(f, "DigitTextBox3", "3")
                                  Invoke(f, "DigitTextBox3_PressEnter")
                                  row = list.Items(0).ToString()
                                  f.Close()
                              End Sub)
        GoodsCombiForm.ShowForm(Nothing, 0, 1001, "beer a", 0)
        ' The row ends with the new amount 3 and still carries 1 after the bar.
        Assert.EndsWith("3  |1", row)
    End Sub

    <Fact>
    Public Sub SupplierTaxConfigurationIsSaved()
        Dim form As New PartnerMasterForm()
        SetBox(form, "CodeBox", "7")
        form.Controls.Find("NameBox", True)(0).Text = "酒問屋"
        DirectCast(form.Controls.Find("TaxConfigBox", True)(0), ComboBox).SelectedIndex = 2
        Invoke(form, "F10Button_Click")
        form.Dispose()
        Dim supplier As Data.DataRow = Nothing
        Assert.Equal(0, DB.GetSupplierInfo(7, supplier))
        ' Combo index 2 is stored unchanged as TaxConfig 2.
        Assert.Equal(2, CInt(supplier("TaxConfig")))
    End Sub

End Class
