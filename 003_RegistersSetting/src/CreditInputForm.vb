''' <summary>
''' Collects a payment amount, an optional count and a payment type from a modal dialog, with types
''' 0 to 4 matching RadioButton1 to RadioButton5. ShowForm copies the caller's values into shared
''' fields, loads them into the default form instance and blocks in ShowDialog. The Enter handlers
''' parse the boxes back into those shared fields, set ok to 1 and close the form. ShowForm copies
''' the shared fields into its ByRef arguments only when ok is 1, so Escape leaves the caller's
''' values untouched. F7 cycles the type while the group box is enabled, and a held Shift key
''' changes what Enter does.
''' </summary>
Public Class CreditInputForm
    ' シフトキー状態フラグ
    Protected shiftFlag As Boolean = False

    ''' <summary>
    ''' Shared so that the Shared ShowForm and the handlers running on the default form instance see
    ''' the same values between the start and end of the dialog.
    ''' </summary>
    Private Shared amount As Long = 0
    Private Shared count As Integer = 0
    Private Shared type As Integer = 0
    Private Shared typeChange As Boolean = True
    ''' <summary>
    ''' Reset to 0 by each ShowForm call and set to 1 only by an Enter handler that accepts the
    ''' input, so it alone decides whether the results are written back.
    ''' </summary>
    Private Shared ok As Integer = 0

    ''' <summary>
    ''' Returns 0 when the input was accepted and 1 otherwise. When touchKey is true the client area
    ''' grows from 308x249 to 605x394 and TenKeyButtonLabel1 is shown.
    ''' </summary>
    Public Shared Function ShowForm(ByRef amount As Long, ByRef count As Integer, ByRef type As Integer, ByVal typeChange As Boolean, Optional ByVal touchKey As Boolean = False) As Integer
        ShowForm = 1
        ok = 0
        CreditInputForm.amount = amount
        CreditInputForm.count = count
        CreditInputForm.type = type
        CreditInputForm.typeChange = typeChange
        With My.Forms.CreditInputForm
            .DigitTextBox1.Value = amount.ToString
            ' A count is loaded only for types 2 and 3, the only types whose count box the
            ' CheckedChanged handler enables.
            If type = 2 OrElse type = 3 Then
                .DigitTextBox2.Value = count.ToString
            Else
                .DigitTextBox2.Value = Nothing
            End If
            ' Any type outside 0 to 3, such as 7, selects RadioButton5, so an accepted dialog
            ' hands it back as 4.
            If CreditInputForm.type = 0 Then
                .RadioButton1.Checked = True
            ElseIf CreditInputForm.type = 1 Then
                .RadioButton2.Checked = True
            ElseIf CreditInputForm.type = 2 Then
                .RadioButton3.Checked = True
            ElseIf CreditInputForm.type = 3 Then
                .RadioButton4.Checked = True
            Else
                .RadioButton5.Checked = True
            End If
            .GroupBox1.Select()
            .DigitTextBox1.Select()
            ' Disabling the group blocks both clicks on the types and F7 cycling, because
            ' Form_KeyDown checks GroupBox1.Enabled.
            .GroupBox1.Enabled = typeChange
            If touchKey Then
                .ClientSize = New System.Drawing.Size(605, 394)
                .TenKeyButtonLabel1.Visible = True
            Else
                .ClientSize = New System.Drawing.Size(308, 249)
                .TenKeyButtonLabel1.Visible = False
            End If
            .ShowDialog()
        End With

        If ok = 1 Then
            ShowForm = 0
            amount = CreditInputForm.amount
            count = CreditInputForm.count
            type = CreditInputForm.type
        End If
    End Function

    ''' <summary>
    ''' Does nothing while Shift is held. Otherwise it reads all three values, then either closes or
    ''' asks for a count.
    ''' </summary>
    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter
        If Not shiftFlag Then
            If DigitTextBox1.Value = "" Then
                amount = 0
            Else
                ' Accepts current-culture thousands separators, so "1,200" gives 1200. Text that
                ' fails to parse leaves amount at 0.
                Long.TryParse(DigitTextBox1.Value, Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, amount)
            End If
            ' An empty count becomes 1 when RadioButton5 is checked and 0 for the other types.
            If DigitTextBox2.Value = "" Then
                If RadioButton5.Checked Then
                    count = 1
                Else
                    count = 0
                End If
            Else
                Integer.TryParse(DigitTextBox2.Value, Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, count)
            End If
            If RadioButton1.Checked Then
                type = 0
            ElseIf RadioButton2.Checked Then
                type = 1
            ElseIf RadioButton3.Checked Then
                type = 2
            ElseIf RadioButton4.Checked Then
                type = 3
            Else
                type = 4
            End If

            ' Types 2 and 3 need a count, so focus moves to the second box without closing. That
            ' box's Enter handler re-parses everything, replacing the values read here.
            If type = 2 OrElse type = 3 Then
                DigitTextBox2.Focus()
                DigitTextBox2.Select()
            Else
                ok = 1
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-reads the amount box as well, so an amount edited after moving here is still taken.
    ''' Unlike the first box, an empty count always gives 0 here. With Shift held, focus goes back
    ''' to the amount box instead of closing.
    ''' </summary>
    Private Sub DigitTextBox2_PressEnter() Handles DigitTextBox2.PressEnter
        If Not shiftFlag Then
            If DigitTextBox1.Value = "" Then
                amount = 0
            Else
                Long.TryParse(DigitTextBox1.Value, Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, amount)
            End If
            If DigitTextBox2.Value = "" Then
                count = 0
            Else
                Integer.TryParse(DigitTextBox2.Value, Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, count)
            End If
            If RadioButton1.Checked Then
                type = 0
            ElseIf RadioButton2.Checked Then
                type = 1
            ElseIf RadioButton3.Checked Then
                type = 2
            ElseIf RadioButton4.Checked Then
                type = 3
            Else
                type = 4
            End If
            ok = 1
            Me.Close()
        Else
            DigitTextBox1.Select()
            DigitTextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Closes without setting ok, so ShowForm returns 1 and leaves its arguments as they were.
    ''' </summary>
    Private Sub DigitTextBox_PressEscape() Handles DigitTextBox1.PressEscape, DigitTextBox2.PressEscape
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps typing in the amount box after a type is picked with the mouse.
    ''' </summary>
    Private Sub RadioButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton1.Click, RadioButton2.Click, RadioButton3.Click, RadioButton4.Click, RadioButton5.Click
        DigitTextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Shows the checked type in bold without the "(F7)" hint, and all the others in regular style
    ''' with the hint.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, _
        RadioButton3.CheckedChanged, RadioButton4.CheckedChanged, RadioButton5.CheckedChanged
        If RadioButton1.Checked Then
            RadioButton1.Text = "クレジットカード"
            RadioButton1.Font = New System.Drawing.Font(RadioButton1.Font, FontStyle.Bold)
            RadioButton2.Text = "売掛 (F7)"
            RadioButton2.Font = New System.Drawing.Font(RadioButton2.Font, FontStyle.Regular)
            RadioButton3.Text = "ギフト券 (F7)"
            RadioButton3.Font = New System.Drawing.Font(RadioButton3.Font, FontStyle.Regular)
            RadioButton4.Text = "金券 (F7)"
            RadioButton4.Font = New System.Drawing.Font(RadioButton4.Font, FontStyle.Regular)
            RadioButton5.Text = "ポイント値引 (F7)"
            RadioButton5.Font = New System.Drawing.Font(RadioButton5.Font, FontStyle.Regular)

            ' Types 0, 1 and 4 take no count, so the box is cleared and disabled.
            DigitTextBox2.Value = Nothing
            DigitTextBox2.Enabled = False
            Label2.Enabled = False
        ElseIf RadioButton2.Checked Then
            RadioButton1.Text = "クレジットカード (F7)"
            RadioButton1.Font = New System.Drawing.Font(RadioButton1.Font, FontStyle.Regular)
            RadioButton2.Text = "売掛"
            RadioButton2.Font = New System.Drawing.Font(RadioButton2.Font, FontStyle.Bold)
            RadioButton3.Text = "ギフト券 (F7)"
            RadioButton3.Font = New System.Drawing.Font(RadioButton3.Font, FontStyle.Regular)
            RadioButton4.Text = "金券 (F7)"
            RadioButton4.Font = New System.Drawing.Font(RadioButton4.Font, FontStyle.Regular)
            RadioButton5.Text = "ポイント値引 (F7)"
            RadioButton5.Font = New System.Drawing.Font(RadioButton5.Font, FontStyle.Regular)

            DigitTextBox2.Value = Nothing
            DigitTextBox2.Enabled = False
            Label2.Enabled = False
        ElseIf RadioButton3.Checked Then
            RadioButton1.Text = "クレジットカード (F7)"
            RadioButton1.Font = New System.Drawing.Font(RadioButton1.Font, FontStyle.Regular)
            RadioButton2.Text = "売掛 (F7)"
            RadioButton2.Font = New System.Drawing.Font(RadioButton2.Font, FontStyle.Regular)
            RadioButton3.Text = "ギフト券"
            RadioButton3.Font = New System.Drawing.Font(RadioButton3.Font, FontStyle.Bold)
            RadioButton4.Text = "金券 (F7)"
            RadioButton4.Font = New System.Drawing.Font(RadioButton4.Font, FontStyle.Regular)
            RadioButton5.Text = "ポイント値引 (F7)"
            RadioButton5.Font = New System.Drawing.Font(RadioButton5.Font, FontStyle.Regular)

            ' Types 2 and 3 enable the count box but keep whatever it already holds.
            DigitTextBox2.Enabled = True
            Label2.Enabled = True
        ElseIf RadioButton4.Checked Then
            RadioButton1.Text = "クレジットカード (F7)"
            RadioButton1.Font = New System.Drawing.Font(RadioButton1.Font, FontStyle.Regular)
            RadioButton2.Text = "売掛 (F7)"
            RadioButton2.Font = New System.Drawing.Font(RadioButton2.Font, FontStyle.Regular)
            RadioButton3.Text = "ギフト券 (F7)"
            RadioButton3.Font = New System.Drawing.Font(RadioButton3.Font, FontStyle.Regular)
            RadioButton4.Text = "金券"
            RadioButton4.Font = New System.Drawing.Font(RadioButton4.Font, FontStyle.Bold)
            RadioButton5.Text = "ポイント値引 (F7)"
            RadioButton5.Font = New System.Drawing.Font(RadioButton5.Font, FontStyle.Regular)

            DigitTextBox2.Enabled = True
            Label2.Enabled = True
        ElseIf RadioButton5.Checked Then
            RadioButton1.Text = "クレジットカード (F7)"
            RadioButton1.Font = New System.Drawing.Font(RadioButton1.Font, FontStyle.Regular)
            RadioButton2.Text = "売掛 (F7)"
            RadioButton2.Font = New System.Drawing.Font(RadioButton2.Font, FontStyle.Regular)
            RadioButton3.Text = "ギフト券 (F7)"
            RadioButton3.Font = New System.Drawing.Font(RadioButton3.Font, FontStyle.Regular)
            RadioButton4.Text = "金券 (F7)"
            RadioButton4.Font = New System.Drawing.Font(RadioButton4.Font, FontStyle.Regular)
            RadioButton5.Text = "ポイント値引"
            RadioButton5.Font = New System.Drawing.Font(RadioButton5.Font, FontStyle.Bold)

            DigitTextBox2.Value = Nothing
            DigitTextBox2.Enabled = False
            Label2.Enabled = False
        End If
        ' Focus returns to the amount box after every type change, including changes made with F7.
        DigitTextBox1.Focus()
        DigitTextBox1.Select()
    End Sub

    ''' <summary>
    ''' ScreenControl.SetNonTouchTime(0) is called before and after handling on every key down, and
    ''' also on every key up.
    ''' </summary>
    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ScreenControl.SetNonTouchTime(0)
        ' F7 steps 1→2→3→4→5→1. For example, from type 1 it checks RadioButton3, whose
        ' CheckedChanged handler then enables the count box.
        If e.KeyCode = Keys.F7 AndAlso GroupBox1.Enabled Then
            If RadioButton1.Checked Then
                RadioButton2.Checked = True
            ElseIf RadioButton2.Checked Then
                RadioButton3.Checked = True
            ElseIf RadioButton3.Checked Then
                RadioButton4.Checked = True
            ElseIf RadioButton4.Checked Then
                RadioButton5.Checked = True
            Else
                RadioButton1.Checked = True
            End If

        ElseIf e.Shift Then
            shiftFlag = True
        End If
        ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub Form_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ScreenControl.SetNonTouchTime(0)
        ' The flag stays set until a key-up arrives with Shift no longer held, and releasing Shift
        ' itself reports that.
        If shiftFlag AndAlso Not e.Shift Then
            shiftFlag = False
        End If
        ScreenControl.SetNonTouchTime(0)
    End Sub
End Class
