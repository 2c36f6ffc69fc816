''' <summary>
''' A modal dialog edits a notes string and a print flag, and hands them back to the caller only
''' when confirmed. ShowForm loads the values into one shared instance, shows it modally, and
''' afterwards copies the text box and check box back only if OKButton set okFlag to 1, returning 0
''' (OK) or otherwise 1 (NG). F1, the OK label and Enter in the text box confirm; F12, the close
''' label and Escape close without confirming.
''' </summary>
Public Class SetNotesForm

#Region "フィールド"

    ''' <summary>
    ''' The same instance is reused on every call, so ShowForm must reload the controls and reset
    ''' okFlag before each showing.
    ''' </summary>
    Private Shared _instance As New SetNotesForm()

    '備考
    Private Shared notes As String = ""
    '印刷するか
    Private Shared print As Boolean = False

    '閉じる時の処理用
    Private Shared okFlag As Integer = 0

#End Region

#Region "Shared,Static"

    Public Shared Function ShowForm(ByVal parent As Form, _
                                    ByRef notes As String, _
                                    ByRef print As Boolean) As Integer

        Const NG As Integer = 1
        Const OK As Integer = 0

        Dim result As Integer = NG

        ' Without this reset, a confirmation from an earlier showing would count as a confirmation
        ' of this one.
        okFlag = 0
        SetNotesForm.notes = notes
        SetNotesForm.print = print

        With _instance
            .Text = "備考"
            .TextBox1.Text = notes
            .CheckBox1.Checked = print
            .ActiveControl = .TextBox1

            .ShowDialog(parent)

        End With

        ' When not confirmed, the ByRef arguments keep the caller's original values.
        If okFlag = 1 Then
            notes = _instance.TextBox1.Text
            print = _instance.CheckBox1.Checked
            result = OK
        End If

        Return result

    End Function

#End Region

#Region "オーバーライド"

    ''' <summary>
    ''' F1ボタンが押された時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F1Button_Click()
        OKButton()

    End Sub

    ''' <summary>
    ''' F12ボタンが押された時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F12Button_Click()
        Me.Close()

    End Sub

#End Region

#Region "イベント"

    Private Sub OKButtonLabel_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles OKButtonLabel.Click
        OKButton()
    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Me.Close()
    End Sub

    Private Sub OKButton()
        ' This must be set before Close, because ShowForm reads okFlag only after ShowDialog
        ' returns.
        okFlag = 1
        Me.Close()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, _
                         ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        InputBox_KeyPress(1, e)

    End Sub

#End Region

#Region "メソッド"

    Private Overloads Sub InputBox_KeyPress(ByVal type As Integer, _
                          ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Marking the key as handled stops the text box from acting on Enter or Escape itself.
        If e.KeyChar = Chr(Keys.Enter) OrElse e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True

            If e.KeyChar = Chr(Keys.Enter) Then
                InputBox_KeyPress(type)
            Else
                Me.Close()
            End If
        End If

    End Sub

    Private Overloads Sub InputBox_KeyPress(ByVal type As Integer)
        ' Type 1 is the notes text box; Enter confirms only while shiftFlag is False, and
        ' otherwise does nothing.
        If type = 1 Then
            If shiftFlag = False Then
                OKButton()
            End If
        End If
    End Sub

#End Region

End Class
