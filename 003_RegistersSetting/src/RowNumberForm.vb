''' <summary>
''' A modal dialog that asks for a row number plus a check-box option, driven entirely through the
''' shared ShowForm method. ShowForm fills the input box from the caller's value, clears the check
''' box and blocks in ShowDialog. Enter in the box, or a key press on the check box, parses the text
''' into shared state, sets the accepted flag and closes the form; Escape closes it without
''' accepting. Afterwards ShowForm writes the number and check-box state back through its ByRef
''' arguments and returns 0 only for an accepted nonzero number, otherwise 1.
''' </summary>
Public Class RowNumberForm
    Private Shared inputRowNumber As Integer = 0
    Private Shared deleteFlag As Boolean = False
    Private Shared ok As Integer = 0
    Public Shared Function ShowForm(ByRef rownumber As Integer, ByRef deleteFlag As Boolean) As Integer
        ShowForm = 1
        ' The flag is reset on every call so that an earlier acceptance does not carry over.
        ' Escape leaves it at 0, so the arguments stay unchanged and the result is 1.
        ok = 0
        inputRowNumber = rownumber
        RowNumberForm.deleteFlag = deleteFlag
        With RowNumberForm
            .InputTextBox.Value = rownumber.ToString()
            .CheckBox1.Checked = False

            .InputTextBox.Focus()
            .InputTextBox.Select()
            .StartPosition = FormStartPosition.CenterScreen
            .ShowDialog()
        End With

        If ok = 1 Then
            rownumber = inputRowNumber
            If RowNumberForm.CheckBox1.Checked Then
                deleteFlag = True
            Else
                deleteFlag = False
            End If
            ' For example, text "abc" fails TryParse and becomes 0, so rownumber is overwritten
            ' with 0 and the result stays 1.
            If rownumber <> 0 Then
                ShowForm = 0
            End If
        End If
    End Function
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = 0
    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        If Integer.TryParse(InputTextBox.Value, inputRowNumber) = False Then
            inputRowNumber = 0
        End If
        ok = 1
        Me.Close()
    End Sub

    Private Sub InputTextBox_PressEnter() Handles InputTextBox.PressEnter
        If Integer.TryParse(InputTextBox.Value, inputRowNumber) = False Then
            inputRowNumber = 0
        End If
        ok = 1
        Me.Close()
    End Sub
    Private Sub InputTextBox_PressTab() Handles InputTextBox.PressPeriod, InputTextBox.PressTab
    End Sub

    Private Sub InputTextBox_PressEscape() Handles InputTextBox.PressEscape
        Me.Close()
    End Sub
    Private Sub ButtonLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel1.Click
        IncReceiptSlipCode()
    End Sub
    Private Sub ButtonLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel2.Click
        DecReceiptSlipCode()
    End Sub
    Private Sub IncReceiptSlipCode()
        Dim rowNumber As Integer = 0
        ' The TryParse result is ignored, so non-numeric text counts as 0, and Up turns "abc" into
        ' "1".
        Integer.TryParse(InputTextBox.Value, rowNumber)
        rowNumber = rowNumber + 1
        InputTextBox.Value = rowNumber.ToString()
    End Sub
    Private Sub DecReceiptSlipCode()
        Dim rowNumber As Integer = 0
        Integer.TryParse(InputTextBox.Value, rowNumber)
        rowNumber = rowNumber - 1
        InputTextBox.Value = rowNumber.ToString()
    End Sub
    Private Sub Form_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ScreenControl.SetNonTouchTime(0)

        If e.KeyCode = Keys.Up Then
            IncReceiptSlipCode()
        ElseIf e.KeyCode = Keys.Down Then
            DecReceiptSlipCode()
        ElseIf e.KeyCode = Keys.C OrElse e.KeyCode = Keys.D OrElse e.KeyCode = Keys.S Then
            CheckBox1.Checked = Not CheckBox1.Checked
        ElseIf e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
        ScreenControl.SetNonTouchTime(0)
    End Sub

End Class
