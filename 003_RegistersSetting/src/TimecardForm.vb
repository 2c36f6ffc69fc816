''' <summary>
''' Shows one user's punch times for a chosen month and copies them to the clipboard. On load it
''' opens the timecard and user data through DB, sets the picker to today and fills the combo box
''' with users active in the picked month. Picking a user or changing the date rebuilds the card.
''' Times are grouped by day, listed with the weekday in Label1, and written tab-separated into
''' TextBox1, which is then copied. A date change refreshes the user list before the card because
''' SetTimeCard reads the user code from the combo box text.
''' </summary>
Public Class TimecardForm

    Private Sub TimecardForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '初期処理
        DB.OpenTimecard()
        DB.OpenUser()
        '当月に設定
        DateTimePicker1.Value = Now
        SetUser()

    End Sub

    Private Sub TimecardForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' キーが押されたイベント
        If e.KeyCode = Keys.Escape Then
            '閉じる
            Me.Close()
        End If

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        SetTimeCard()
    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        SetUser()
        SetTimeCard()
    End Sub

    ''' <summary>
    ''' ユーザー一覧を設定します。
    ''' </summary>
    Private Sub SetUser()

        With Me

            'ラベルをクリア
            .Label1.Text = Nothing
            .TextBox1.Text = Nothing

            'データ取得
            Dim drowList As DataRow() = Nothing
            ' A nonzero result is treated as failure: the outputs are already cleared, but the
            ' combo box keeps its previous items because Clear comes later.
            If DB.GetUserInfo(drowList) <> 0 Then
                Return
            End If

            'コンボボックスに追加
            .ComboBox1.Items.Clear()
            If drowList IsNot Nothing AndAlso drowList.Length > 0 Then

                For ii As Integer = 0 To drowList.Length - 1

                    If drowList(ii)("RegisteredDay") IsNot DBNull.Value Then

                        '登録がある
                        Dim registeredDay As Date = CDate(drowList(ii)("RegisteredDay"))
                        ' Registration is moved back to the first of its month, so a user
                        ' registered on the 20th of March is listed for any picked day in March.
                        registeredDay = New Date(registeredDay.Year, registeredDay.Month, 1)

                        If drowList(ii)("DeleteDay") IsNot DBNull.Value Then

                            'ユーザーは削除されている
                            Dim deleteDay As Date = CDate(drowList(ii)("DeleteDay"))
                            ' Deletion is moved to the last day of its month: 2024-02-10 becomes
                            ' 2024-02-29, so the user is still listed for all of February.
                            deleteDay = New Date(deleteDay.Year, deleteDay.Month, Date.DaysInMonth(deleteDay.Year, deleteDay.Month))

                            ' Value.Date drops the picker's time of day so the last day of the
                            ' deletion month still passes; Value is compared with the midnight
                            ' start date.
                            If DateTimePicker1.Value >= registeredDay AndAlso DateTimePicker1.Value.Date <= deleteDay Then
                                ' Items read as "0042 Name"; SetTimeCard takes the first four
                                ' characters as the user code.
                                .ComboBox1.Items.Add(CInt(drowList(ii)("UserCode")).ToString("0000") & " " & drowList(ii)("UserName").ToString)
                            End If

                        Else

                            'ユーザーは削除されていない
                            If DateTimePicker1.Value >= registeredDay Then
                                .ComboBox1.Items.Add(CInt(drowList(ii)("UserCode")).ToString("0000") & " " & drowList(ii)("UserName").ToString)
                            End If

                        End If

                    Else

                        '登録がない

                        If drowList(ii)("DeleteDay") IsNot DBNull.Value Then

                            'ユーザーは削除されている
                            Dim deleteDay As Date = CDate(drowList(ii)("DeleteDay"))
                            deleteDay = New Date(deleteDay.Year, deleteDay.Month, Date.DaysInMonth(deleteDay.Year, deleteDay.Month))

                            ' With no registration date, only the deletion bound limits the month.
                            If DateTimePicker1.Value.Date <= deleteDay Then
                                .ComboBox1.Items.Add(CInt(drowList(ii)("UserCode")).ToString("0000") & " " & drowList(ii)("UserName").ToString)
                            End If

                        Else

                            'ユーザーは削除されていない
                            .ComboBox1.Items.Add(CInt(drowList(ii)("UserCode")).ToString("0000") & " " & drowList(ii)("UserName").ToString)

                        End If

                    End If

                Next

            End If

        End With

    End Sub

    ''' <summary>
    ''' タイムカードを出力します。
    ''' </summary>
    Private Sub SetTimeCard()

        Dim comboBoxText As String = ComboBox1.Text

        With Me

            'ラベルをクリア
            .Label1.Text = Nothing
            .TextBox1.Text = Nothing

            ' An empty or too short selection leaves the label and text box cleared.
            If comboBoxText Is Nothing OrElse comboBoxText.Length < 4 Then
                '空ならなにもしない
                Return
            End If

            'ユーザーコード取得
            Dim userCode As String = comboBoxText.Substring(0, 4)
            ' For example, a picked day in February 2024 gives "202402".
            Dim ymBase As String = DateTimePicker1.Value.ToString("yyyyMM")

            'データ取得
            Dim drowList As DataRow() = Nothing
            If DB.GetTimecard(userCode, ymBase, drowList) <> 0 Then
                Return
            End If

            If drowList Is Nothing OrElse drowList.Length <= 0 Then
                Return
            End If

            'カードを作成
            Dim syyyymmddhhnn As String = Nothing
            Dim dBase As Integer
            ' One slot per day of the month: for "202402", DaysInMonth(2024, 2) = 29, giving
            ' indices 0 to 28.
            Dim cardArr(Date.DaysInMonth(CInt(ymBase.Substring(0, 4)), CInt(ymBase.Substring(4, 2))) - 1) As String
            For ii As Integer = 0 To drowList.Length - 1

                ' For example, "202402051730" gives day "05", which is index 4, and time "17:30".
                syyyymmddhhnn = CDate(drowList(ii)("RecordTime")).ToString("yyyyMMddHHmm")
                dBase = CInt(syyyymmddhhnn.Substring(6, 2))

                If cardArr(dBase - 1) = Nothing Then
                    cardArr(dBase - 1) = syyyymmddhhnn.Substring(8, 2) & ":" & syyyymmddhhnn.Substring(10, 2)
                Else
                    ' Further punches on the same day are appended with tabs, in the order the
                    ' rows were returned.
                    cardArr(dBase - 1) = cardArr(dBase - 1) & vbTab & syyyymmddhhnn.Substring(8, 2) & ":" & syyyymmddhhnn.Substring(10, 2)
                End If

            Next

            'クリップボードに入れる
            For ii As Integer = 0 To cardArr.Length - 1

                If cardArr(ii) IsNot Nothing Then
                    ' This gives, for example, "02月05日(Mon) 08:55-17:30". A new DateTimeFormatInfo
                    ' is culture-independent, so ddd yields English abbreviations, and tabs become
                    ' hyphens for display.
                    .Label1.Text = .Label1.Text & ymBase.Substring(4, 2) & "月" & (ii + 1).ToString("00") & "日" & Date.ParseExact(ymBase & (ii + 1).ToString("00"), "yyyyMMdd", New System.Globalization.DateTimeFormatInfo).ToString("(ddd) ") & cardArr(ii).Replace(vbTab, "-")
                Else
                    .Label1.Text = .Label1.Text & ymBase.Substring(4, 2) & "月" & (ii + 1).ToString("00") & "日" & Date.ParseExact(ymBase & (ii + 1).ToString("00"), "yyyyMMdd", New System.Globalization.DateTimeFormatInfo).ToString("(ddd)")
                End If

                ' Empty days still add an empty line, so the copied text has one row per day and
                ' the punches of each day in tab-separated columns.
                .TextBox1.Text = .TextBox1.Text & cardArr(ii)
                ' No line break follows the last day.
                If ii < cardArr.Length - 1 Then
                    .Label1.Text = .Label1.Text & vbCrLf
                    .TextBox1.Text = .TextBox1.Text & vbCrLf
                End If

            Next

            .TextBox1.SelectAll()
            ' Copies the whole card text to the clipboard.
            Clipboard.SetDataObject(.TextBox1.SelectedText)

        End With

    End Sub

End Class
