''' <summary>
''' Collects report dates in four date pickers, where Return on the first fills the others from it
''' and Return moves focus forward. F4 opens Report5InputForm, and F12 or the close label leaves the
''' screen. ShowForm prepares and shows the form, and LoadInit closes it if SetInitial throws. While
''' Report5InputForm is open, this form stays hidden with F4 disabled, and F4Closed undoes both when
''' that form raises ClosedForm. Each picker's key presses go through the two InputBox_KeyPress
''' overloads, which choose the next focus from a numeric type code and ShiftKey.
''' </summary>
Public Class ReportABC2Form

    '****************************************************
    '   初期画面表示処理
    '****************************************************
    Public Sub ShowForm(ByVal mainForm As Form)

        '親画面の入力を受け付けない
        PutCloseNotify(True)
        ' Overwrites status bar slots 1 and 2 with a blank in black.
        WriteStatusBar(" ", Color.Black, 1)
        WriteStatusBar(" ", Color.Black, 2)

        ' Return on this picker later derives the other three pickers from this value.
        DateTimePicker1.Value = Today
        DateTimePicker1.Select()
        ' Both the selection and ActiveControl are set so focus lands on the first picker once
        ' Show runs.
        Me.ActiveControl = DateTimePicker1

        Me.Show()

    End Sub

    '****************************************************
    '   初期処理
    '****************************************************
    Protected Overrides Sub LoadInit()

        Dim result As Integer = 0

        Try
            SetInitial(False)

        Catch ex As Exception
            ' Any exception from SetInitial is only turned into a nonzero result, so the form
            ' closes below.
            result = 1

        End Try

        If result <> 0 Then
            'システムエラーの場合
            CloseForm()
        End If

    End Sub

    '****************************************************
    '   キー入力による操作処理
    '****************************************************
    Protected Overrides Sub Form_KeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

        ' The F12 key closes directly through Close, without the confirmation that F12Button_Click
        ' asks for.
        If e.KeyCode = Keys.F12 Then
            Me.Close()
        End If

    End Sub

    '****************************************************
    '   閉じるボタンによる操作処理
    '****************************************************
    Private Sub CloseButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        ' The close label reuses the F12 handler, so it asks for confirmation first.
        F12Button_Click()
    End Sub

#Region "Fボタン操作"

    '***************************************************
    '   F1ボタン動作処理
    '***************************************************
    Protected Overrides Sub F1Button_Click()
    End Sub

    '***************************************************
    '   F2ボタン動作処理
    '***************************************************
    Protected Overrides Sub F2Button_Click()
    End Sub

    '***************************************************
    '   F3ボタン動作処理
    '***************************************************
    Protected Overrides Sub F3Button_Click()
    End Sub

    '***************************************************
    '   F4ボタン動作処理
    '***************************************************
    Protected Overrides Sub F4Button_Click()

        Cursor = Cursors.WaitCursor

        ' F4 stays disabled until F4Closed runs, so a second press cannot open the input form
        ' again.
        PutF4Enabled(False)

        ' The handler is attached before ShowForm. F4Closed detaches it, which keeps one
        ' subscription per opening.
        AddHandler My.Forms.Report5InputForm.ClosedForm, AddressOf F4Closed
        My.Forms.Report5InputForm.ShowForm(Me, 1)

        ' The form is hidden rather than closed, so its values remain when F4Closed shows it
        ' again.
        Me.Visible = False

    End Sub

    Private Sub F4Closed(ByVal sender As Object, ByVal e As EventArgs)

        Cursor = Cursors.Hand

        RemoveHandler My.Forms.Report5InputForm.ClosedForm, AddressOf F4Closed
        PutF4Enabled(True)

        Me.Visible = True
        Me.Focus()

    End Sub

    '***************************************************
    '   F5ボタン動作処理
    '***************************************************
    Protected Overrides Sub F5Button_Click()
    End Sub

    '***************************************************
    '   F6ボタン動作処理
    '***************************************************
    Protected Overrides Sub F6Button_Click()
    End Sub

    '***************************************************
    '   F7ボタン動作処理
    '***************************************************
    Protected Overrides Sub F7Button_Click()
    End Sub

    '***************************************************
    '   F8ボタン動作処理
    '***************************************************
    Protected Overrides Sub F8Button_Click()
    End Sub

    '***************************************************
    '   F9ボタン動作処理
    '***************************************************
    Protected Overrides Sub F9Button_Click()
    End Sub

    '***************************************************
    '   F10ボタン動作処理
    '***************************************************
    Protected Overrides Sub F10Button_Click()
    End Sub

    '***************************************************
    '   F11ボタン動作処理
    '***************************************************
    Protected Overrides Sub F11Button_Click()
    End Sub

    '***************************************************
    '   F12ボタン動作処理
    '***************************************************
    Protected Overrides Sub F12Button_Click()

        ' Only a result of 1 closes the form. Any other result leaves it open.
        If MsgBoxForm.ShowBox(Me, "確認", "閉じますか？", "はい", "いいえ", 0, 0) = 1 Then
            CloseForm()

        End If

    End Sub

    Private Sub ReportInputForm_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

