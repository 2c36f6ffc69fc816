''' <summary>
''' Runs one shared modal dialog and reports its result to the caller as 0 or 1 through the shared
''' okFlag. ShowForm clears okFlag, shows the dialog modally, and reads the flag after the dialog
''' closes. Only OKButton sets the flag to 1, and each way out ends in CloseForm. F1, the OK label,
''' or Enter in the sixth digit box confirm; F12, the close label and Escape in a digit box close
''' without confirming. Enter moves focus forward through digit boxes 1 to 6, or back when shiftFlag
''' is set.
''' </summary>
Public NotInheritable Class Config2Form

    ''' <summary>
    ''' Created once and reused. Closing a form shown with ShowDialog hides it without disposing it,
    ''' so later ShowForm calls can show it again.
    ''' </summary>
    Private Shared _instance As New Config2Form
    ''' <summary>
    ''' 1 means OK was pressed during the current showing.
    ''' </summary>
    Private Shared okFlag As Integer = 0

    ''' <summary>
    ''' 画面を表示します
    ''' </summary>
    ''' <param name="parent">親フォーム</param>
    ''' <returns>0:成功 1:失敗</returns>
    Public Shared Function ShowForm(ByVal parent As Form) As Integer
        ' Starts as failure, so closing by F12, Escape or the close label returns 1.
        Dim rtn As Integer = 1
        ' Must be cleared before showing, because the flag is shared and could still hold 1 from
        ' an earlier showing.
        okFlag = 0
        With _instance
            .ShowDialog(parent)
        End With
        If okFlag = 1 Then
            ' OKが押された
            rtn = 0 ' 成功
        End If
        Return rtn
    End Function

    Protected Overrides Sub F1Button_Click()
        OKButton()
    End Sub

    Protected Overrides Sub F12Button_Click()
        CloseForm()
    End Sub

    Private Sub OKButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButtonLabel.Click
        OKButton()
    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        CloseForm()
    End Sub

    Private Sub OKButton()
        ' Set before closing, so ShowForm sees it once ShowDialog returns.
        okFlag = 1
        CloseForm()
    End Sub

    Public Shared Sub CloseForm()
        _instance.Close()
    End Sub

    Private Sub InputBox_KeyPress(ByVal type As Integer, _
                                  ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter and Tab both move on, and Escape (character 27) closes the dialog. Other keys are
        ' left unhandled.
        If (e.KeyChar = ControlChars.Cr Or e.KeyChar = ChrW(27) Or e.KeyChar = ControlChars.Tab) Then
            e.Handled = True
            If (e.KeyChar = ControlChars.Cr Or e.KeyChar = ControlChars.Tab) Then
                InputBox_KeyPress(type)
            Else
                CloseForm()
            End If
        End If
    End Sub

    ''' <summary>
    ''' type is the number of the box the key came from. For example, Enter in box 3 focuses box 4,
    ''' or box 2 when shiftFlag is true. Box 1 with shiftFlag does nothing, and box 6 without it
    ''' confirms as OK.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)

        If (type = 1) Then
            If (Not shiftFlag) Then
                DigitTextBox2.Select()
                DigitTextBox2.Focus()
            End If
        ElseIf (type = 2) Then
            If (Not shiftFlag) Then
                DigitTextBox3.Select()
                DigitTextBox3.Focus()
            Else
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
            End If
        ElseIf (type = 3) Then
            If (Not shiftFlag) Then
                DigitTextBox4.Select()
                DigitTextBox4.Focus()
            Else
                DigitTextBox2.Select()
                DigitTextBox2.Focus()
            End If
        ElseIf (type = 4) Then
            If (Not shiftFlag) Then
                DigitTextBox5.Select()
                DigitTextBox5.Focus()
            Else
                DigitTextBox3.Select()
                DigitTextBox3.Focus()
            End If
        ElseIf (type = 5) Then
            If (Not shiftFlag) Then
                DigitTextBox6.Select()
                DigitTextBox6.Focus()
            Else
                DigitTextBox4.Select()
                DigitTextBox4.Focus()
            End If
        ElseIf (type = 6) Then
            If (Not shiftFlag) Then
                OKButton()
            Else
                DigitTextBox5.Select()
                DigitTextBox5.Focus()
            End If
        End If
    End Sub


    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter
        InputBox_KeyPress(1)
    End Sub


    Private Sub DigitTextBox2_PressEnter() Handles DigitTextBox2.PressEnter
        InputBox_KeyPress(2)
    End Sub

    Private Sub DigitTextBox3_PressEnter() Handles DigitTextBox3.PressEnter
        InputBox_KeyPress(3)
    End Sub


    Private Sub DigitTextBox4_PressEnter() Handles DigitTextBox4.PressEnter
        InputBox_KeyPress(4)
    End Sub


    Private Sub DigitTextBox5_PressEnter() Handles DigitTextBox5.PressEnter
        InputBox_KeyPress(5)
    End Sub


    Private Sub DigitTextBox6_PressEnter() Handles DigitTextBox6.PressEnter
        InputBox_KeyPress(6)
    End Sub

    Private Sub DigitTextBox_PressEscape() Handles DigitTextBox1.PressEscape, _
                                                   DigitTextBox2.PressEscape, _
                                                   DigitTextBox3.PressEscape, _
                                                   DigitTextBox4.PressEscape, _
                                                   DigitTextBox5.PressEscape, _
                                                   DigitTextBox6.PressEscape
        ' Closes without setting okFlag, so ShowForm returns 1.
        CloseForm()
    End Sub
End Class
