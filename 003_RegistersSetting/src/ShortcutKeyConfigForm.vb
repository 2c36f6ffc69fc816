''' <summary>
''' Shows a modal dialog for assigning a function to each shortcut key and for up to three shift-key
''' discount entries, each with a numeric value, plus a free-text key legend. ShowForm fills the
''' controls from Config through the default instance and blocks in ShowDialog. The buttons, or
''' function keys via Form_KeyDown, confirm, load defaults, open the touch-panel dialog, or close.
''' Only OKButton writes back to Config and sets the shared ok flag, which ShowForm turns into its
''' return code. Enter moves focus along a fixed chain of controls, and a held Shift reverses the
''' direction.
''' </summary>
Public Class ShortcutKeyConfigForm
    ''' <summary>
    ''' Shared so ShowForm can read it after the dialog closes; it is 1 only when OKButton finished
    ''' saving, and ShowForm resets it to 0 on each call.
    ''' </summary>
    Private Shared ok As Integer = 0
    ''' <summary>
    ''' Kept from the last ShowForm call so TouchPanelConfigButton can pass it to the touch-panel
    ''' dialog.
    ''' </summary>
    Private Shared _touch As Integer = 0
    ''' <summary>
    ''' Set while Shift is held (see Form_KeyDown and Form_KeyUp); InputBox_KeyPress reads it to
    ''' move focus backward instead of forward.
    ''' </summary>
    Protected shiftFlag As Boolean = False

    ''' <summary>
    ''' Returns 0 when the user confirmed registration and the settings were written, and 1 for any
    ''' other way of closing, including the touch-panel dialog alone.
    ''' </summary>
    Public Shared Function ShowForm(ByVal owner As Form, ByVal touch As Integer) As Integer
        Dim ret As Integer = 1
        ok = 0

        _touch = touch

        ' Uses the Visual Basic default instance of the form, so the control state seen here is
        ' the state the handlers work on.
        Dim frm As ShortcutKeyConfigForm = ShortcutKeyConfigForm
        Dim q As Integer, e As Integer, t As Integer, u As Integer, i As Integer, p As Integer, z As Integer, c As Integer, b As Integer
        Dim s As Integer, f As Integer, h As Integer, backslash As Integer

        ' The lists must be filled before any SelectedIndex is set below, or the assignments would
        ' be out of range.
        frm.SetComboBox()

        q = Config.GetKeyQType()
        ' A stored value of 0 or below maps to index 0, the blank first entry that OKButton saves
        ' back as 0 for an unassigned key.
        frm.ComboBox1.SelectedIndex = IIf(q > 0, q, 0)

        e = Config.GetKeyEType()
        frm.ComboBox2.SelectedIndex = IIf(e > 0, e, 0)

        t = Config.GetKeyTType()
        frm.ComboBox3.SelectedIndex = IIf(t > 0, t, 0)

        u = Config.GetKeyUType()
        frm.ComboBox4.SelectedIndex = IIf(u > 0, u, 0)

        i = Config.GetKeyIType()
        frm.ComboBox5.SelectedIndex = IIf(i > 0, i, 0)

        p = Config.GetKeyPType()
        frm.ComboBox6.SelectedIndex = IIf(p > 0, p, 0)

        z = Config.GetKeyZType()
        frm.ComboBox7.SelectedIndex = IIf(z > 0, z, 0)

        c = Config.GetKeyCType()
        frm.ComboBox8.SelectedIndex = IIf(c > 0, c, 0)

        b = Config.GetKeyBType()
        frm.ComboBox9.SelectedIndex = IIf(b > 0, b, 0)

        backslash = Config.GetKeyBackSlashType()

        s = Config.GetKeySType()
        ' Setting SelectedIndex here raises ComboBox1_SelectedIndexChanged, which sets the suffix
        ' label; the value box is filled after it.
        If s > 0 Then
            frm.ComboBox11.SelectedIndex = s
            frm.ValBox11.Value = Config.GetKeySVal.ToString
        Else
            ' The -1 index, with the value box and suffix cleared, shows the discount entry as
            ' unused; OKButton saves it as type 0 with value 0.
            frm.ComboBox11.SelectedIndex = -1
            frm.ValBox11.Value = ""
            frm.KeyLabel11Post.Text = ""
        End If

        f = Config.GetKeyFType()
        If f > 0 Then
            frm.ComboBox12.SelectedIndex = f
            frm.ValBox12.Value = Config.GetKeyFVal.ToString
        Else
            frm.ComboBox12.SelectedIndex = -1
            frm.ValBox12.Value = ""
            frm.KeyLabel12Post.Text = ""
        End If

        h = Config.GetKeyHType()
        If h > 0 Then
            frm.ComboBox13.SelectedIndex = h
            frm.ValBox13.Value = Config.GetKeyHVal.ToString
        Else
            frm.ComboBox13.SelectedIndex = -1
            frm.ValBox13.Value = ""
            frm.KeyLabel13Post.Text = ""
        End If

        ' The three optional labels are shown only when the matching feature is enabled in Config
        ' or DB.
        If Config.GetMailMemberUse = True Then
            frm.KeyLabel15.Visible = True
        Else
            frm.KeyLabel15.Visible = False
        End If

        If DB.ExistsPointChange = True Then
            frm.KeyLabel16.Visible = True
        Else
            frm.KeyLabel16.Visible = False
        End If

        If Config.GetRegisterServiceUse = True Then
            frm.KeyLabel17.Visible = True
        Else
            frm.KeyLabel17.Visible = False
        End If

        frm.TextBox1.Text = Config.GetKeyComment()

        ' Gives ComboBox1 focus so the Enter chain in InputBox_KeyPress starts from the first key.
        frm.ComboBox1.Focus()
        frm.ComboBox1.Select()
        frm.ShowDialog(owner)
        frm = Nothing

        ' ok is set only by OKButton, so a dialog closed any other way returns 1.
        If ok = 1 Then
            ret = 0
        End If

        Return ret
    End Function

    Private Sub SetComboBox()
        ' The list position is the stored type code, so reordering these entries changes how saved
        ' settings are read back; DefaultButton relies on entry i for the i-th combo box.
        Dim menus As Object() = New Object() {"", "リプリント", "レシートなし", "レシート確認印字", "単価確認", "商品検索", "保留", "戻し", "ケース", "両替"}

        SetComboBox(ComboBox1, menus)
        SetComboBox(ComboBox2, menus)
        SetComboBox(ComboBox3, menus)
        SetComboBox(ComboBox4, menus)
        SetComboBox(ComboBox5, menus)
        SetComboBox(ComboBox6, menus)
        SetComboBox(ComboBox7, menus)
        SetComboBox(ComboBox8, menus)
        SetComboBox(ComboBox9, menus)

        ' ComboBox10 is hidden and never filled; the navigation in InputBox_KeyPress checks
        ' Visible and steps over it.
        ComboBox10.Visible = False
        KeyLabel10Post.Visible = True
    End Sub
    Private Sub SetComboBox(ByRef cmb As ComboBox, ByVal items As Object())
        cmb.Items.Clear()
        cmb.Items.AddRange(items)
    End Sub

    Private Sub OKButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButtonLabel.Click
        OKButton()
    End Sub
    Private Sub DefaultButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultButtonLabel.Click
        DefaultButton()
    End Sub
    Private Sub F8ButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8ButtonLabel.Click
        TouchPanelConfigButton()
    End Sub
    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        CloseButton()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox11.SelectedIndexChanged, ComboBox12.SelectedIndexChanged, ComboBox13.SelectedIndexChanged
        ' The digit after "ComboBox1" picks the entry: "ComboBox12".Substring(9) gives "2", so
        ' buttonNo is 1 to 3 for ComboBox11 to ComboBox13.
        Dim buttonNo As Integer = CInt(DirectCast(sender, ComboBox).Name.Substring(9))

        Dim selIdx As Integer = DirectCast(sender, ComboBox).SelectedIndex
        Dim postText As String = ""

        ' Indices 1, 3 and 5 take the first suffix and 2, 4 and 6 the second, so an index of 4 on
        ' ComboBox12 sets the second suffix on KeyLabel12Post. Index 7 and any higher index leave
        ' the suffix empty, and an index of 0 or -1 also clears the value box.
        If selIdx > 0 Then
            Select Case selIdx
                Case 1, 3, 5
                    postText = "円引"
                Case 2, 4, 6
                    postText = "％引"
                Case 7
                    postText = ""
            End Select
        ElseIf buttonNo = 1 Then
            ValBox11.Value = ""
        ElseIf buttonNo = 2 Then
            ValBox12.Value = ""
        ElseIf buttonNo = 3 Then
            ValBox13.Value = ""
        End If
        If buttonNo = 1 Then
            KeyLabel11Post.Text = postText
        ElseIf buttonNo = 2 Then
            KeyLabel12Post.Text = postText
        ElseIf buttonNo = 3 Then
            KeyLabel13Post.Text = postText
        End If

    End Sub

    Private Sub OKButton()

        ' Only a return of 2, the second button, proceeds; any other result leaves the form open
        ' with nothing saved.
        Dim r As Integer = MsgBoxForm.ShowBox(Me, Me.Text, "登録しますか？", "取消", "登録", 0, 0)
        If r <> 2 Then
            Exit Sub
        End If

        Dim n As Integer = ComboBox1.SelectedIndex
        ' Both -1 (nothing selected) and 0 (blank entry) are saved as 0.
        If n <= 0 Then
            n = 0
        End If
        Config.SetKeyQType(n)

        n = ComboBox2.SelectedIndex
        If n <= 0 Then
            n = 0
        End If
        Config.SetKeyEType(n)

        n = ComboBox3.SelectedIndex
        If n <= 0 Then
            n = 0
        End If
        Config.SetKeyTType(n)

        n = ComboBox4.SelectedIndex
        If n <= 0 Then
            n = 0
        End If
        Config.SetKeyUType(n)

        n = ComboBox5.SelectedIndex
        If n <= 0 Then
            n = 0
        End If
        Config.SetKeyIType(n)

        n = ComboBox6.SelectedIndex
        If n <= 0 Then
            n = 0
        End If
        Config.SetKeyPType(n)

        n = ComboBox7.SelectedIndex
        If n <= 0 Then
            n = 0
        End If
        Config.SetKeyZType(n)

        n = ComboBox8.SelectedIndex
        If n <= 0 Then
            n = 0
        End If
        Config.SetKeyCType(n)

        n = ComboBox9.SelectedIndex
        If n <= 0 Then
            n = 0
        End If
        Config.SetKeyBType(n)

        ' The backslash key is always saved as 10, whatever ComboBox10 holds.
        Config.SetKeyBackSlashType(10)

        Dim shiftIdx As Integer = ComboBox11.SelectedIndex
        Dim shiftVal As Integer = 0
        ' For an unused entry the value is saved as 0 even if the value box still has text.
        If shiftIdx <= 0 Then
            shiftIdx = 0
        Else
            If ValBox11.Value.Length > 0 Then
                ' The parse allows surrounding spaces, a sign and current-culture thousands
                ' separators, so " 1,000 " gives 1000; text that fails to parse leaves shiftVal at
                ' 0, which is then saved.
                Integer.TryParse(ValBox11.Value, Globalization.NumberStyles.AllowLeadingWhite Or Globalization.NumberStyles.AllowTrailingWhite Or Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowThousands, System.Globalization.NumberFormatInfo.CurrentInfo, shiftVal)
            End If
        End If
        Config.SetKeySType(shiftIdx)
        Config.SetKeySVal(shiftVal)

        shiftIdx = ComboBox12.SelectedIndex
        shiftVal = 0
        If shiftIdx <= 0 Then
            shiftIdx = 0
        Else
            If ValBox12.Value.Length > 0 Then
                Integer.TryParse(ValBox12.Value, Globalization.NumberStyles.AllowLeadingWhite Or Globalization.NumberStyles.AllowTrailingWhite Or Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowThousands, System.Globalization.NumberFormatInfo.CurrentInfo, shiftVal)
            End If
        End If
        Config.SetKeyFType(shiftIdx)
        Config.SetKeyFVal(shiftVal)

        shiftIdx = ComboBox13.SelectedIndex
        shiftVal = 0
        If shiftIdx <= 0 Then
            shiftIdx = 0
        Else
            If ValBox13.Value.Length > 0 Then
                Integer.TryParse(ValBox13.Value, Globalization.NumberStyles.AllowLeadingWhite Or Globalization.NumberStyles.AllowTrailingWhite Or Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowThousands, System.Globalization.NumberFormatInfo.CurrentInfo, shiftVal)
            End If
        End If
        Config.SetKeyhType(shiftIdx)
        Config.SetKeyHVal(shiftVal)

        ' The comment is stored as the box's line array, one element per displayed line.
        Config.SetKeyComment(Me.TextBox1.Lines)
        ' Set before Close so ShowForm, resuming after ShowDialog, returns 0.
        ok = 1
        Me.Close()
    End Sub

    Private Sub DefaultButton()
        ' This prompt proceeds on 1, the first button, unlike OKButton's 2, because the button
        ' order differs between the two prompts.
        Dim r As Integer = MsgBoxForm.ShowBox(Me, Me.Text, "デフォルトにしますか？", "実行", "取消", 0, 0)
        If r <> 1 Then
            Exit Sub
        End If

        ' Each combo box gets the menu entry at its own position; nothing is written to Config
        ' until OKButton runs.
        Me.ComboBox1.SelectedIndex = 1
        Me.ComboBox2.SelectedIndex = 2
        Me.ComboBox3.SelectedIndex = 3
        Me.ComboBox4.SelectedIndex = 4
        Me.ComboBox5.SelectedIndex = 5
        Me.ComboBox6.SelectedIndex = 6
        Me.ComboBox7.SelectedIndex = 7
        Me.ComboBox8.SelectedIndex = 8
        Me.ComboBox9.SelectedIndex = 9

        ' Clearing the index raises the change handler, which also empties the value boxes and
        ' suffix labels.
        Me.ComboBox11.SelectedIndex = -1
        Me.ComboBox12.SelectedIndex = -1
        Me.ComboBox13.SelectedIndex = -1

        ' The legend includes the optional items only when the same flags that control KeyLabel15
        ' and KeyLabel16 in ShowForm are set.
        Me.TextBox1.Text = "Q:ﾘﾌﾟﾘﾝﾄ, E:ﾚｼｰﾄ無, T:ﾚｼｰﾄﾃｽﾄ, U:単価確認, I:商品検索, P:保留" & _
                           IIf(Config.GetMailMemberUse, ", @:メール会員受付番号登録", "").ToString & _
                           vbCrLf & "A:キー設定, " & IIf(DB.ExistsPointChange, "k:クーポン, ", "").ToString & "Z:戻, C:ｹｰｽ, B:両替, .:PLU, ＼:万券"

    End Sub

    Private Sub TouchPanelConfigButton()
        ' The touch-panel dialog's result is ignored and does not affect this form's ok flag.
        TouchPanelShortcutKeyConfigForm.ShowForm(Me, _touch)
    End Sub

    Private Sub CloseButton()
        Dim r As Integer = MsgBoxForm.ShowBox(Me, Me.Text, "閉じますか？", "閉じる", "取消", 0, 0)
        If r <> 1 Then
            Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Called with 0 on entry and again on exit, so any prompt or dialog opened in between
        ' still leaves the value at 0.
        ScreenControl.SetNonTouchTime(0)

        ' F1, F5, F8 and F12 match the label buttons; Escape goes through the same confirmation as
        ' F12.
        If e.KeyCode = Keys.F1 Then
            OKButton()
        ElseIf e.KeyCode = Keys.F5 Then
            DefaultButton()
        ElseIf e.KeyCode = Keys.F8 Then
            TouchPanelConfigButton()
        ElseIf e.KeyCode = Keys.F12 Then
            CloseButton()
        ElseIf e.KeyCode = Keys.Escape Then
            CloseButton()
        ElseIf e.Shift Then
            shiftFlag = True
        End If

        ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub Form_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ScreenControl.SetNonTouchTime(0)
        ' Cleared only once the released key leaves no Shift modifier, so backward navigation
        ' lasts as long as Shift is held.
        If shiftFlag AndAlso Not e.Shift Then
            shiftFlag = False
        End If
        ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub ComboBoxXX_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress, ComboBox2.KeyPress, ComboBox3.KeyPress, ComboBox4.KeyPress, ComboBox5.KeyPress, ComboBox6.KeyPress, ComboBox7.KeyPress, ComboBox8.KeyPress, ComboBox9.KeyPress, ComboBox10.KeyPress
        ' Backspace, '.' and space clear the selection to -1, which OKButton saves as 0.
        If e.KeyChar = vbBack OrElse e.KeyChar = "."c OrElse e.KeyChar = " "c Then
            DirectCast(sender, ComboBox).SelectedIndex = -1
        Else
            ' The number after "ComboBox" becomes the navigation type, so "ComboBox10" gives 10
            ' and "ComboBox3" gives 3.
            InputBox_KeyPress(CInt(DirectCast(sender, ComboBox).Name.Substring(8)), e)
        End If
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox11.KeyPress
        If e.KeyChar = vbBack OrElse e.KeyChar = "."c OrElse e.KeyChar = " "c Then
            DirectCast(sender, ComboBox).SelectedIndex = -1
        Else
            ' The discount fields take the odd types 11, 13 and 15 for the combo boxes and the
            ' even types 12, 14 and 16 for the value boxes. This interleaves each combo box with
            ' its value box in the focus chain.
            InputBox_KeyPress(11, e)
        End If
    End Sub
    Private Sub ValBox1_PressEnter() Handles ValBox11.PressEnter
        ' PressEnter already means Enter, so the overload without key data is called directly.
        InputBox_KeyPress(12)
    End Sub
    Private Sub ComboBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox12.KeyPress
        If e.KeyChar = vbBack OrElse e.KeyChar = "."c OrElse e.KeyChar = " "c Then
            DirectCast(sender, ComboBox).SelectedIndex = -1
        Else
            InputBox_KeyPress(13, e)
        End If
    End Sub
    Private Sub ValBox2_PressEnter() Handles ValBox12.PressEnter
        InputBox_KeyPress(14)
    End Sub
    Private Sub ComboBox13_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox13.KeyPress
        If e.KeyChar = vbBack OrElse e.KeyChar = "."c OrElse e.KeyChar = " "c Then
            DirectCast(sender, ComboBox).SelectedIndex = -1
        Else
            InputBox_KeyPress(15, e)
        End If
    End Sub
    Private Sub ValBox13_PressEnter() Handles ValBox13.PressEnter
        ' Type 16 is the last field; Enter here runs OKButton unless Shift is held.
        InputBox_KeyPress(16)
    End Sub

    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter and Escape are marked handled so the combo box does not process them itself; only
        ' Enter moves focus.
        If e.KeyChar = ControlChars.Cr OrElse e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Escape) Then
            e.Handled = True
            If e.KeyChar = ControlChars.Cr Then
                InputBox_KeyPress(type)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves focus to the next control, or the previous one while shiftFlag is set. Type 1 with
    ''' Shift does nothing, and type 16 without Shift runs OKButton instead of moving.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)
        If type = 1 Then
            If Not shiftFlag Then
                ComboBox2.Select()
                ComboBox2.Focus()
            End If
        ElseIf type = 2 Then
            If Not shiftFlag Then
                ComboBox3.Select()
                ComboBox3.Focus()
            Else
                ComboBox1.Select()
                ComboBox1.Focus()
            End If
        ElseIf type = 3 Then
            If Not shiftFlag Then
                ComboBox4.Select()
                ComboBox4.Focus()
            Else
                ComboBox2.Select()
                ComboBox2.Focus()
            End If
        ElseIf type = 4 Then
            If Not shiftFlag Then
                ComboBox5.Select()
                ComboBox5.Focus()
            Else
                ComboBox3.Select()
                ComboBox3.Focus()
            End If
        ElseIf type = 5 Then
            If Not shiftFlag Then
                ComboBox6.Select()
                ComboBox6.Focus()
            Else
                ComboBox4.Select()
                ComboBox4.Focus()
            End If
        ElseIf type = 6 Then
            If Not shiftFlag Then
                ComboBox7.Select()
                ComboBox7.Focus()
            Else
                ComboBox5.Select()
                ComboBox5.Focus()
            End If
        ElseIf type = 7 Then
            If Not shiftFlag Then
                ComboBox8.Select()
                ComboBox8.Focus()
            Else
                ComboBox6.Select()
                ComboBox6.Focus()
            End If
        ElseIf type = 8 Then
            If Not shiftFlag Then
                ComboBox9.Select()
                ComboBox9.Focus()
            Else
                ComboBox7.Select()
                ComboBox7.Focus()
            End If
        ElseIf type = 9 Then
            If Not shiftFlag Then
                ' ComboBox10 is hidden by SetComboBox, so forward navigation from ComboBox9 goes
                ' straight to ComboBox11.
                If ComboBox10.Visible Then
                    ComboBox10.Select()
                    ComboBox10.Focus()
                Else
                    ComboBox11.Select()
                    ComboBox11.Focus()
                End If
            Else
                ComboBox8.Select()
                ComboBox8.Focus()
            End If
        ElseIf type = 10 Then
            If Not shiftFlag Then
                ComboBox11.Select()
                ComboBox11.Focus()
            Else
                ComboBox9.Select()
                ComboBox9.Focus()
            End If
        ElseIf type = 11 Then
            If Not shiftFlag Then
                ValBox11.Select()
                ValBox11.Focus()
            Else
                ' The backward step from ComboBox11 also skips the hidden ComboBox10.
                If ComboBox10.Visible Then
                    ComboBox10.Select()
                    ComboBox10.Focus()
                Else
                    ComboBox9.Select()
                    ComboBox9.Focus()
                End If
            End If
        ElseIf type = 12 Then
            If Not shiftFlag Then
                ComboBox12.Select()
                ComboBox12.Focus()
            Else
                ComboBox11.Select()
                ComboBox11.Focus()
            End If
        ElseIf type = 13 Then
            If Not shiftFlag Then
                ValBox12.Select()
                ValBox12.Focus()
            Else
                ValBox11.Select()
                ValBox11.Focus()
            End If
        ElseIf type = 14 Then
            If Not shiftFlag Then
                ComboBox13.Select()
                ComboBox13.Focus()
            Else
                ComboBox12.Select()
                ComboBox12.Focus()
            End If
        ElseIf type = 15 Then
            If Not shiftFlag Then
                ValBox13.Select()
                ValBox13.Focus()
            Else
                ValBox12.Select()
                ValBox12.Focus()
            End If
        ElseIf type = 16 Then
            If Not shiftFlag Then
                Me.OKButton()
            Else
                ComboBox13.Select()
                ComboBox13.Focus()
            End If
        End If
    End Sub
End Class
