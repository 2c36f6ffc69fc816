''' <summary>
''' Asks for a date with a picker preset to the current time and returns it to the caller. ShowForm
''' resets okFlag on the default instance and shows it modally. Enter confirms and Escape cancels.
''' On confirm it writes only the date part into tegataDay and returns 0; otherwise it returns 1 and
''' leaves tegataDay unchanged.
''' </summary>
Public Class SelectDateForm
    Private okFlag As Integer = 0
    Private tegataDay As Date = Nothing
    Public Shared Function ShowForm(ByVal owner As Form, ByRef tegataDay As Date) As Integer

        Dim sts As Integer = 1


        With SelectDateForm
            .okFlag = 0
            .tegataDay = Nothing

            .DateTimePicker1.Value = Now

            .ShowDialog()

            If .okFlag = 1 Then
                tegataDay = .DateTimePicker1.Value.Date
                sts = 0
            End If
        End With
        Return sts

    End Function
    Private Sub DateTimePicker1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        If e.KeyChar = vbCr Then
            okFlag = 1
            e.Handled = True
            Me.Close()
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            okFlag = 0
            e.Handled = True
            Me.Close()
        End If
    End Sub
End Class
