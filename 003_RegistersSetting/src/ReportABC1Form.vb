' A report screen: ComboBox2 and two digit boxes take input, F4 opens Report5InputForm, and F12 or
' the close button closes the form after a yes/no prompt. While Report5InputForm is open, this
' form stays hidden with F4 disabled. The ClosedForm handler restores both and then detaches
' itself. Enter keys from the inputs pass a control code to InputBox_KeyPress, and the Shift state
' picks the next control to focus. SetSizeWith pins the close button and date label to the right
' edge of the form it is given.
Partial Public Class ReportABC1Form
    Inherits BaseFButtonForm1

    Private WithEvents ButtonLabel16 As ButtonLabel
    Private WithEvents ButtonLabel17 As ButtonLabel
    Private WithEvents ButtonLabel18 As ButtonLabel
    Private WithEvents ButtonLabel19 As ButtonLabel
    Private WithEvents ButtonLabel20 As ButtonLabel
    Private WithEvents ButtonLabel26 As ButtonLabel
    Private WithEvents ButtonLabel27 As ButtonLabel
    Private WithEvents ButtonLabel28 As ButtonLabel
    Private WithEvents ButtonLabel23 As ButtonLabel
    Private WithEvents ButtonLabel24 As ButtonLabel
    Private WithEvents ButtonLabel25 As ButtonLabel
    Private WithEvents ButtonLabel22 As ButtonLabel
    Private WithEvents ButtonLabel21 As ButtonLabel
    Private WithEvents ButtonLabel29 As ButtonLabel

