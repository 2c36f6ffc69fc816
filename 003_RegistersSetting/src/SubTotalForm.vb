''' <summary>
''' Shows a modal dialog for entering a bottle-return amount and returns it by reference. ShowForm
''' seeds shared fields and the text box, then blocks in ShowDialog; the Enter handler parses the
''' input and sets ok before closing, and ShowForm reads those fields afterwards.
''' </summary>
Public Class SubTotalForm

    Private Shared bottleReturn As Long = 0
    Private Shared ok As Integer = 0  'OK押下 0:未　1:済

    Public Shared Function ShowForm(ByRef bottleReturnAmount As Long, Optional ByVal touchKey As Boolean = False) As Integer
        Dim ret As Integer = 1
        ok = 0

        bottleReturn = bottleReturnAmount

        With SubTotalForm
            .Label1.Select()
            .InputTextBox.Value = bottleReturn.ToString
            .InputTextBox.Select()

            If touchKey Then
                .ClientSize = New Size(445, 394)
                .TenKeyButtonLabel1.Visible = True
            Else
                .ClientSize = New Size(163, 79)
                .TenKeyButtonLabel1.Visible = False
            End If

            .ShowDialog()
        End With

        ' Only Enter sets ok, so Escape or closing the window returns 1 and leaves the caller's
        ' amount unchanged.
        If ok = 1 Then
            ret = 0
            bottleReturnAmount = bottleReturn
        End If

        Return ret

    End Function

    'OK
    Private Sub InputTextBox_PressEnter() Handles InputTextBox.PressEnter
        If InputTextBox.Value = "" Then
            bottleReturn = 0
        Else
            ' Accepts group separators, so "1,200" becomes 1200; if parsing fails, TryParse leaves
            ' bottleReturn at 0.
            Long.TryParse(InputTextBox.Value, System.Globalization.NumberStyles.Integer Or System.Globalization.NumberStyles.AllowThousands, System.Globalization.NumberFormatInfo.CurrentInfo, bottleReturn)
        End If

        ok = 1
        Me.Close()

    End Sub

    'キャンセル
    Private Sub InputTextBox_PressEscape() Handles InputTextBox.PressEscape
        Me.Close()
    End Sub

End Class
