' Lets the user pick one register service from a modal list and passes its service code back to
' the caller. ShowForm fills the default form instance's list from DB.GetRegisterServiceList, one
' fixed-width text line per row, and keeps each row's code in a parallel array. It then blocks in
' ShowDialog. Confirming a row by double-click, Enter, F1 or the add button reads the code back
' from the start of the line and sets okFlag. Typed digits jump to a row with a matching code.
Imports Utility.MyStringBuilder
Public Class SelectRegisterServiceCodeForm
    ''' <summary>
    ''' These are shared between ShowForm and the instance handlers: okFlag becomes 1 only after
    ''' AddGoods confirms a row, code carries the chosen value out, and listIndex holds each list
    ''' row's service code at the same index.
    ''' </summary>
    Private Shared okFlag As Integer = 0
    Private Shared code As Double = 0
    Private Shared listIndex As Double() = Nothing

    ''' <summary>
    ''' Returns 0 and overwrites the ByRef code only when a row was confirmed; closing any other way
    ''' returns 1 and leaves code as it was passed.
    ''' </summary>
    Public Shared Function ShowForm(ByVal owner As Form, ByRef code As Double) As Integer
        Dim rc As Integer = 1
        okFlag = 0
        ' The parameter hides the shared field, so the class name is used to reach the field.
        SelectRegisterServiceCodeForm.code = code
        With My.Forms.SelectRegisterServiceCodeForm
            .ListBox1.Items.Clear()
            .ListBox1.SelectionMode = SelectionMode.One
            listIndex = Nothing
            Dim rows As DataRow() = Nothing
            ' A nonzero return or an empty result leaves the list empty and listIndex Nothing, but
            ' the dialog still opens.
            If DB.GetRegisterServiceList(0, rows) = 0 AndAlso rows IsNot Nothing AndAlso rows.Length > 0 Then
                ReDim listIndex(rows.Length - 1)
                Dim weekday As String = ""
                Dim dayOfWeek As Integer = &H7F
                Dim startTime As DateTime
                Dim endTime As DateTime
                For i As Integer = 0 To rows.Length - 1
                    If Not rows(i)("DayOfWeek") Is DBNull.Value Then
                        ' A value that fails to parse leaves 0, which shows all seven days.
                        Integer.TryParse(rows(i)("DayOfWeek").ToString(), dayOfWeek)
                    Else
                        dayOfWeek = -1
                    End If
                    If Not rows(i)("StartTime") Is DBNull.Value Then
                        startTime = CDate(rows(i)("StartTime"))
                    Else
                        ' Nothing here is DateTime.MinValue; the later tests treat it as "no time"
                        ' and print five spaces instead.
                        startTime = Nothing
                    End If
                    If Not rows(i)("EndTime") Is DBNull.Value Then
                        endTime = CDate(rows(i)("EndTime"))
                    Else
                        endTime = Nothing
                    End If
                    weekday = "|"
                    ' Each day takes a two-character slot, so a null DayOfWeek prints 14 spaces to
                    ' keep the columns aligned.
                    If dayOfWeek = -1 Then
                        weekday += "              "
                    Else
                        ' A set bit hides the day and a clear bit shows it, from Sunday at &H1 to
                        ' Saturday at &H40; for example, 65 (&H41) blanks Sunday and Saturday and
                        ' shows 月火水木金.
                        If (dayOfWeek And &H1) = 0 Then
                            weekday += "日"
                        Else
                            weekday += "  "
                        End If
                        If (dayOfWeek And &H2) = 0 Then
                            weekday += "月"
                        Else
                            weekday += "  "
                        End If
                        If (dayOfWeek And &H4) = 0 Then
                            weekday += "火"
                        Else
                            weekday += "  "
                        End If
                        If (dayOfWeek And &H8) = 0 Then
                            weekday += "水"
                        Else
                            weekday += "  "
                        End If
                        If (dayOfWeek And &H10) = 0 Then
                            weekday += "木"
                        Else
                            weekday += "  "
                        End If
                        If (dayOfWeek And &H20) = 0 Then
                            weekday += "金"
                        Else
                            weekday += "  "
                        End If
                        If (dayOfWeek And &H40) = 0 Then
                            weekday += "土"
                        Else
                            weekday += "  "
                        End If
                    End If
                    weekday += "|"
                    If startTime <> Nothing Then
                        weekday += startTime.ToString("HH:mm") & "|"
                    Else
                        weekday += "     |"
                    End If
                    If endTime <> Nothing Then
                        weekday += endTime.ToString("HH:mm")
                    Else
                        weekday += "     "
                    End If
                    ' The code is right-aligned in 10 characters so that AddGoods can read it back
                    ' from the first ten characters of the line.
                    .ListBox1.Items.Add( _
                        rows(i)("ServiceCode").ToString().PadLeft(10) & _
                        "|" & _
                        MyString.PadRight(rows(i)("Caption").ToString(), 30) & _
                        "|" & _
                        CDate(rows(i)("StartPeriod")).ToString("yyyy/MM/dd(ddd) HH:mm") & _
                        "～" & _
                        CDate(rows(i)("EndPeriod")).ToString("yyyy/MM/dd(ddd) HH:mm") & _
                        weekday _
                    )
                    ' A code that fails to parse stores 0, which the type-ahead search never
                    ' matches because it rejects a key of 0.
                    Double.TryParse(rows(i)("ServiceCode").ToString(), listIndex(i))
                Next
                If .ListBox1.Items.Count > 0 Then
                    .ListBox1.SelectedIndex = 0
                End If
            End If
            .ListBox1.Select()
            .ListBox1.Focus()
            .ShowDialog(owner)
        End With
        If okFlag = 1 Then
            code = SelectRegisterServiceCodeForm.code
            rc = 0
        End If
        Return rc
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
        If ListBox1.SelectedIndex >= 0 Then
            ' A failed parse leaves code at 0 but still confirms the selection.
            Double.TryParse(ListBox1.SelectedItem.ToString().Substring(0, 10), code)
            okFlag = 1
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Holds the type-ahead digit buffer and the time since the last digit.
    ''' </summary>
    Dim listKey As String = Nothing
    Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        If e.KeyChar = Chr(13) Then
            If shiftFlag = False Then
                AddGoods()
            End If
        ElseIf e.KeyChar = Chr(27) Then
            Me.Close()
        ElseIf e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
            listKey = ""
        Else
            ' A digit typed within two seconds of the previous one extends the buffer; otherwise
            ' it starts a new buffer. For example, 1 then 2 typed quickly searches for code 12.
            If sw.ElapsedMilliseconds < 2000 Then
                listKey += e.KeyChar
            Else
                listKey = e.KeyChar
            End If
            Dim code As Integer = -1
            ' A key that does not parse as a positive Integer clears the buffer; a positive key
            ' with no matching code keeps the buffer and leaves the selection alone.
            If Integer.TryParse(listKey, code) AndAlso code > 0 AndAlso Not listIndex Is Nothing AndAlso listIndex.Length > 0 Then
                For i As Integer = 0 To listIndex.Length - 1
                    If listIndex(i) = code Then
                        ListBox1.SelectedIndex = i
                        Exit For
                    End If
                Next
            Else
                listKey = ""
            End If
            sw.Reset()
            sw.Start()
        End If
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        AddGoods()
    End Sub

    Private Sub ListBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Enter
        ' Reset stops the watch at zero elapsed, so the first digit after a focus change starts a
        ' fresh buffer.
        sw.Reset()
        listKey = ""
    End Sub

    Private Sub ListBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Leave
        sw.Reset()
        listKey = ""
    End Sub


End Class