#Region " 定型文 "

    ''' <summary>
    ''' Shows the close button and blanks status bar field 1. Focus goes to ComboBox2 before Show,
    ''' so the combo box is focused when the form appears.
    ''' </summary>
    Public Sub ShowForm(ByVal mainForm As System.Windows.Forms.Form)

        '閉じるボタンを表示
        PutCloseNotify(True)

        WriteStatusBar(" ", Color.Black, 1)

        ComboBox2.Select()
        Me.ActiveControl = ComboBox2

        Me.Show()

    End Sub

    ''' <summary>
    ''' Any exception from SetInitial(False) closes the form. The Catch only records it, and
    ''' CloseForm runs after the Try block ends.
    ''' </summary>
    Protected Overrides Sub LoadInit()

        Dim errFlag As Integer = 0
        Try
            SetInitial(False)
        Catch ex As Exception
            errFlag = 1
        End Try

        If errFlag <> 0 Then
            CloseForm()
        End If

    End Sub

    Protected Overrides Sub Form_KeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode
            ' The F12 key closes through F12Button_Click, the same path the close button takes,
            ' so it shows the confirmation prompt.
            Case Keys.F12
                F12Button_Click()
        End Select

    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        F12Button_Click()
    End Sub

    Protected Overrides Sub F1Button_Click()
    End Sub

    Protected Overrides Sub F2Button_Click()
    End Sub

    Protected Overrides Sub F3Button_Click()
    End Sub

    ''' <summary>
    ''' The order matters here. F4 is disabled so it can't be pressed again while the child form is
    ''' open. The handler is attached before ShowForm, so the child's ClosedForm event is not
    ''' missed.
    ''' </summary>
    Protected Overrides Sub F4Button_Click()

        Me.Cursor = Cursors.WaitCursor

        PutF4Enabled(False)

        AddHandler Report5InputForm.ClosedForm, AddressOf F4Closed

        Report5InputForm.ShowForm(Me, 1)
        Me.Visible = False

    End Sub

    ''' <summary>
    ''' Runs once Report5InputForm closes. The handler is removed because F4 adds it again on every
    ''' press. If it stayed attached, later closes would run F4Closed once for each earlier press.
    ''' </summary>
    Private Sub F4Closed(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.Cursor = Cursors.Default
        RemoveHandler Report5InputForm.ClosedForm, AddressOf F4Closed

        PutF4Enabled(True)

        Me.Visible = True
        Me.Focus()

    End Sub

    Protected Overrides Sub F5Button_Click()

    End Sub

    Protected Overrides Sub F6Button_Click()

    End Sub

    Protected Overrides Sub F7Button_Click()

    End Sub

    Protected Overrides Sub F8Button_Click()

    End Sub

    Protected Overrides Sub F9Button_Click()

    End Sub

    Protected Overrides Sub F10Button_Click()

    End Sub

    Protected Overrides Sub F11Button_Click()

    End Sub

    Protected Overrides Sub F12Button_Click()

        ' The form closes only when ShowBox returns 1. Any other result leaves it open.
        If MsgBoxForm.ShowBox(Me, "確認", "閉じますか？", "はい", "いいえ", 0, 0) = 1 Then
            CloseForm()
        End If

    End Sub

    ''' <summary>
    ''' Both Enter and Escape are marked handled, so the control does no default processing for
    ''' them. Only Enter goes on to move focus.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Enter) OrElse e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            If e.KeyChar = ChrW(Keys.Enter) Then
                InputBox_KeyPress(type)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The type tells which control sent the Enter, and ShiftKey chooses the direction. For
    ''' example, Enter on DigitTextBox1 gives type 6 and, without Shift, moves to DigitTextBox2.
    ''' Shift+Enter on DigitTextBox2 gives type 7 and moves back to DigitTextBox1. Types 1 and 3
    ''' move focus in neither case.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)

        If type = 1 Then
            'SHIFTキー押下確認
            If ShiftKey Then
                '何もしない
            Else
                Exit Sub
            End If
        ElseIf type = 2 Then
            'SHIFTキー押下確認
            If ShiftKey Then
                ComboBox2.Select()
                ComboBox2.Focus()
            Else
                Exit Sub
            End If
        ElseIf type = 3 Then
            'SHIFTキー押下確認
            If ShiftKey Then
            Else
                Exit Sub
            End If
        ElseIf type = 4 Then
            'SHIFTキー押下確認
            If ShiftKey Then
            Else
                ' For types 4 and 5, an Enter without Shift moves focus to DigitTextBox1.
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
            End If
        ElseIf type = 5 Then
            'SHIFTキー押下確認
            If ShiftKey Then
            Else
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
            End If
            'DigitTextBox2へフォーカス
        ElseIf type = 6 Then
            If ShiftKey Then
            Else
                DigitTextBox2.Select()
                DigitTextBox2.Focus()
            End If

        ElseIf type = 7 Then
            If ShiftKey Then
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
            Else
                Exit Sub
            End If
        End If


    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        ' ComboBox2 sends type 1, so an Enter there is swallowed without moving focus.
        InputBox_KeyPress(1, e)
    End Sub

    Private Sub RadioButton_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        InputBox_KeyPress(2, e)
    End Sub

    Private Sub DigitTextBox11_PressEnter()
        InputBox_KeyPress(3)
    End Sub

    Private Sub DateTimePicker1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        InputBox_KeyPress(4, e)
    End Sub

    Private Sub DateTimePickerC4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        InputBox_KeyPress(5, e)
    End Sub

    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter
        ' PressEnter carries no key arguments, so this calls the one-argument overload directly.
        InputBox_KeyPress(6)
    End Sub

    Private Sub DigitTextBox2_PressEnter()
        InputBox_KeyPress(7)
    End Sub

#End Region

    Private Sub ReportInputForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    ''' <summary>
    ''' Places the close button 12 pixels in from the right of the client area. For example, a
    ''' client width of 800 and a button width of 80 give Left = 708. The cast requires the form to
    ''' be a BaseFButtonForm1, because the date label is lined up with that same Left value.
    ''' </summary>
    Protected Overrides Sub SetSizeWith(ByVal form As System.Windows.Forms.Control)
        Dim tmpSize As System.Drawing.Size = form.ClientSize
        CloseButtonLabel.Left = tmpSize.Width - CloseButtonLabel.Width - 12

        '日付を閉じるボタンに合わせる
        CType(form, BaseFButtonForm1).DateLabelLeft = CloseButtonLabel.Left

    End Sub

    Private Sub ButtonLabel17_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel17.Load

    End Sub

    Private Sub ButtonLabel25_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel25.Load

    End Sub
End Class
