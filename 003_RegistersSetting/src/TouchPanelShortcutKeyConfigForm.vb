''' <summary>
''' Lets an operator give each of twenty shortcut buttons a function and a caption, loading them
''' from Config and writing them back. ShowForm fills every combo box with the same list, turns each
''' stored code into a list index, loads the captions, hides rows 14 to 20 for touch mode and shows
''' the shared default instance modally. The list leaves out the mail-member and coupon items when
''' those features are off, so ShowForm and GetNumFromComboBox shift codes above 16 in opposite
''' directions. Enter and Shift+Enter walk focus through the rows. A confirmed save writes all
''' twenty rows, refreshes TouchForm and RegisterForm2 and sets the shared ok flag that ShowForm
''' turns into its return value.
''' </summary>
Public Class TouchPanelShortcutKeyConfigForm

    ''' <summary>
    ''' Shared so ShowForm can read it after ShowDialog returns; ShowForm resets it to 0, and only
    ''' OKButton sets it to 1, after a confirmed save.
    ''' </summary>
    Private Shared ok As Integer = 0

    ''' <summary>
    ''' Returns 0 when the user confirmed a save through OKButton and 1 when the dialog closed any
    ''' other way. Any nonzero touch hides rows 14 to 20, which leaves thirteen editable rows.
    ''' </summary>
    Public Shared Function ShowForm(ByVal owner As Form, ByVal touch As Integer) As Integer
        Dim result As Integer = 1

        ' Reset before showing, because this shared flag keeps its value between calls; without
        ' the reset, a save from an earlier opening would report success again.
        ok = 0

        ' Works on the default form instance, so the controls filled here are the same ones that
        ' OKButton later reads.
        With My.Forms.TouchPanelShortcutKeyConfigForm
            ' Must run before the SelectedIndex assignments below, because an index is only valid
            ' once the list has been built.
            .SetComboBox()
            ' Counts the optional list items that are missing, 0 to 2, with the same two checks
            ' SetComboBox used to build the list.
            Dim num As Integer = 0

            If Not Config.GetMailMemberUse() Then
                num += 1
            End If
            If Not DB.ExistsPointChange() Then
                num += 1
            End If

            Dim buttnType As Integer = 0
            buttnType = Config.GetButtonType(1)
            ' Stored codes run over the full list, 0 to 20. Codes 0 to 16 keep their index.
            ' Higher codes move down by num. For example, with both features off, num is 2
            ' and stored code 18 (会員) becomes index 16. A negative code shows the blank entry.
            .ComboBox1.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(2)
            .ComboBox2.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(3)
            .ComboBox3.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(4)
            .ComboBox4.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(5)
            .ComboBox5.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(6)
            .ComboBox6.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(7)
            .ComboBox7.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(8)
            .ComboBox8.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(9)
            .ComboBox9.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(10)
            .ComboBox10.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(11)
            .ComboBox11.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(12)
            .ComboBox12.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(13)
            .ComboBox13.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(14)
            .ComboBox14.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(15)
            .ComboBox15.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(16)
            .ComboBox16.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(17)
            .ComboBox17.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(18)
            .ComboBox18.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(19)
            .ComboBox19.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            buttnType = Config.GetButtonType(20)
            .ComboBox20.SelectedIndex = IIf(buttnType < 0, 0, IIf(buttnType > 16, buttnType - num, buttnType))
            ' Captions are loaded for all twenty rows, hidden ones included, so a save in touch
            ' mode writes back the captions those rows already had.
            .TextBox1.Text = Config.GetButtonText(1)
            .TextBox2.Text = Config.GetButtonText(2)
            .TextBox3.Text = Config.GetButtonText(3)
            .TextBox4.Text = Config.GetButtonText(4)
            .TextBox5.Text = Config.GetButtonText(5)
            .TextBox6.Text = Config.GetButtonText(6)
            .TextBox7.Text = Config.GetButtonText(7)
            .TextBox8.Text = Config.GetButtonText(8)
            .TextBox9.Text = Config.GetButtonText(9)
            .TextBox10.Text = Config.GetButtonText(10)
            .TextBox11.Text = Config.GetButtonText(11)
            .TextBox12.Text = Config.GetButtonText(12)
            .TextBox13.Text = Config.GetButtonText(13)
            .TextBox14.Text = Config.GetButtonText(14)
            .TextBox15.Text = Config.GetButtonText(15)
            .TextBox16.Text = Config.GetButtonText(16)
            .TextBox17.Text = Config.GetButtonText(17)
            .TextBox18.Text = Config.GetButtonText(18)
            .TextBox19.Text = Config.GetButtonText(19)
            .TextBox20.Text = Config.GetButtonText(20)
            ' Starts keyboard entry on the first row, which is position 1 of the Enter order kept
            ' by InputBox_KeyPress.
            .ComboBox1.Focus()
            .ComboBox1.Select()

            ' touch is an Integer tested as a Boolean: 0 shows all twenty rows, and any other
            ' value hides labels, combo boxes and text boxes 14 to 20. Both branches set every
            ' flag because the default instance keeps the visibility from its last use.
            If touch Then
                .KeyLabel14.Visible = False
                .KeyLabel15.Visible = False
                .KeyLabel16.Visible = False
                .KeyLabel17.Visible = False
                .KeyLabel18.Visible = False
                .KeyLabel19.Visible = False
                .KeyLabel20.Visible = False
                .ComboBox14.Visible = False
                .ComboBox15.Visible = False
                .ComboBox16.Visible = False
                .ComboBox17.Visible = False
                .ComboBox18.Visible = False
                .ComboBox19.Visible = False
                .ComboBox20.Visible = False
                .TextBox14.Visible = False
                .TextBox15.Visible = False
                .TextBox16.Visible = False
                .TextBox17.Visible = False
                .TextBox18.Visible = False
                .TextBox19.Visible = False
                .TextBox20.Visible = False
            Else
                .KeyLabel14.Visible = True
                .KeyLabel15.Visible = True
                .KeyLabel16.Visible = True
                .KeyLabel17.Visible = True
                .KeyLabel18.Visible = True
                .KeyLabel19.Visible = True
                .KeyLabel20.Visible = True
                .ComboBox14.Visible = True
                .ComboBox15.Visible = True
                .ComboBox16.Visible = True
                .ComboBox17.Visible = True
                .ComboBox18.Visible = True
                .ComboBox19.Visible = True
                .ComboBox20.Visible = True
                .TextBox14.Visible = True
                .TextBox15.Visible = True
                .TextBox16.Visible = True
                .TextBox17.Visible = True
                .TextBox18.Visible = True
                .TextBox19.Visible = True
                .TextBox20.Visible = True
            End If

            ' Blocks until the form closes; OKButton, DefaultButton and CloseButton all run while
            ' this call waits.
            .ShowDialog(owner)
        End With

        ' Example: confirming the save sets ok to 1, so the function returns 0; closing through
        ' CloseButton leaves ok at 0, so it returns 1.
        If ok = 1 Then
            result = 0
        End If

        Return result
    End Function

    ''' <summary>
    ''' Gives all twenty combo boxes identical lists, so one mapping between index and code serves
    ''' every row.
    ''' </summary>
    Private Sub SetComboBox()

        SetComboBox(ComboBox1)
        SetComboBox(ComboBox2)
        SetComboBox(ComboBox3)
        SetComboBox(ComboBox4)
        SetComboBox(ComboBox5)
        SetComboBox(ComboBox6)
        SetComboBox(ComboBox7)
        SetComboBox(ComboBox8)
        SetComboBox(ComboBox9)
        SetComboBox(ComboBox10)
        SetComboBox(ComboBox11)
        SetComboBox(ComboBox12)
        SetComboBox(ComboBox13)
        SetComboBox(ComboBox14)
        SetComboBox(ComboBox15)
        SetComboBox(ComboBox16)
        SetComboBox(ComboBox17)
        SetComboBox(ComboBox18)
        SetComboBox(ComboBox19)
        SetComboBox(ComboBox20)

    End Sub

    ''' <summary>
    ''' Builds the list in a fixed order: blank at 0, fifteen fixed functions at 1 to 15, then the
    ''' optional mail-member and coupon items, then the last three functions. With both optional
    ''' items present, the list has 21 entries and each index equals its stored code; each missing
    ''' optional item shortens the list by one and pulls the later entries down.
    ''' </summary>
    Private Sub SetComboBox(ByRef comboBox As ComboBox)
        ' Clearing first stops repeated ShowForm calls from appending a second copy of the list on
        ' the default instance.
        comboBox.Items.Clear()
        comboBox.Items.Add("")
        comboBox.Items.Add("ショートカットキー設定")
        comboBox.Items.Add("リプリント")
        comboBox.Items.Add("レシートなし")
        comboBox.Items.Add("レシート確認印字")
        comboBox.Items.Add("単価確認")
        comboBox.Items.Add("商品検索")
        comboBox.Items.Add("保留")
        comboBox.Items.Add("戻し")
        comboBox.Items.Add("ケース")
        comboBox.Items.Add("両替")
        comboBox.Items.Add("万券")
        comboBox.Items.Add("Sキー")
        comboBox.Items.Add("Fキー")
        comboBox.Items.Add("Hキー")
        comboBox.Items.Add("PLU(価格照会)")

        ' These two checks must give the same answers here as in ShowForm, GetNumFromComboBox and
        ' DefaultButton, or indexes and stored codes drift apart.
        If Config.GetMailMemberUse() Then
            comboBox.Items.Add("メール会員受付番号登録")
        End If
        If DB.ExistsPointChange() Then
            comboBox.Items.Add("クーポン券")
        End If

        ' These three sit at indexes 16 to 18, 17 to 19 or 18 to 20, depending on how many
        ' optional items were added.
        comboBox.Items.Add("会員")
        comboBox.Items.Add("係員交代")
        comboBox.Items.Add("休止画面")
    End Sub

    ''' <summary>
    ''' Turns a row's selected index back into its stored code, undoing the shift ShowForm applied.
    ''' No selection, which the Backspace, period and space keys produce, becomes 0, the blank
    ''' entry.
    ''' </summary>
    Private Function GetNumFromComboBox(ByVal comboBox As ComboBox) As Integer
        Dim num As Integer = comboBox.SelectedIndex

        If num < 0 Then
            num = 0
        ElseIf num >= 16 Then
            ' With mail-member off, every index from 16 up moves one code higher, because code 16
            ' is not in the list.
            If Not Config.GetMailMemberUse() Then
                num += 1
            End If
            ' The num >= 17 test skips index 16 when mail-member is on, because that entry is the
            ' mail item itself, code 16. Example: with mail on and coupon off, index 17 (会員)
            ' becomes 18; with both off, index 16 becomes 17 and then 18.
            If Not DB.ExistsPointChange() AndAlso num >= 17 Then
                num += 1
            End If
        End If

        Return num
    End Function

    ''' <summary>
    ''' The three labels act as buttons and share their logic with the F1, F5 and F12 keys in
    ''' Form_KeyDown.
    ''' </summary>
    Private Sub OKButtonLabel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButtonLabel.Click
        OKButton()
    End Sub

    Private Sub DefaultButtonLabel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DefaultButtonLabel.Click
        DefaultButton()
    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButtonLabel.Click
        CloseButton()
    End Sub

    ''' <summary>
    ''' Saves only when the confirmation returns 2, the second button 登録; any other result leaves
    ''' Config untouched and the form open.
    ''' </summary>
    Private Sub OKButton()
        If MsgBoxForm.ShowBox(Me, Me.Text, "登録しますか？", "取消", "登録", 0, 0) = 2 Then
            ' Writes all twenty rows, hidden ones included, each code through GetNumFromComboBox
            ' and each caption as typed.
            Config.SetButtonType(1, GetNumFromComboBox(ComboBox1))
            Config.SetButtonText(1, TextBox1.Text)
            Config.SetButtonType(2, GetNumFromComboBox(ComboBox2))
            Config.SetButtonText(2, TextBox2.Text)
            Config.SetButtonType(3, GetNumFromComboBox(ComboBox3))
            Config.SetButtonText(3, TextBox3.Text)
            Config.SetButtonType(4, GetNumFromComboBox(ComboBox4))
            Config.SetButtonText(4, TextBox4.Text)
            Config.SetButtonType(5, GetNumFromComboBox(ComboBox5))
            Config.SetButtonText(5, TextBox5.Text)
            Config.SetButtonType(6, GetNumFromComboBox(ComboBox6))
            Config.SetButtonText(6, TextBox6.Text)
            Config.SetButtonType(7, GetNumFromComboBox(ComboBox7))
            Config.SetButtonText(7, TextBox7.Text)
            Config.SetButtonType(8, GetNumFromComboBox(ComboBox8))
            Config.SetButtonText(8, TextBox8.Text)
            Config.SetButtonType(9, GetNumFromComboBox(ComboBox9))
            Config.SetButtonText(9, TextBox9.Text)
            Config.SetButtonType(10, GetNumFromComboBox(ComboBox10))
            Config.SetButtonText(10, TextBox10.Text)
            Config.SetButtonType(11, GetNumFromComboBox(ComboBox11))
            Config.SetButtonText(11, TextBox11.Text)
            Config.SetButtonType(12, GetNumFromComboBox(ComboBox12))
            Config.SetButtonText(12, TextBox12.Text)
            Config.SetButtonType(13, GetNumFromComboBox(ComboBox13))
            Config.SetButtonText(13, TextBox13.Text)
            Config.SetButtonType(14, GetNumFromComboBox(ComboBox14))
            Config.SetButtonText(14, TextBox14.Text)
            Config.SetButtonType(15, GetNumFromComboBox(ComboBox15))
            Config.SetButtonText(15, TextBox15.Text)
            Config.SetButtonType(16, GetNumFromComboBox(ComboBox16))
            Config.SetButtonText(16, TextBox16.Text)
            Config.SetButtonType(17, GetNumFromComboBox(ComboBox17))
            Config.SetButtonText(17, TextBox17.Text)
            Config.SetButtonType(18, GetNumFromComboBox(ComboBox18))
            Config.SetButtonText(18, TextBox18.Text)
            Config.SetButtonType(19, GetNumFromComboBox(ComboBox19))
            Config.SetButtonText(19, TextBox19.Text)
            Config.SetButtonType(20, GetNumFromComboBox(ComboBox20))
            Config.SetButtonText(20, TextBox20.Text)
            ' Both forms are told to rebuild their buttons only after every row is stored, so they
            ' read the complete new settings.
            TouchForm.UpdateFormRegButton()
            RegisterForm2.UpdateFormRegButton()
            ' Set before Close so that ShowForm, resuming after ShowDialog, returns 0.
            ok = 1
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Fills the controls with a preset layout after confirmation (result 1, the first button 実行).
    ''' Nothing reaches Config until OKButton saves it, so closing without saving discards the
    ''' preset.
    ''' </summary>
    Private Sub DefaultButton()
        If MsgBoxForm.ShowBox(Me, Me.Text, "デフォルトにしますか？", "実行", "取消", 0, 0) = 1 Then
            ComboBox1.SelectedIndex = 1
            TextBox1.Text = "キー設定"
            ComboBox2.SelectedIndex = 2
            TextBox2.Text = "リプリント"
            ComboBox3.SelectedIndex = 3
            TextBox3.Text = "レシート無"
            ComboBox4.SelectedIndex = 4
            TextBox4.Text = "レシート確認"
            ComboBox5.SelectedIndex = 5
            TextBox5.Text = "価格確認"
            ComboBox6.SelectedIndex = 6
            TextBox6.Text = "商品検索"
            ComboBox7.SelectedIndex = 7
            TextBox7.Text = "保留"
            ComboBox8.SelectedIndex = 8
            TextBox8.Text = "戻"
            ComboBox9.SelectedIndex = 9
            TextBox9.Text = "ケース"
            ComboBox10.SelectedIndex = 10
            TextBox10.Text = "両替"
            ' Row 14 gets 万券 (index 11), while rows 11 to 13 get the S, F and H keys at indexes 12
            ' to 14, so rows and indexes are not in step here.
            ComboBox14.SelectedIndex = 11
            TextBox14.Text = "万券"
            ComboBox11.SelectedIndex = 12
            TextBox11.Text = "Sキー"
            ComboBox12.SelectedIndex = 13
            TextBox12.Text = "Fキー"
            ComboBox13.SelectedIndex = 14
            TextBox13.Text = "Hキー"
            ComboBox15.SelectedIndex = 15
            TextBox15.Text = "PLU"

            ' num counts the missing optional items, as in ShowForm, and shifts the indexes of
            ' everything listed after them.
            Dim num As Integer = 0

            If Config.GetMailMemberUse() Then
                ComboBox16.SelectedIndex = 16
                TextBox16.Text = " メール 会員登録"
            Else
                ' Without the mail-member item, row 16 is left blank: index 0 and an empty
                ' caption.
                ComboBox16.SelectedIndex = 0
                TextBox16.Text = ""
                num += 1
            End If
            If DB.ExistsPointChange() Then
                ' 17 - num is the coupon entry's real position: 17 with mail-member on, 16 with it
                ' off.
                ComboBox17.SelectedIndex = 17 - num
                TextBox17.Text = "クーポン"
            Else
                ComboBox17.SelectedIndex = 0
                TextBox17.Text = ""
                num += 1
            End If

            ' Example: mail off and coupon on gives num 1, so rows 18 to 20 get indexes 17, 18 and
            ' 19; both off gives num 2 and indexes 16, 17 and 18.
            ComboBox18.SelectedIndex = 18 - num
            TextBox18.Text = "会員"
            ComboBox19.SelectedIndex = 19 - num
            TextBox19.Text = "係員交代"
            ComboBox20.SelectedIndex = 20 - num
            TextBox20.Text = "休止画面"
        End If
    End Sub

    Private Sub CloseButton()
        ' Closes without saving when the first button, 閉じる, is chosen; ok stays 0, so ShowForm
        ' returns 1.
        If MsgBoxForm.ShowBox(Me, Me.Text, "閉じますか？", "閉じる", "取消", 0, 0) = 1 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' True while Shift is held; Form_KeyDown sets it and Form_KeyUp clears it. InputBox_KeyPress
    ''' reads it to move focus backward instead of forward.
    ''' </summary>
    Protected shiftFlag As Boolean = False

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' ScreenControl.SetNonTouchTime(0) is called both before and after the key is handled, so
        ' a second call also follows any confirmation box a key opens.
        ScreenControl.SetNonTouchTime(0)

        ' F1 saves, F5 loads the defaults, and F12 and Escape close; each still asks for
        ' confirmation inside its method.
        If e.KeyCode = Keys.F1 Then
            OKButton()
        ElseIf e.KeyCode = Keys.F5 Then
            DefaultButton()
        ElseIf e.KeyCode = Keys.F12 Then
            CloseButton()
        ElseIf e.KeyCode = Keys.Escape Then
            CloseButton()
        ElseIf e.Shift Then
            shiftFlag = True
        End If

        ScreenControl.SetNonTouchTime(0)

    End Sub

    Private Sub Form_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        ScreenControl.SetNonTouchTime(0)

        ' Cleared once a key comes up with Shift no longer held, which includes the release of
        ' Shift itself.
        If shiftFlag AndAlso Not e.Shift Then
            shiftFlag = False
        End If

        ScreenControl.SetNonTouchTime(0)
    End Sub

    ''' <summary>
    ''' All rows share one handler, and the row number comes from the control's name, so each combo
    ''' box's name must keep the form ComboBox plus its row number.
    ''' </summary>
    Private Sub ComboBoxXX_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles ComboBox1.KeyPress, ComboBox2.KeyPress, ComboBox3.KeyPress, ComboBox4.KeyPress, ComboBox5.KeyPress, _
                ComboBox6.KeyPress, ComboBox7.KeyPress, ComboBox8.KeyPress, ComboBox9.KeyPress, ComboBox10.KeyPress, _
                ComboBox11.KeyPress, ComboBox12.KeyPress, ComboBox13.KeyPress, ComboBox14.KeyPress, ComboBox15.KeyPress, _
                ComboBox16.KeyPress, ComboBox17.KeyPress, ComboBox18.KeyPress, ComboBox19.KeyPress, ComboBox20.KeyPress

        ' Backspace, period and space clear the selection, which GetNumFromComboBox saves as code
        ' 0.
        If e.KeyChar = ControlChars.Back OrElse e.KeyChar = "."c OrElse e.KeyChar = " "c Then
            Dim comboBox As ComboBox = CType(sender, ComboBox)
            comboBox.SelectedIndex = -1
        Else
            ' Substring(8) skips the eight letters of ComboBox; a combo box's place in the Enter
            ' order is row * 2 - 1, so ComboBox7 gives 13.
            InputBox_KeyPress(CInt(CType(sender, ComboBox).Name.Substring(8)) * 2 - 1, e)
        End If

    End Sub

    Private Sub TextBoxXX_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles TextBox1.KeyPress, TextBox2.KeyPress, TextBox3.KeyPress, TextBox4.KeyPress, TextBox5.KeyPress, _
                TextBox6.KeyPress, TextBox7.KeyPress, TextBox8.KeyPress, TextBox9.KeyPress, TextBox10.KeyPress, _
                TextBox11.KeyPress, TextBox12.KeyPress, TextBox13.KeyPress, TextBox14.KeyPress, TextBox15.KeyPress, _
                TextBox16.KeyPress, TextBox17.KeyPress, TextBox18.KeyPress, TextBox19.KeyPress, TextBox20.KeyPress

        ' Substring(7) skips the letters of TextBox; a text box's place is row * 2, so TextBox7
        ' gives 14. Odd positions are combo boxes and even ones are text boxes, 1 to 40.
        InputBox_KeyPress(CInt(CType(sender, TextBox).Name.Substring(7)) * 2, e)

    End Sub

    ''' <summary>
    ''' Enter and Escape (Chr(27)) are marked handled so the control does not process them itself;
    ''' only Enter moves focus, and all other keys pass through unchanged.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = ControlChars.Cr OrElse e.KeyChar = Chr(27) Then
            e.Handled = True
            If e.KeyChar = ControlChars.Cr Then
                InputBox_KeyPress(type)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Moves focus from the control at position type to type + 1, or to type - 1 while Shift is
    ''' held. Example: Enter in TextBox7 (type 14) focuses ComboBox8, and Shift+Enter focuses
    ''' ComboBox7.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)

        If type = 1 Then
            ' Shift+Enter on the first control has nowhere to go, so it does nothing.
            If Not shiftFlag Then
                TextBox1.Select()
                TextBox1.Focus()
            End If
        ElseIf type = 2 Then
            If Not shiftFlag Then
                ComboBox2.Select()
                ComboBox2.Focus()
            Else
                ComboBox1.Select()
                ComboBox1.Focus()
            End If
        ElseIf type = 3 Then
            If Not shiftFlag Then
                TextBox2.Select()
                TextBox2.Focus()
            Else
                TextBox1.Select()
                TextBox1.Focus()
            End If
        ElseIf type = 4 Then
            If Not shiftFlag Then
                ComboBox3.Select()
                ComboBox3.Focus()
            Else
                ComboBox2.Select()
                ComboBox2.Focus()
            End If
        ElseIf type = 5 Then
            If Not shiftFlag Then
                TextBox3.Select()
                TextBox3.Focus()
            Else
                TextBox2.Select()
                TextBox2.Focus()
            End If
        ElseIf type = 6 Then
            If Not shiftFlag Then
                ComboBox4.Select()
                ComboBox4.Focus()
            Else
                ComboBox3.Select()
                ComboBox3.Focus()
            End If
        ElseIf type = 7 Then
            If Not shiftFlag Then
                TextBox4.Select()
                TextBox4.Focus()
            Else
                TextBox3.Select()
                TextBox3.Focus()
            End If
        ElseIf type = 8 Then
            If Not shiftFlag Then
                ComboBox5.Select()
                ComboBox5.Focus()
            Else
                ComboBox4.Select()
                ComboBox4.Focus()
            End If
        ElseIf type = 9 Then
            If Not shiftFlag Then
                TextBox5.Select()
                TextBox5.Focus()
            Else
                TextBox4.Select()
                TextBox4.Focus()
            End If
        ElseIf type = 10 Then
            If Not shiftFlag Then
                ComboBox6.Select()
                ComboBox6.Focus()
            Else
                ComboBox5.Select()
                ComboBox5.Focus()
            End If
        ElseIf type = 11 Then
            If Not shiftFlag Then
                TextBox6.Select()
                TextBox6.Focus()
            Else
                TextBox5.Select()
                TextBox5.Focus()
            End If
        ElseIf type = 12 Then
            If Not shiftFlag Then
                ComboBox7.Select()
                ComboBox7.Focus()
            Else
                ComboBox6.Select()
                ComboBox6.Focus()
            End If
        ElseIf type = 13 Then
            If Not shiftFlag Then
                TextBox7.Select()
                TextBox7.Focus()
            Else
                TextBox6.Select()
                TextBox6.Focus()
            End If
        ElseIf type = 14 Then
            If Not shiftFlag Then
                ComboBox8.Select()
                ComboBox8.Focus()
            Else
                ComboBox7.Select()
                ComboBox7.Focus()
            End If
        ElseIf type = 15 Then
            If Not shiftFlag Then
                TextBox8.Select()
                TextBox8.Focus()
            Else
                TextBox7.Select()
                TextBox7.Focus()
            End If
        ElseIf type = 16 Then
            If Not shiftFlag Then
                ComboBox9.Select()
                ComboBox9.Focus()
            Else
                ComboBox8.Select()
                ComboBox8.Focus()
            End If
        ElseIf type = 17 Then
            If Not shiftFlag Then
                TextBox9.Select()
                TextBox9.Focus()
            Else
                TextBox8.Select()
                TextBox8.Focus()
            End If
        ElseIf type = 18 Then
            If Not shiftFlag Then
                ComboBox10.Select()
                ComboBox10.Focus()
            Else
                ComboBox9.Select()
                ComboBox9.Focus()
            End If
        ElseIf type = 19 Then
            If Not shiftFlag Then
                TextBox10.Select()
                TextBox10.Focus()
            Else
                TextBox9.Select()
                TextBox9.Focus()
            End If
        ElseIf type = 20 Then
            If Not shiftFlag Then
                ComboBox11.Select()
                ComboBox11.Focus()
            Else
                ComboBox10.Select()
                ComboBox10.Focus()
            End If
        ElseIf type = 21 Then
            If Not shiftFlag Then
                TextBox11.Select()
                TextBox11.Focus()
            Else
                TextBox10.Select()
                TextBox10.Focus()
            End If
        ElseIf type = 22 Then
            If Not shiftFlag Then
                ComboBox12.Select()
                ComboBox12.Focus()
            Else
                ComboBox11.Select()
                ComboBox11.Focus()
            End If
        ElseIf type = 23 Then
            If Not shiftFlag Then
                TextBox12.Select()
                TextBox12.Focus()
            Else
                TextBox11.Select()
                TextBox11.Focus()
            End If
        ElseIf type = 24 Then
            If Not shiftFlag Then
                ComboBox13.Select()
                ComboBox13.Focus()
            Else
                ComboBox12.Select()
                ComboBox12.Focus()
            End If
        ElseIf type = 25 Then
            If Not shiftFlag Then
                TextBox13.Select()
                TextBox13.Focus()
            Else
                TextBox12.Select()
                TextBox12.Focus()
            End If
        ElseIf type = 26 Then
            If Not shiftFlag Then
                ' In touch mode rows 14 to 20 are hidden, so Enter after TextBox13 starts the save
                ' confirmation instead of focusing a hidden control.
                If ComboBox14.Visible Then
                    ComboBox14.Select()
                    ComboBox14.Focus()
                Else
                    OKButton()
                End If
            Else
                ComboBox13.Select()
                ComboBox13.Focus()
            End If
        ElseIf type = 27 Then
            If Not shiftFlag Then
                TextBox14.Select()
                TextBox14.Focus()
            Else
                TextBox13.Select()
                TextBox13.Focus()
            End If
        ElseIf type = 28 Then
            If Not shiftFlag Then
                ComboBox15.Select()
                ComboBox15.Focus()
            Else
                ComboBox14.Select()
                ComboBox14.Focus()
            End If
        ElseIf type = 29 Then
            If Not shiftFlag Then
                TextBox15.Select()
                TextBox15.Focus()
            Else
                TextBox14.Select()
                TextBox14.Focus()
            End If
        ElseIf type = 30 Then
            If Not shiftFlag Then
                ComboBox16.Select()
                ComboBox16.Focus()
            Else
                ComboBox15.Select()
                ComboBox15.Focus()
            End If
        ElseIf type = 31 Then
            If Not shiftFlag Then
                TextBox16.Select()
                TextBox16.Focus()
            Else
                TextBox15.Select()
                TextBox15.Focus()
            End If
        ElseIf type = 32 Then
            If Not shiftFlag Then
                ComboBox17.Select()
                ComboBox17.Focus()
            Else
                ComboBox16.Select()
                ComboBox16.Focus()
            End If
        ElseIf type = 33 Then
            If Not shiftFlag Then
                TextBox17.Select()
                TextBox17.Focus()
            Else
                TextBox16.Select()
                TextBox16.Focus()
            End If
        ElseIf type = 34 Then
            If Not shiftFlag Then
                ComboBox18.Select()
                ComboBox18.Focus()
            Else
                ComboBox17.Select()
                ComboBox17.Focus()
            End If
        ElseIf type = 35 Then
            If Not shiftFlag Then
                TextBox18.Select()
                TextBox18.Focus()
            Else
                TextBox17.Select()
                TextBox17.Focus()
            End If
        ElseIf type = 36 Then
            If Not shiftFlag Then
                ComboBox19.Select()
                ComboBox19.Focus()
            Else
                ComboBox18.Select()
                ComboBox18.Focus()
            End If
        ElseIf type = 37 Then
            If Not shiftFlag Then
                TextBox19.Select()
                TextBox19.Focus()
            Else
                TextBox18.Select()
                TextBox18.Focus()
            End If
        ElseIf type = 38 Then
            If Not shiftFlag Then
                ComboBox20.Select()
                ComboBox20.Focus()
            Else
                ComboBox19.Select()
                ComboBox19.Focus()
            End If
        ElseIf type = 39 Then
            If Not shiftFlag Then
                TextBox20.Select()
                TextBox20.Focus()
            Else
                TextBox19.Select()
                TextBox19.Focus()
            End If
        ElseIf type = 40 Then
            ' Enter on the last text box starts the save confirmation; Shift+Enter goes back to
            ' ComboBox20.
            If Not shiftFlag Then
                OKButton()
            Else
                ComboBox20.Select()
                ComboBox20.Focus()
            End If
        End If

    End Sub

End Class