#End Region

    Protected Overrides Sub SetSizeWith(ByVal form As Control)

        With form.ClientSize
            ' Keeps the close label 12 pixels in from the right edge. For example, a client width
            ' of 800 and a label width of 60 give a left of 728.
            Me.CloseButtonLabel.Left = .Width - Me.CloseButtonLabel.Width - 12
            ' DirectCast throws InvalidCastException unless form is a BaseFButtonForm1. The date
            ' label is aligned with the close label.
            DirectCast(form, BaseFButtonForm1).DateLabelLeft = Me.CloseButtonLabel.Left
        End With

    End Sub

    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Both Return and Escape are marked handled so the picker ignores them, but only Return
        ' moves focus.
        If e.KeyChar = ChrW(Keys.Return) OrElse e.KeyChar = ChrW(Keys.Escape) Then

            e.Handled = True

            If e.KeyChar = ChrW(Keys.Return) Then
                '2015/04/23 Escキーに反応しないように変更
                InputBox_KeyPress(type)
            End If

        End If

    End Sub

    Private Sub InputBox_KeyPress(ByVal type As Integer)

        ' Without Shift, focus moves forward from the control named by type. With Shift, it moves
        ' back.
        If type = 1 Then
            If ShiftKey = False Then
                ' For example, 2024-03-15 puts 2024-03-15 in the second picker and 2023-03-15 in
                ' the third and fourth. AddYears turns 29 February into 28 February.
                DateTimePicker2.Value = DateTimePicker1.Value
                DateTimePicker3.Value = DateTimePicker1.Value.AddYears(-1)
                DateTimePicker4.Value = DateTimePicker1.Value.AddYears(-1)
                DateTimePicker2.Select()
                DateTimePicker2.Focus()
            End If
        ElseIf type = 2 Then
            If ShiftKey = False Then
                ' Only the fourth picker is recomputed, one year before the second, so the third
                ' keeps its value.
                DateTimePicker4.Value = DateTimePicker2.Value.AddYears(-1)
                DateTimePicker3.Select()
                DateTimePicker3.Focus()
            Else
                DateTimePicker1.Select()
                DateTimePicker1.Focus()
            End If
        ElseIf type = 3 Then
            If ShiftKey = False Then
                DateTimePicker4.Select()
                DateTimePicker4.Focus()
            Else
                DateTimePicker2.Select()
                DateTimePicker2.Focus()
            End If
        ElseIf type = 4 Then
            ' Return on the last picker goes nowhere. Shift+Return goes back to the third picker.
            If ShiftKey = False Then
            Else
                DateTimePicker3.Select()
                DateTimePicker3.Focus()
            End If
        ElseIf type = 5 Then
            ' Types 5 to 7 step between DigitTextBox1 and DigitTextBox2 in the same way.
            If ShiftKey = False Then
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
            End If
        ElseIf type = 6 Then
            If ShiftKey = False Then
                DigitTextBox2.Select()
                DigitTextBox2.Focus()
            End If
        ElseIf type = 7 Then
            If ShiftKey = False Then
            Else
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
            End If
        End If

    End Sub

    Private Sub DateTimePicker1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        ' Each picker passes its position, 1 to 4, which chooses its branch in InputBox_KeyPress.
        InputBox_KeyPress(1, e)
    End Sub

    Private Sub DateTimePicker2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker2.KeyPress
        InputBox_KeyPress(2, e)
    End Sub

    Private Sub DateTimePicker3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker3.KeyPress
        InputBox_KeyPress(3, e)
    End Sub

    Private Sub DateTimePicker4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker4.KeyPress
        InputBox_KeyPress(4, e)
    End Sub
End Class
