''' <summary>
''' Lets the user pick a campaign code from a modal list and returns it to the caller. ShowForm
''' fills the default form instance's ListBox1 from DB.GetCampaignList and then shows the dialog.
''' The instance handlers report back through the shared fields okFlag and code, and ShowForm reads
''' them once the dialog closes. listIndex holds each row's parsed campaign code at the same
''' position as its list item. Typed digits are collected in listKey, and sw times the gap between
''' keystrokes so that typing a number jumps to the matching row.
''' </summary>
Public Class SelectCampaignCodeForm
    Private Shared okFlag As Integer = 0
    Private Shared code As Double = 0.0#
    Private Shared listIndex As Double() = Nothing

    Private listKey As String = Nothing
    Private sw As Stopwatch = Stopwatch.StartNew()

    ''' <summary>
    ''' Returns 1 when the dialog is cancelled and 0 when a row is chosen. The ByRef code is written
    ''' back only in the second case.
    ''' </summary>
    Public Shared Function ShowForm(ByVal owner As Form, ByRef code As Double) As Integer
        ShowForm = 1

        okFlag = 0
        SelectCampaignCodeForm.code = code

        Dim f As SelectCampaignCodeForm = My.Forms.SelectCampaignCodeForm

        f.ListBox1.Items.Clear()
        f.ListBox1.SelectionMode = SelectionMode.One
        listIndex = Nothing

        Dim dr As DataRow() = Nothing
        Dim idx As Integer() = Nothing
        ' The rows and idx must both be non-empty and the same length. Otherwise the list stays
        ' empty, but the dialog still opens.
        If DB.GetCampaignList(dr, idx) = 0 AndAlso Not dr Is Nothing AndAlso dr.Length > 0 AndAlso Not idx Is Nothing AndAlso idx.Length = dr.Length Then
            ReDim listIndex(0 To dr.Length - 1)
            Dim tmp As String = ""
            Dim daysOfWeek As Integer = &H7F
            Dim startTime As DateTime = New DateTime()
            Dim endTime As DateTime = New DateTime()
            For i As Integer = 0 To dr.Length - 1
                If Not dr(i).Item("DayOfWeek") Is DBNull.Value Then
                    ' On a parse failure TryParse writes 0, which shows all seven days.
                    Integer.TryParse(dr(i).Item("DayOfWeek").ToString(), daysOfWeek)
                Else
                    ' -1 marks a missing mask and produces a blank column 14 characters wide, two
                    ' per day.
                    daysOfWeek = -1
                End If
                If Not dr(i).Item("StartTime") Is DBNull.Value Then
                    startTime = CDate(dr(i).Item("StartTime"))
                Else
                    startTime = New DateTime()
                End If
                If Not dr(i).Item("EndTime") Is DBNull.Value Then
                    endTime = CDate(dr(i).Item("EndTime"))
                Else
                    endTime = New DateTime()
                End If
                tmp = "|"
                If daysOfWeek = -1 Then
                    tmp += "              "
                Else
                    ' A set bit hides that day and a clear bit shows it. For example, a mask of 65
                    ' (1 + 64) blanks Sunday and Saturday and shows Monday through Friday.
                    If (daysOfWeek And 1) = 0 Then
                        tmp += "日"
                    Else
                        tmp += "  "
                    End If
                    If (daysOfWeek And 2) = 0 Then
                        tmp += "月"
                    Else
                        tmp += "  "
                    End If
                    If (daysOfWeek And 4) = 0 Then
                        tmp += "火"
                    Else
                        tmp += "  "
                    End If
                    If (daysOfWeek And 8) = 0 Then
                        tmp += "水"
                    Else
                        tmp += "  "
                    End If
                    If (daysOfWeek And 16) = 0 Then
                        tmp += "木"
                    Else
                        tmp += "  "
                    End If
                    If (daysOfWeek And 32) = 0 Then
                        tmp += "金"
                    Else
                        tmp += "  "
                    End If
                    If (daysOfWeek And 64) = 0 Then
                        tmp += "土"
                    Else
                        tmp += "  "
                    End If
                End If
                tmp += "|"
                ' A missing time stays DateTime.MinValue and is replaced by five spaces, the width
                ' of HH:mm, so the columns line up.
                If startTime <> DateTime.MinValue Then
                    tmp += startTime.ToString("HH:mm") + "-"
                Else
                    tmp += "     -"
                End If
                If endTime <> DateTime.MinValue Then
                    tmp += endTime.ToString("HH:mm")
                Else
                    tmp += "     "
                End If
                tmp += "|" & CStr(idx(i))
                ' The code is left-padded to 10 characters because AddGoods reads it back from the
                ' first 10 characters of the selected item.
                f.ListBox1.Items.Add(dr(i).Item("CampaignCode").ToString().PadLeft(10) + "|" + MyString.PadRight(dr(i).Item("Caption").ToString(), 30) + "|" + CDate(dr(i).Item("StartPeriod")).ToString("yyyy/MM/dd(ddd) HH:mm") + "～" + CDate(dr(i).Item("EndPeriod")).ToString("yyyy/MM/dd(ddd) HH:mm") + tmp)
                ' Stores the code at the same index as the list item so that typed digits can be
                ' matched against it.
                Double.TryParse(dr(i).Item("CampaignCode").ToString(), listIndex(i))
            Next
            If f.ListBox1.Items.Count > 0 Then
                f.ListBox1.SelectedIndex = 0
            End If
        End If
        f.ListBox1.Select()
        f.ListBox1.Focus()

        f.ShowDialog(owner)
        f = Nothing

        If okFlag = 1 Then
            code = SelectCampaignCodeForm.code
            ShowForm = 0
        End If
    End Function

    Protected Overrides Sub F1Button_Click()
        AddGoods()
    End Sub

    Protected Overrides Sub F12Button_Click()
        Me.Close()
    End Sub

    Protected Overrides Sub EscapeKeyPress()
        Me.Close()
    End Sub

    Private Sub AddButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButtonLabel.Click
        AddGoods()
    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Me.Close()
    End Sub

    Private Sub AddGoods()
        If Me.ListBox1.SelectedIndex >= 0 Then
            ' Recovers the code from the padded first column instead of from listIndex.
            Double.TryParse(Me.ListBox1.SelectedItem.ToString().Substring(0, 10), code)
            okFlag = 1
            Me.Close()
        End If
    End Sub

    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        If e.KeyChar = ChrW(13) Then
            ' shiftFlag is not declared in this class, so it must come from the inherited class.
            If Not shiftFlag Then
                AddGoods()
            End If
        ElseIf e.KeyChar = ChrW(27) Then
            Me.Close()
        ElseIf e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
            listKey = ""
        Else
            ' A digit typed within 2000 ms of the previous one is appended. For example, typing 1
            ' then 2 quickly gives "12", which selects the first row whose code is 12.
            If sw.ElapsedMilliseconds < 2000 Then
                listKey &= CStr(e.KeyChar)
            Else
                listKey = CStr(e.KeyChar)
            End If
            Dim wkInt As Integer = -1
            ' Zero, non-numeric or overflowing buffers clear listKey, so the next digit starts
            ' over.
            If Integer.TryParse(listKey, wkInt) AndAlso wkInt > 0 AndAlso Not listIndex Is Nothing AndAlso listIndex.Length > 0 Then
                For idx As Integer = 0 To listIndex.Length - 1
                    If listIndex(idx) = wkInt Then
                        ListBox1.SelectedIndex = idx
                        Exit For
                    End If
                Next
            Else
                listKey = ""
            End If
            ' Restarts the 2-second window from this keystroke.
            sw.Reset()
            sw.Start()
        End If
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        AddGoods()
    End Sub

    Private Sub ListBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Enter
        ' Reset also stops the stopwatch, so elapsed time stays 0 and the first digit after focus
        ' appends to the now-empty buffer.
        sw.Reset()
        listKey = ""
    End Sub

    Private Sub ListBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Leave
        sw.Reset()
        listKey = ""
    End Sub
End Class
