''' <summary>
''' Shows a modal list of member-price codes and returns the one the user picks. ShowForm and the
''' form's instance handlers share state through Shared fields. ShowForm resets the flag, seeds the
''' code, fills the list from DB.GetMemberPriceList and blocks in ShowDialog. AddGoods, which the
''' add button, F1, Enter and double-click all reach, reads the code back from the selected line,
''' raises the flag and closes the form. Typing digits within two seconds of each other builds a
''' number, and the list jumps to the first row with that code.
''' </summary>
Public Class SelectMemberPriceCodeForm


    ''' <summary>
    ''' Only AddGoods sets this to 1. ShowForm resets it to 0 before showing the form, so closing
    ''' with Escape, F12 or the close button reports no selection.
    ''' </summary>
    Private Shared okFlag As Integer = 0
    ''' <summary>
    ''' Shared between ShowForm and the form instance. It starts as the caller's value and is
    ''' overwritten by AddGoods with the chosen row's code.
    ''' </summary>
    Private Shared code As Double = 0
    ''' <summary>
    ''' Parsed MemberPriceCode for each list row, at the same index as its ListBox item. Type-ahead
    ''' searches it.
    ''' </summary>
    Private Shared listIndex As Double() = Nothing
    ''' <summary>
    ''' Returns 0 and writes the chosen code into the ByRef argument when a row was picked.
    ''' Otherwise it returns 1 and leaves the caller's variable unchanged.
    ''' </summary>
    Public Shared Function ShowForm(ByVal owner As Form, ByRef code As Double) As Integer
        Dim result As Integer = 1
        okFlag = 0

        '引数の初期値を設定
        SelectMemberPriceCodeForm.code = code

        With SelectMemberPriceCodeForm

            .ListBox1.Items.Clear()
            .ListBox1.SelectionMode = SelectionMode.One
            listIndex = Nothing

            Dim dr As DataRow() = Nothing
            Dim useCount As Integer() = Nothing
            ' Rows are listed only if the call returns 0 and both arrays are non-empty with one
            ' use count per row. Otherwise the dialog shows an empty list and listIndex stays
            ' Nothing.
            If DB.GetMemberPriceList(dr, useCount) = 0 AndAlso _
                dr IsNot Nothing AndAlso dr.Length > 0 AndAlso _
                useCount IsNot Nothing AndAlso useCount.Length = dr.Length Then
                ReDim listIndex(dr.Length - 1)
                Dim dayIdx As String = ""
                Dim dayOfWeek As Integer = &H7F
                Dim startTime As Date = Nothing
                Dim endTime As Date = Nothing
                For index = 0 To dr.Length - 1
                    '選択された曜日
                    If dr(index)("DayOfWeek") IsNot DBNull.Value Then
                        ' DayOfWeek is a bit mask in which a clear bit shows the day, with 1 for 日
                        ' through 64 for 土. Example: 126 has every bit set except 1, so only 日 is
                        ' shown. Non-numeric text makes TryParse write 0, which shows all seven
                        ' days.
                        Integer.TryParse(dr(index)("DayOfWeek").ToString, dayOfWeek)
                    Else
                        dayOfWeek = -1
                    End If

                    '開始時間取得
                    If dr(index)("StartTime") IsNot DBNull.Value Then
                        startTime = CDate(dr(index)("StartTime"))
                    Else
                        startTime = Nothing
                    End If

                    '終了時間取得
                    If dr(index)("EndTime") IsNot DBNull.Value Then
                        endTime = CDate(dr(index)("EndTime"))
                    Else
                        endTime = Nothing
                    End If

                    '曜日インデックス
                    dayIdx = "|"
                    If dayOfWeek = -1 Then
                        ' Fourteen spaces, the width of seven two-character day slots, keep the
                        ' columns aligned for a row without a day mask.
                        dayIdx &= "              "
                    Else
                        '日
                        If (dayOfWeek And 1) = 0 Then
                            dayIdx &= "日"
                        Else
                            dayIdx &= "  "
                        End If
                        '月
                        If (dayOfWeek And 2) = 0 Then
                            dayIdx &= "月"
                        Else
                            dayIdx &= "  "
                        End If
                        '火
                        If (dayOfWeek And 4) = 0 Then
                            dayIdx &= "火"
                        Else
                            dayIdx &= "  "
                        End If
                        '水
                        If (dayOfWeek And 8) = 0 Then
                            dayIdx &= "水"
                        Else
                            dayIdx &= "  "
                        End If
                        '木
                        If (dayOfWeek And 16) = 0 Then
                            dayIdx &= "木"
                        Else
                            dayIdx &= "  "
                        End If
                        '金
                        If (dayOfWeek And 32) = 0 Then
                            dayIdx &= "金"
                        Else
                            dayIdx &= "  "
                        End If
                        '土
                        If (dayOfWeek And 64) = 0 Then
                            dayIdx &= "土"
                        Else
                            dayIdx &= "  "
                        End If
                    End If

                    dayIdx &= "|"

                    ' A missing time stays the default Date and prints as five spaces, the width
                    ' of "HH:mm", so later columns stay aligned.
                    If startTime <> Nothing Then
                        dayIdx &= startTime.ToString("HH:mm") & "|"
                    Else
                        dayIdx &= "     |"
                    End If


                    If endTime <> Nothing Then
                        dayIdx &= endTime.ToString("HH:mm")
                    Else
                        dayIdx &= "     "
                    End If


                    '使用状況
                    dayIdx &= "|" & useCount(index)

                    ' The code padded to 10 characters must stay at the start of each item,
                    ' because AddGoods parses the first 10 characters back into the code.
                    .ListBox1.Items.Add(dr(index)("MemberPriceCode").ToString.PadLeft(10) & "|" & _
                                        MyString.PadRight(dr(index)("Caption").ToString, 30) & "|" & _
                                        CDate(dr(index)("StartPeriod")).ToString("yyyy/MM/dd(ddd) HH:mm") & "～" & CDate(dr(index)("EndPeriod")).ToString("yyyy/MM/dd(ddd) HH:mm") & _
                                        dayIdx)
                    ' A code that does not parse is stored as 0, and type-ahead never matches 0
                    ' because it requires a key above 0.
                    Double.TryParse(dr(index)("MemberPriceCode").ToString, listIndex(index))
                Next
            End If
            ' Preselecting the first row lets Enter choose it straight away.
            If .ListBox1.Items.Count > 0 Then
                .ListBox1.SelectedIndex = 0
            End If
            .ListBox1.Select()
            .ListBox1.Focus()
            ' ShowDialog blocks until the form closes, so okFlag is read only after the user has
            ' acted.
            .ShowDialog(owner)
        End With
        If okFlag = 1 Then
            code = SelectMemberPriceCodeForm.code
            result = 0
        End If
        Return result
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
    Private Sub AddButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddButtonLabel.Click
        AddGoods()
    End Sub
    Private Sub CloseButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Close()
    End Sub
    Private Sub AddGoods()

        If ListBox1.SelectedIndex >= 0 Then
            ' Double.TryParse accepts the leading spaces left by PadLeft(10). The flag is set
            ' before Close so that ShowForm sees the selection.
            Double.TryParse(ListBox1.SelectedItem.ToString.Substring(0, 10), code)
            okFlag = 1
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Started when the form is created. It measures the time since the last digit typed in the
    ''' list.
    ''' </summary>
    Dim sw As System.Diagnostics.Stopwatch = Stopwatch.StartNew()
    Dim listKey As String = Nothing
    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            If shiftFlag = False Then
                AddGoods()
            End If
        ElseIf e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
        ElseIf Not (e.KeyChar >= "0" AndAlso e.KeyChar <= "9") Then
            listKey = ""
        Else
            ' A digit within 2000 ms of the previous one extends the key. Example: typing 1 and
            ' then 2 quickly searches for code 12.
            If Me.sw.ElapsedMilliseconds < 2000 Then
                listKey &= e.KeyChar
            Else
                listKey = e.KeyChar
            End If

            Dim fkey As Integer = -1
            ' A key of 0 or one that does not fit an Integer clears listKey. A valid key with no
            ' matching row leaves the selection as it was but keeps the typed digits.
            If Integer.TryParse(listKey, fkey) AndAlso fkey > 0 AndAlso _
                listIndex IsNot Nothing AndAlso listIndex.Length > 0 Then
                For index = 0 To listIndex.Length - 1
                    If listIndex(index) = fkey Then
                        ListBox1.SelectedIndex = index
                        Exit For
                    End If
                Next
            Else
                listKey = ""
            End If
            ' Restarting here measures the two-second window from this keystroke.
            sw.Reset()
            sw.Start()

        End If
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        AddGoods()
    End Sub

    Private Sub ListBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Enter
        ' Reset stops the stopwatch at 0, so the next digit counts as quick and appends to the
        ' empty key, starting a fresh number.
        sw.Reset()
        listKey = ""
    End Sub

    Private Sub ListBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Leave
        sw.Reset()
        listKey = ""
    End Sub

End Class
