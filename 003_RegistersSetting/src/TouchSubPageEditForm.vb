''' <summary>
''' Modal dialog that asks which edit to make to a touch-panel page: clear, delete or insert.
''' ShowForm resets the shared okFlag and the three radio buttons, then shows the single shared
''' instance over parent with the page number in its title. Afterwards it maps the checked button to
''' 1, 2 or 3 in the ByRef buttonType. It returns 0 after OK, F1, or Enter on a radio button while
''' shiftFlag is off; F12, the close button and ESC make it return 1. If OK is pressed with nothing
''' checked, it still returns 0 and buttonType keeps the value passed in.
''' </summary>
Public Class TouchSubPageEditForm
    Inherits BaseSmallForm2

    Private Shared _instance As New TouchSubPageEditForm()
    Private Shared buttonType As Integer = 0
    Private Shared okFlag As Integer = 0

    Public Shared Function ShowForm(ByVal parent As Form, ByVal page As Integer, ByRef buttonType As Integer) As Integer
        Dim returnval As Integer = 1   ' return value
        okFlag = 0

        TouchSubPageEditForm.buttonType = buttonType

        With _instance
            .Text = page & "ページ編集画面"

            .RadioButton1.Checked = False   ' ページクリア
            .RadioButton2.Checked = False   ' ページ削除
            .RadioButton3.Checked = False   ' ページ挿入

            .ActiveControl = .RadioButton1
            .ShowDialog(parent)

        End With
        If okFlag = 1 Then
            If _instance.RadioButton1.Checked Then
                buttonType = 1
            ElseIf _instance.RadioButton2.Checked Then
                buttonType = 2
            ElseIf _instance.RadioButton3.Checked Then
                buttonType = 3
            End If
            returnval = 0
        End If

        Return returnval
    End Function

    Protected Overrides Sub F1Button_Click()
        OKButton()
    End Sub

    Protected Overrides Sub F12Button_Click()
        Close()
    End Sub

    Private Sub OKButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButtonLabel.Click
        OKButton()
    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Close()
    End Sub

    Private Sub OKButton()
        okFlag = 1
        Me.Close()
    End Sub

    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(13) OrElse e.KeyChar = Chr(27) Then
            '決定またはキャンセルの場合は退去 
            e.Handled = True
            If e.KeyChar = Chr(13) Then
                '決定の場合は実行ボタン動作 
                InputBox_KeyPress(type)
            Else
                Me.Close()
            End If
        End If
    End Sub

    Private Sub InputBox_KeyPress(ByVal type As Integer)
        If type = 1 AndAlso Not shiftFlag Then
            OKButton()
        End If
    End Sub


    Private Sub RadioButton_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress, RadioButton2.KeyPress, RadioButton3.KeyPress
        InputBox_KeyPress(1, e)
    End Sub

End Class
