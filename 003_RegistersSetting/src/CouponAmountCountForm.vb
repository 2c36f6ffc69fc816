''' <summary>
''' Shows a modal dialog for editing a name, an amount and a count, and passes the results back
''' through ByRef arguments. ShowForm loads the Shared fields into the default form instance, and
''' the instance handlers write the confirmed values back into those fields. Enter moves focus
''' forward from field to field, and Shift+Enter moves it back. F1, Enter in the count box or the OK
''' label confirm the dialog. F12, Escape or the Close label close it without confirming, so
''' ShowForm returns 1 and leaves the caller's values as they were.
''' </summary>
Public Class CouponAmountCountForm


    ''' <summary>
    ''' Set while Shift is down, so the Enter handling can send focus back instead of forward.
    ''' </summary>
    Protected shiftFlag As Boolean = False

    Private Shared memberName As String = ""
    Private Shared amount As Double = 0
    Private Shared count As Double = 0
    Private Shared okFlag As Integer = 0

    Public Shared Function ShowForm(ByRef memberName As String, ByRef amount As Double, ByRef count As Double, Optional touchKey As Boolean = False) As Integer

        ShowForm = 1

        okFlag = 0
        CouponAmountCountForm.memberName = memberName
        CouponAmountCountForm.amount = amount
        CouponAmountCountForm.count = count


        With CouponAmountCountForm
            .TextBox1.Text = memberName
            .DigitTextBox1.Value = amount.ToString()
            .DigitTextBox2.Value = count.ToString()

            .DigitTextBox1.Select()
            If touchKey Then
                .ClientSize = New Size(794, 394)
                .TenKeyButtonLabel1.Visible = True
            Else
                .ClientSize = New Size(498, 148)
                .TenKeyButtonLabel1.Visible = False
            End If

            .ShowDialog()
        End With

        ' okFlag is set only by OKButton, so a cancelled dialog skips the copy-back.
        If okFlag = 1 Then
            memberName = CouponAmountCountForm.memberName
            amount = CouponAmountCountForm.amount
            count = CouponAmountCountForm.count
            ShowForm = 0
        End If

    End Function

    Public Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ScreenControl.SetNonTouchTime(0)

        If e.KeyCode = Windows.Forms.Keys.F1 Then
            Call OKButton()
        ElseIf e.KeyCode = Windows.Forms.Keys.F12 Then
            Close()
        ElseIf e.Shift Then
            shiftFlag = True
        End If

        ScreenControl.SetNonTouchTime(0)

    End Sub

    Private Sub Form_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ScreenControl.SetNonTouchTime(0)

        ' Cleared only once a key-up arrives with Shift no longer held.
        If shiftFlag AndAlso Not e.Shift Then
            shiftFlag = False
        End If

        ScreenControl.SetNonTouchTime(0)

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, _
                                  ByVal e As _
                                  System.Windows.Forms.KeyPressEventArgs) _
                                  Handles TextBox1.KeyPress
        ' Plain TextBox has no PressEnter event, so Enter and Escape are caught from KeyPress and
        ' marked Handled to suppress further default handling.
        Call InputBox_KeyPress(1, e)
    End Sub

    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter
        Call InputBox_KeyPress(2)
    End Sub

    Private Sub DigitTextBox2_PressEnter() Handles DigitTextBox2.PressEnter
        Call OKButton()
    End Sub

    Private Sub DigitTextBox_PressEscape() Handles DigitTextBox2.PressEscape, DigitTextBox1.PressEscape
        Close()
    End Sub


    Private Sub OKButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButtonLabel.Click
        Call OKButton()
    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Call Close()
    End Sub

    ''' <summary>
    ''' Writes into the Shared fields, which is how ShowForm receives the values after ShowDialog
    ''' returns. An empty box gives 0, and Double.TryParse also leaves 0 on unparsable text, using
    ''' current-culture parsing.
    ''' </summary>
    Private Sub OKButton()

        okFlag = 1

        memberName = TextBox1.Text


        If DigitTextBox1.Value = "" Then
            amount = 0
        Else
            Double.TryParse(DigitTextBox1.Value, amount)
        End If

        If DigitTextBox2.Value = "" Then
            count = 0
        Else
            Double.TryParse(DigitTextBox2.Value, count)
        End If

        Call Close()

    End Sub

    ''' <summary>
    ''' Converts Enter into focus navigation for the given field type, and Escape closes the dialog.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Return) OrElse e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            If e.KeyChar = ChrW(Keys.Return) Then
                Call InputBox_KeyPress(type)
            Else
                Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' type identifies the field that received Enter: 1 is the name box, 2 the amount and 3 the
    ''' count. Without Shift, focus moves to the next box, or type 3 confirms. With Shift, type 2
    ''' returns to the name box and type 3 to the amount box, while type 1 does nothing.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)
        If type = 1 Then
            If Not shiftFlag Then
                DigitTextBox1.Focus()
                DigitTextBox1.Select()
            End If
        ElseIf type = 2 Then
            If Not shiftFlag Then
                DigitTextBox2.Focus()
                DigitTextBox2.Select()
            Else
                TextBox1.Select()
                TextBox1.Focus()
            End If
        ElseIf type = 3 Then
            If Not shiftFlag Then
                OKButton()
            Else
                DigitTextBox1.Focus()
                DigitTextBox1.Select()
            End If
        End If
    End Sub

End Class
