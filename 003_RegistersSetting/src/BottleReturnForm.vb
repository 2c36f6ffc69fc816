''' <summary>
''' Shows a modal prompt for a bottle return amount and hands the entered value back through the
''' ByRef argument. The Shared function and the instance key handlers share their state in the
''' Shared fields. ShowForm returns 0 when Enter confirmed the input and 1 when the dialog was
''' closed any other way, leaving the argument unchanged.
''' </summary>
Public Class BottleReturnForm

    Private Shared bottleReturn As Long = 0
    Private Shared ok As Integer = 0


    Public Shared Function ShowForm(ByRef bottleReturnAmount As Long, Optional touchKey As Boolean = False) As Integer
        ' Defaults to the cancel result and becomes 0 only after a confirmed Enter.
        ShowForm = 1

        ok = 0

        bottleReturn = bottleReturnAmount

        With BottleReturnForm
            .Label1.Select()
            .InputTextBox.Value = bottleReturn.ToString()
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

        If ok = 1 Then
            ShowForm = 0

            bottleReturnAmount = bottleReturn
        End If
    End Function

    Private Sub InputTextBox_PressEnter() Handles InputTextBox.PressEnter
        If InputTextBox.Value = "" Then
            bottleReturn = 0
        Else
            ' Accepts group separators of the current culture, so "1,200" gives 1200 where comma
            ' is the separator; unparsable text leaves bottleReturn at 0.
            Long.TryParse(InputTextBox.Value, Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, bottleReturn)
        End If
        ok = 1

        Call Close()
    End Sub

    Private Sub InputTextBox_PressEscape() Handles InputTextBox.PressEscape
        Call Close()
    End Sub
End Class
