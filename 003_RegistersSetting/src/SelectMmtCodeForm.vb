''' <summary>
''' Lets the user pick one code from a modal list built from DB.GetMmtList rows and hands it back to
''' the caller. ShowForm fills the list box of the default form instance, shows it with ShowDialog
''' and, once it closes, returns 0 with the chosen code only when okFlag was set to 1. The shared
''' fields okFlag, code and listIndex carry state between the shared ShowForm and the instance
''' handlers, which is why ShowForm resets okFlag before each showing. Every selection path ends in
''' AddGoods, which reads the code back from the selected row's text, while the close paths leave
''' okFlag at 0.
''' </summary>
Public Class SelectMmtCodeForm
    ''' <summary>
    ''' Digits typed in quick succession, used to jump to a row by its code; cleared by a non-digit
    ''' key, a failed parse, Enter and Leave.
    ''' </summary>
    Dim listKey As String = Nothing
    ''' <summary>
    ''' Measures the gap since the last digit; a gap of 2000 ms or more starts a new listKey.
    ''' </summary>
    Dim sw As Stopwatch = Stopwatch.StartNew()

    ''' <summary>
    ''' フォームの表示
    ''' </summary>
    ''' <param name="owner"></param>
    ''' <param name="code">選択されたミックスマッチコードの格納先</param>
    ''' <returns>フォームの終了状態
    '''  0:選択された、
    '''  1:キャンセルされた、</returns>
    Public Shared Function ShowForm(ByVal owner As Form, ByRef code As Double) As Integer
        ' Defaults to 1 (cancelled); it only becomes 0 if okFlag is 1 after the dialog closes.
        ShowForm = 1
        okFlag = 0

        SelectMmtCodeForm.code = code

        With My.Forms.SelectMmtCodeForm
            .ListBox1.Items.Clear()
            .ListBox1.SelectionMode = SelectionMode.One

            Dim dr() As DataRow = Nothing
            Dim drColor() As Integer = Nothing
            listIndex = Nothing
            ' Rows are listed only when GetMmtList returns 0 and the color array matches the rows
            ' one to one; otherwise the list stays empty and listIndex stays Nothing, so digit
            ' typing finds nothing.
            If DB.GetMmtList(dr, drColor) = 0 Then
                If dr IsNot Nothing AndAlso dr.Length > 0 _
                    AndAlso drColor IsNot Nothing AndAlso drColor.Length = dr.Length Then
                    ' listIndex(i) holds the numeric code of list row i, in the same order as
                    ' Items, so KeyPress can turn a typed number into a row index.
                    ReDim listIndex(dr.Length - 1)
                    Dim s As String = ""
                    Dim startPeriod As Date = New Date
                    Dim endPeriod As Date = New Date
                    Dim dayOfWeekInt As Integer = 127
                    Dim startTimeOnly As Date = New Date
                    Dim endTimeOnly As Date = New Date
                    For i As Integer = 0 To dr.Length - 1
                        If dr(i)("StartPeriod") IsNot DBNull.Value Then
                            startPeriod = dr(i)("StartPeriod")
                        Else
                            startPeriod = New Date
                        End If
                        If dr(i)("EndPeriod") IsNot DBNull.Value Then
                            endPeriod = dr(i)("EndPeriod")
                        Else
                            endPeriod = New Date
                        End If
                        If dr(i)("DayOfWeek") IsNot DBNull.Value Then
                            ' A value that does not parse makes TryParse set 0, which shows all
                            ' seven days below.
                            Integer.TryParse(dr(i)("DayOfWeek").ToString(), dayOfWeekInt)
                        Else
                            dayOfWeekInt = -1
                        End If
                        If dr(i)("StartTime") IsNot DBNull.Value Then
                            startTimeOnly = dr(i)("StartTime")
                        Else
                            startTimeOnly = New Date
                        End If
                        If dr(i)("EndTime") IsNot DBNull.Value Then
                            endTimeOnly = dr(i)("EndTime")
                        Else
                            endTimeOnly = New Date
                        End If

                        ' Comparing a Date with Nothing compares it with Date.MinValue, the same
                        ' value used for DBNull above, so a null period (or a stored minimum date)
                        ' prints as spaces.
                        If startPeriod <> Nothing Then
                            s = startPeriod.ToString("yyyy/MM/dd(ddd) HH:mm") & "～"
                        Else
                            s = "                    ～"
                        End If
                        If endPeriod <> Nothing Then
                            s = s & endPeriod.ToString("yyyy/MM/dd(ddd) HH:mm") & "|"
                        Else
                            s &= "                    |"
                        End If

                        If dayOfWeekInt = -1 Then
                            s &= "              "
                        Else
                            ' A set bit hides that day and a clear bit shows it, from Sunday in
                            ' bit 1 to Saturday in bit 64. For example 65 (1 + 64) blanks Sunday
                            ' and Saturday and shows 月火水木金, while -1 from a null column gives
                            ' spaces only.
                            If (dayOfWeekInt And 1) = 0 Then
                                s &= "日"
                            Else
                                s &= "  "
                            End If
                            If (dayOfWeekInt And 2) = 0 Then
                                s &= "月"
                            Else
                                s &= "  "
                            End If
                            If (dayOfWeekInt And 4) = 0 Then
                                s &= "火"
                            Else
                                s &= "  "
                            End If
                            If (dayOfWeekInt And 8) = 0 Then
                                s &= "水"
                            Else
                                s &= "  "
                            End If
                            If (dayOfWeekInt And 16) = 0 Then
                                s &= "木"
                            Else
                                s &= "  "
                            End If
                            If (dayOfWeekInt And 32) = 0 Then
                                s &= "金"
                            Else
                                s &= "  "
                            End If
                            If (dayOfWeekInt And 64) = 0 Then
                                s &= "土"
                            Else
                                s &= "  "
                            End If
                        End If
                        s &= "|"

                        If startTimeOnly <> Nothing Then
                            s &= startTimeOnly.ToString("HH:mm") & "|"
                        Else
                            s &= "     |"
                        End If
                        If endTimeOnly <> Nothing Then
                            s &= endTimeOnly.ToString("HH:mm")
                        Else
                            s &= "     "
                        End If

                        s = s & "|" & drColor(i)

                        ' Fixed layout: code right-aligned in 10 characters, caption padded to 30
                        ' by MyString.PadRight, then period, days, times and color, separated by
                        ' "|". AddGoods relies on the code staying in the first 10 characters.
                        .ListBox1.Items.Add(dr(i)("MmtCode").ToString().PadLeft(10) & "|" & _
                                            MyString.PadRight(dr(i)("Caption").ToString(), 30) & "|" & _
                                            s)
                        ' A code that does not parse stores 0, which the digit lookup never
                        ' matches because it only searches for positive numbers.
                        Double.TryParse(dr(i)("MmtCode").ToString(), listIndex(i))
                    Next i
                End If
                If .ListBox1.Items.Count > 0 Then
                    .ListBox1.SelectedIndex = 0
                End If
            End If

            .ListBox1.Select()
            .ListBox1.Focus()
            .ShowDialog(owner)
        End With

        ' okFlag is set only by AddGoods, so every other way of closing returns 1 and leaves the
        ' caller's code unchanged.
        If okFlag = 1 Then
            code = SelectMmtCodeForm.code
            ShowForm = 0
        End If
    End Function
    ''' <summary>
    ''' Shared so the shared ShowForm and the instance handlers see the same values.
    ''' </summary>
    Private Shared okFlag As Integer = 0
    Private Shared code As Double = 0
    Private Shared listIndex As Double() = Nothing

    ''' <summary>
    ''' F1キーが押された
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F1Button_Click()
        ' F1 does the same as the add label, Return and double-click.
        AddGoods()
    End Sub

    ''' <summary>
    ''' F12キーが押された
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F12Button_Click()
        ' Closing here leaves okFlag at 0, so ShowForm reports a cancel.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Escキーが押された
    ''' </summary>
    ''' <remarks></remarks>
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
            ' The first 10 characters are the left-padded code written by ShowForm; TryParse
            ' accepts the leading spaces, so "        12" gives 12.
            Double.TryParse(ListBox1.SelectedItem.ToString().Substring(0, 10), code)
            okFlag = 1
            Me.Close()
        End If
    End Sub

    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        ' While shiftFlag is set, Return does nothing here.
        If e.KeyChar = ChrW(Keys.Return) Then
            'リターン
            If Not shiftFlag Then
                AddGoods()
            End If
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            'キャンセル
            Me.Close()
        ElseIf Not AscW(e.KeyChar) >= &H30 OrElse _
                        Not AscW(e.KeyChar) <= &H39 Then
            ' Any key outside '0' to '9' discards the partial number.
            listKey = ""
        Else
            ' Digits typed less than 2 seconds apart build one number: "1" then "2" within 2
            ' seconds gives listKey "12".
            If sw.ElapsedMilliseconds < 2000 Then
                'タイマーのカウントが2秒以内の時、連続入力する
                listKey = listKey & e.KeyChar
            Else
                'タイマーのカウントが2秒を超える時、連続入力をクリアする
                listKey = e.KeyChar
            End If
            Dim check As Integer = -1
            ' Only a positive number that fits in Integer is looked up, so "0" or an overflowing
            ' run of digits clears listKey and the next digit starts fresh. The first row whose
            ' code equals the number is selected; with no match the selection stays and listKey
            ' keeps growing.
            If Integer.TryParse(listKey, check) _
                        AndAlso check > 0 AndAlso _
                        listIndex IsNot Nothing AndAlso _
                        listIndex.Length > 0 Then
                For i As Integer = 0 To listIndex.Length - 1
                    If listIndex(i) = check Then
                        ListBox1.SelectedIndex = i
                        Exit For
                    End If
                Next i
            Else
                listKey = ""
            End If
            ' Restarting after each digit makes the 2-second window measure the gap between
            ' keystrokes, not the time since the first digit.
            sw.Reset()
            sw.Start()
        End If
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        AddGoods()
    End Sub

    Private Sub ListBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Enter
        ' Reset stops the stopwatch at zero, so the first digit after focus returns counts as
        ' inside the window and is appended to the now empty listKey.
        sw.Reset()
        listKey = ""
    End Sub

    Private Sub ListBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Leave
        sw.Reset()
        listKey = ""
    End Sub

End Class
