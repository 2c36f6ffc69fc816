Imports System.Data
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>The touch register screens of a new install, redrawn after a touch-master change.</summary>
Public Class TouchScreensTest
    Inherits NewInstallTest

    <Fact>
    Public Sub BothTouchScreensRedrawTheirKeysAfterTheTouchMasterChanges()
        Dim register As New RegisterForm2()
        register.Show()
        ' The touch part of the register is shown by reflection. Both screens are open before the
        ' master changes, so the test checks a redraw rather than the first drawing.
        GetType(RegisterForm2).GetMethod("ShowFormSubTouch", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(register, Nothing)
        TouchForm.ShowForm(Nothing)

        ' Num 9 is the first key of the second row on both layouts; page row 0 names the page tabs.
        Dim goods As DataRow = Nothing, page As DataRow = Nothing
        Assert.Equal(0, DB.GetTouchPanelNewDR(goods))
        ' The code is the same JAN as the goods row used in the other tests.
        goods("Page") = 1 : goods("Num") = 9 : goods("Name") = "生ビール" : goods("CodeType") = 1 : goods("Code") = 4901234567894
        Assert.Equal(0, DB.GetTouchPanelNewDR(page))
        page("Page") = 0 : page("Num") = 2 : page("Name") = "ビール"
        ' Both rows are saved in one call.
        Assert.Equal(0, DB.PutTouchPanel({goods, page}))

        RegisterForm2.UpdateForm()
        TouchForm.UpdateForm()
        ' The touch screen has no public handle, so its instance is read from the private shared
        ' field.
        Dim touch = DirectCast(GetType(TouchForm).GetField("_instance", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Form)
        For Each f As Form In {register, touch}
            ' Num 9 lands on ButtonLabel21 and leaves ButtonLabel11 empty.
            Assert.Equal("生ビール", DirectCast(f.Controls.Find("ButtonLabel21", True)(0), IMEComp.ButtonLabel).LText)
            Assert.Equal("", DirectCast(f.Controls.Find("ButtonLabel11", True)(0), IMEComp.ButtonLabel).LText)
            Assert.Equal("ビール", DirectCast(f.Controls.Find("ButtonLabelRad2", True)(0), IMEComp.ButtonLabel).LText)
        Next
        ' Only the register is closed here.
        register.Close()
    End Sub

    <Fact>
    Public Sub AKeyRenamedAfterTheTouchMasterIsSavedKeepsItsGoods()
        Dim goods As DataRow = Nothing
        Assert.Equal(0, DB.GetTouchPanelNewDR(goods))
        goods("Page") = 1 : goods("Num") = 1 : goods("Name") = "生ビール" : goods("CodeType") = 1 : goods("Code") = 4901234567894
        Assert.Equal(0, DB.PutTouchPanel({goods}))

        Dim master As New SettingTouchForm()
        master.ShowForm(Nothing, 1)
        Invoke(master, "F10Button_Click")
        master.Controls.Find("ButtonTextBox", True)(0).Text = "生"
        ' The key press handler is run with the argument 1 after the name box is set.
        Invoke(master, "InputBox_KeyPress", 1)
        Invoke(master, "F10Button_Click")
        master.Dispose()

        Dim rows As DataRow() = Nothing
        Assert.Equal(0, DB.GetTouchPanel(rows))
        ' Single fails if renaming left a second row on page 1, key 1.
        Dim key As DataRow = rows.Single(Function(r) CInt(r("Page")) = 1 AndAlso CInt(r("Num")) = 1)
        Assert.Equal("生", key("Name").ToString())
        Assert.Equal(4901234567894.0, CDbl(key("Code")))
        Assert.Equal(1, CInt(key("CodeType")))
    End Sub

    <Fact>
    Public Sub AMailMemberKeyStaysOneWhenTheTouchKeySettingsAreSaved()
        ' Mail members on and no coupon (a new install has no point change).
        Config.SetMailMemberUse(True)
        Config.SetButtonType(16, 16)
        answers.SecondButton.Add("登録しますか")
        ' BeginInvoke defers the OK click until the dialog's message loop runs, after the step has
        ' returned.
        answers.Steps.Enqueue(Sub(d) d.BeginInvoke(Sub() Invoke(d, "OKButton")))
        ' A result of 0 is expected when the dialog's OK button is pressed.
        Assert.Equal(0, TouchPanelShortcutKeyConfigForm.ShowForm(Nothing, 0))
        ' Saving must leave the setting at the 16 it was given.
        Assert.Equal(16, Config.GetButtonType(16))
    End Sub

    <Fact>
    Public Sub SubtotalDiscountWithoutTheKeypadShowsItsTaxExcludedModes()
        Dim discount As New Register.goodsItemStructure()
        Dim shown As Boolean = False
        answers.Steps.Enqueue(Sub(d)
                                  ' The code sizes the form at the design scale (6 x 12); the controls are scaled to this machine's font.
                                  Dim scale As Drawing.SizeF = d.CurrentAutoScaleDimensions, mode As Drawing.Rectangle = d.Controls("RadioButton4").Bounds
                                  ' The client size is converted to design units before it is
                                  ' compared. For example, with a scale of 7 by 14, a client width
                                  ' of 600 counts as 600 * 7 / 6 = 700 against the right edge of
                                  ' RadioButton4.
                                  shown = d.ClientSize.Width * scale.Width / 6 >= mode.Right AndAlso d.ClientSize.Height * scale.Height / 12 >= mode.Bottom
                                  d.Close()
                              End Sub)
        SubtotalDiscountInputForm.ShowForm(discount, 0)
        Assert.True(shown)
    End Sub

End Class
