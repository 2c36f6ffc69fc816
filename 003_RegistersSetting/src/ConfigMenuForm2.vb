''' <summary>
''' Provides a compact version of the same menu: Button0 to Button7 and the F1, F2, F3 and F7 keys
''' run the sales, timecard, settings, database reload and update actions. SetAppPath must be called
''' first. It stores the path, reads version numbers from z.vr, shows them in Label1 and starts
''' Timer1. Each later tick then appends the connection count. Several button and F-key pairs share
''' one private helper, so both routes behave the same.
''' </summary>
Public Class ConfigMenuForm2
    Inherits BaseSmallForm1

    ''' <summary>
    ''' Shared, so every instance sees the path from the latest SetAppPath call. Before any call it
    ''' is empty, and Button4 passes that value to downloadUpdate.
    ''' </summary>
    Private Shared appPath As String = ""
    Private majorVersion As Integer = 0
    Private minorVersion As Integer = 0
    Private majorRevision As Integer = 0
    Private minorRevision As Integer = 0


    Public Sub SetAppPath(ByVal path As String)
        appPath = path

        Try
            Dim lines() As String = System.IO.File.ReadAllLines(appPath + "z.vr", _
                                     System.Text.Encoding.GetEncoding("shift_jis"))
            If lines.Length > 3 Then
                Int32.TryParse(lines(0), Globalization.NumberStyles.AllowLeadingWhite Or _
                    Globalization.NumberStyles.AllowTrailingWhite Or _
                    Globalization.NumberStyles.AllowLeadingSign Or _
                    Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, majorVersion)
                Int32.TryParse(lines(1), Globalization.NumberStyles.AllowLeadingWhite Or _
                    Globalization.NumberStyles.AllowTrailingWhite Or _
                    Globalization.NumberStyles.AllowLeadingSign Or _
                    Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, minorVersion)
                Int32.TryParse(lines(2), Globalization.NumberStyles.AllowLeadingWhite Or _
                    Globalization.NumberStyles.AllowTrailingWhite Or _
                    Globalization.NumberStyles.AllowLeadingSign Or _
                    Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, majorRevision)
                Int32.TryParse(lines(3), Globalization.NumberStyles.AllowLeadingWhite Or _
                    Globalization.NumberStyles.AllowTrailingWhite Or _
                    Globalization.NumberStyles.AllowLeadingSign Or _
                    Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, minorRevision)
            End If
        Catch ex As Exception
        End Try
        Label1.Text = majorVersion.ToString() + "." + minorVersion.ToString() + "." + majorRevision.ToString() + "." + minorRevision.ToString()
        ' Timer1 is enabled only here, so the connection count appears only after SetAppPath.
        Timer1.Enabled = True
    End Sub


    Private Sub Button0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button0.Click
        Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Opens the editor only when both shiftFlag and altFlag are set.
        If shiftFlag AndAlso altFlag Then
            Config.ShowEditor()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The form closes whether the reload succeeded or failed.
        If DB.reopenDB() = 0 Then
            User.SetUserInfo()
            MsgBox("成功")
        Else
            MsgBox("失敗")
        End If
        Close()
    End Sub

    Protected Overrides Sub F2Button_Click()
        TimeCard()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        TimeCard()
    End Sub

    ''' <summary>
    ''' Any exception from the timecard dialog is swallowed, so a failure just returns to this menu.
    ''' </summary>
    Private Sub TimeCard()
        Try
            TimecardForm.ShowDialog()
        Catch
        Finally
        End Try
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' A return value of 2 closes this form.
        If UpdateAll.downloadUpdate(Me, appPath) = 2 Then
            Close()
        End If
    End Sub

    Protected Overrides Sub F1Button_Click()
        CheckSales()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        CheckSales()
    End Sub

    ''' <summary>
    ''' Exceptions from the sales screen are swallowed the same way as in TimeCard.
    ''' </summary>
    Private Sub CheckSales()
        Try
            CheckSalesForm.ShowForm(Me, DB.receiptPath(4), 2)
        Catch
        Finally
        End Try
    End Sub

    Protected Overrides Sub F3Button_Click()
        ' Unlike ConfigMenuForm, this form is not hidden and no close event is hooked.
        ConfigForm.ShowForm(Me)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ConfigForm.ShowForm(Me)
    End Sub

    Protected Overrides Sub F7Button_Click()
        ' Needs only Shift, not Alt, before asking for confirmation. Only Yes runs the change.
        If shiftFlag Then
            If MessageBox.Show("修正です。実施しますか？", _
                               "確認", _
                               Windows.Forms.MessageBoxButtons.YesNoCancel, _
                               Windows.Forms.MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                DB.ShiftSupplySlipCodesFrom10802()
            End If
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Routes through F7Button_Click, so the button needs the same Shift key and confirmation.
        F7Button_Click()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Each tick rebuilds the text from the stored version fields plus the current
        ' GetConnectLength value.
        Label1.Text = majorVersion.ToString() + "." + minorVersion.ToString() + "." + majorRevision.ToString() + "." + minorRevision.ToString() + " (" + ServerStart.GetConnectLength().ToString() + ")"
    End Sub
End Class
