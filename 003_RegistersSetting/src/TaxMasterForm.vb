''' <summary>
''' Edits a list of tax rates, each a start date and a percentage, in a working copy that reaches
''' the database only on registration. LoadInit reads the version and asks for edit mode for this
''' store and terminal. If either step fails it falls back to read-only mode with F10 disabled, and
''' Unload asks to leave edit mode. Rows from DB.GetTaxinfo are copied into the shared taxDR array,
''' which UpdateData and DeleteData change and UpdateListBoxFromDataRow redraws into ListBox1;
''' listIndex keeps each line's 1-based number for keyboard jumps. F10 sends the whole array through
''' Register, which stamps a new version and reloads, while Enter moves focus from list to date
''' picker to rate box, and Shift moves it back.
''' </summary>
Public Class TaxMasterForm
    Inherits BaseFButtonForm1

    ''' <summary>
    ''' Working copy of the tax rows; being Shared it outlives one form instance, and it is rebuilt
    ''' on load and after each successful registration.
    ''' </summary>
    Private Shared taxDR() As DataRow = Nothing
    ''' <summary>
    ''' Passed unchanged to every version and edit-mode call so they all refer to the same data set.
    ''' </summary>
    Private Shared ReadOnly versionType As Integer = 7

    ''' <summary>
    ''' Passed with editRegCode to SetEditOnStoreCodeRegCode and shown as "store-reg" in the
    ''' read-only status text.
    ''' </summary>
    Private Shared editStoreCode As Integer = 0 'status
    Private Shared editRegCode As Integer = 0 'status

    ' リストボックスの操作
    Private Shared listIndex() As Double = Nothing
    ''' <summary>
    ''' Digits typed into the list less than 2 seconds apart, parsed as a line number to jump to.
    ''' </summary>
    Private listKey As String = Nothing
    ''' <summary>
    ''' Measures the gap between digit keys; Reset zeroes it, so the first digit after a reset still
    ''' counts as under 2 seconds.
    ''' </summary>
    Private sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

    ''' <summary>
    ''' フォーム開始処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowForm(ByVal mainForm As System.Windows.Forms.Form)

        PutCloseNotify(True)

        ' Panel 1 carries per-action messages such as 登録完了, panel 2 the edit/read mode, so both
        ' start blank.
        WriteStatusBar(" ", System.Drawing.Color.Black, 1)

        WriteStatusBar(" ", System.Drawing.Color.Black, 2)

        ' Start on the list so digit keys and Enter work at once.
        Me.ActiveControl = ListBox1

        Show()

    End Sub

    ''' <summary>
    ''' 初期表示処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub LoadInit()

        Dim hasError As Integer = 0

        Try

            SetInitial(False)

            ' The F4 takeover of edit mode is offered only when the connect address equals the
            ' wait address.
            If Config.GetConnectAddress() = Config.GetWaitAddress() Then

                PutF4Text("編集モード移行")
                PutF4Enabled(True)

            End If

            PutF6Text("削除")
            PutF6Enabled(True)

            PutF10Text("登録")
            PutF10Enabled(True)

            PutF12Text("閉じる")

            ' エラーの場合、読み取りモードにする
            Dim version As Double = 0
            ' ret1 and ret2 start at -10, so a step that never ran shows as -10 in the status,
            ' e.g. "(3,-10)" when GetVersion returned 3.
            Dim ret1 As Integer = -10
            ret1 = DB.GetVersion(versionType, version)

            Dim ret2 As Integer = -10
            If ret1 = 0 Then
                ' Only asked for with a version that was read; the store and terminal numbers
                ' identify this client in the request.
                ret2 = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, version, Config.GetStoreNo(), Config.GetTerminalNo(), editStoreCode, editRegCode)
            End If

            ' Both must be 0 for edit mode; otherwise disabling F10 blocks registration, while
            ' browsing and local edits still work.
            If ret1 = 0 AndAlso ret2 = 0 Then

                WriteStatusBar("編集モード", System.Drawing.Color.Black, 2)
                Me.TitleColor = System.Drawing.SystemColors.ControlText
                PutF10Enabled(True)

            Else

                WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & "(" & ret1 & "," & ret2 & ")", System.Drawing.Color.Red, 2)
                Me.TitleColor = Color.Red
                PutF10Enabled(False)

                MsgBoxForm.ShowBox(Me, "読み取りモード", "参照などの読み取りはできますが" & vbNewLine & "登録などの更新作業はできません。" & vbNewLine & vbNewLine &
                                    "＊サーバにて「編集モード移行 F4」で解除できます。",
                                    "了解", 1, 0)

            End If

            ListBox1.Enabled = True

            taxDR = Nothing

            ' Each row is made by GetTaxInfoNewDR and filled through ItemArray, so taxDR holds
            ' fresh rows carrying the loaded values.
            Dim designateTaxDR() As DataRow = Nothing
            If DB.GetTaxinfo(designateTaxDR) = 0 Then
                If Not designateTaxDR Is Nothing AndAlso designateTaxDR.Length > 0 Then

                    ReDim taxDR(designateTaxDR.Length - 1)

                    For idx = 0 To designateTaxDR.Length - 1
                        DB.GetTaxInfoNewDR(taxDR(idx))
                        taxDR(idx).ItemArray = designateTaxDR(idx).ItemArray
                    Next

                End If
            End If

            ' 0 selects the first line.
            UpdateListBoxFromDataRow(0)

        Catch ex As Exception
            ' Any exception while loading closes the form.
            hasError = 1
        End Try

        If hasError <> 0 Then
            CloseForm()
        End If

    End Sub

    ''' <summary>
    ''' 画面が閉じた時に呼ばれる
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Unload()

        '編集モード解除
        If SendComEditStoreCodeRegCode.SetEditOffStoreCodeRegCode(versionType, Config.GetStoreNo(), Config.GetTerminalNo()) = 0 Then
            ' do nothing
        End If

    End Sub

#Region "ファンクションキー"

    ''' <summary>
    ''' ファンクションキー[F1]が押された時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F1Button_Click()

    End Sub

    ''' <summary>
    ''' ファンクションキー[F2]が押された時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F2Button_Click()

    End Sub

    ''' <summary>
    ''' ファンクションキー[F3]が押された時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F3Button_Click()

    End Sub

    ''' <summary>
    ''' ファンクションキー[F4]が押された時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F4Button_Click()
        ' Disabled while the dialog is open and re-enabled at the end whatever the answer.
        PutF4Enabled(False)

        If MsgBoxForm.ShowBox(Me, "編集モード", "編集モードへ移行しますか？", "移行", "取消", 0, 0) = 1 Then
            ' Stores zeros as the store/register pair before asking for edit mode again, which is
            ' how F4 takes edit mode over.
            DB.PutEditStoreCodeRegCode(versionType, 0, 0)

            Dim version As Double = 0
            Dim ret1 As Integer = -10
            ret1 = DB.GetVersion(versionType, version)

            Dim ret2 As Integer = -10
            If ret1 = 0 Then
                ret2 = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, version, Config.GetStoreNo(), Config.GetTerminalNo(), editStoreCode, editRegCode)
            End If

            ' Same decision as in LoadInit, but without the read-only message box.
            If ret1 = 0 AndAlso ret2 = 0 Then

                WriteStatusBar("編集モード", System.Drawing.Color.Black, 2)
                Me.TitleColor = System.Drawing.SystemColors.ControlText
                PutF10Enabled(True)

            Else

                WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & "(" & ret1 & "," & ret2 & ")", System.Drawing.Color.Red, 2)
                Me.TitleColor = Color.Red
                PutF10Enabled(False)

            End If

            ' Shown after either outcome; the status bar tells which one happened.
            MsgBoxForm.ShowBox(Me, "編集モード", "完了しました", "了解", 0, 0)
        End If
        PutF4Enabled(True)
    End Sub

    ''' <summary>
    ''' ファンクションキー[F5]が押された時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F5Button_Click()

    End Sub

    ''' <summary>
    ''' ファンクションキー[F6]が押された時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F6Button_Click()
        ' 削除確認
        If MsgBoxForm.ShowBox(Me, "削除確認", "削除しますか？", "いいえ", "はい", 0, 0) = 2 Then

            ' ShowBox returns 2 for the second button, here はい (yes).
            DeleteData()

        End If
    End Sub

    ''' <summary>
    ''' ファンクションキー[F7]が押された時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F7Button_Click()

    End Sub

    ''' <summary>
    ''' ファンクションキー[F8]が押された時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F8Button_Click()

    End Sub

    ''' <summary>
    ''' ファンクションキー[F9]が押された時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F9Button_Click()

    End Sub

    ''' <summary>
    ''' ファンクションキー[F10]が押された時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F10Button_Click()

        ' An empty or missing array is never registered.
        If Not taxDR Is Nothing AndAlso taxDR.Length > 0 Then

            ' 2 is the second button, 登録.
            If MsgBoxForm.ShowBox(Me, "登録", "登録しますか？", "取消", "登録", 1, 0) = 2 Then

                Register()

            End If
        End If
    End Sub

    ''' <summary>
    ''' ファンクションキー[F11]が押された時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F11Button_Click()

    End Sub

    ''' <summary>
    ''' ファンクションキー[F12]が押された時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F12Button_Click()

        ' Here はい is the first button, so 1 confirms closing.
        If MsgBoxForm.ShowBox(Me, "税率登録", "閉じますか？", "はい", "いいえ", 0, 0) = 1 Then

            CloseForm()

        End If

    End Sub

#End Region

    ''' <summary>
    ''' データ登録処理
    ''' </summary>
    Public Function Register() As Integer

        ' The whole array is written in one call; only on success is the version stamped with the
        ' current time as 14 digits, yyyyMMddHHmmss.
        If DB.PutTaxInfo(taxDR) = 0 Then

            DB.PutVersion(versionType, Now.ToString("yyyyMMddHHmmss"))

            WriteStatusBar("登録完了", System.Drawing.Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "登録", "完了しました", "了解", 0, 0)

            ' Reload from the database so taxDR matches what was saved, then reselect the first
            ' line.
            taxDR = Nothing

            Dim designateTaxDR() As DataRow = Nothing
            If DB.GetTaxinfo(designateTaxDR) = 0 Then
                If Not designateTaxDR Is Nothing AndAlso designateTaxDR.Length > 0 Then

                    ReDim taxDR(designateTaxDR.Length - 1)

                    For idx = 0 To designateTaxDR.Length - 1
                        DB.GetTaxInfoNewDR(taxDR(idx))
                        taxDR(idx).ItemArray = designateTaxDR(idx).ItemArray
                    Next

                End If
            End If

            UpdateListBoxFromDataRow(0)

        Else

            ' On failure taxDR keeps the unsaved edits, so the user can try again.
            WriteStatusBar("登録失敗", System.Drawing.Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "登録", "失敗しました", "了解", 0, 0)

        End If

    End Function

    ''' <summary>
    ''' 選択した税率を入力欄に反映する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex >= 0 Then
            If Not listIndex Is Nothing AndAlso listIndex.Length > 0 AndAlso ListBox1.SelectedIndex <= listIndex.Length Then
                Dim idx = ListBox1.SelectedIndex
                ' List index equals array index because UpdateListBoxFromDataRow adds one line per
                ' row in array order.
                DateTimePicker1.Value = taxDR(idx).Item("StartPeriod")
                ' The rate starts after 23 characters, the date padded to 20 plus " | ", when the
                ' date text fits in 20; e.g. "10.00%" with its padding trimmed.
                DigitTextBox1.Value = ListBox1.Items(idx).ToString.Substring(23).TrimEnd
            End If
        End If

        WriteStatusBar(" ", System.Drawing.Color.Black, 1)
    End Sub

    ''' <summary>
    ''' リストボックスのキー入力処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        ' A non-digit ends number entry and goes to the shared Enter/Esc handling as the list
        ' (type 1).
        If e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then

            sw.Reset()
            listKey = ""

            InputBox_KeyPress(1, e)

        Else

            ' E.g. "1" then "2" under 2 seconds apart gives "12" and selects the line numbered 12
            ' (index 11); after a longer pause, "2" starts over.
            If sw.ElapsedMilliseconds < 2000 Then
                listKey &= e.KeyChar
            Else
                listKey = e.KeyChar
            End If

            Dim iKey As Integer = -1

            ' A value of 0, a number too large for Integer or an empty list clears the buffer; a
            ' number with no matching line keeps it.
            If Integer.TryParse(listKey, iKey) AndAlso iKey > 0 AndAlso Not listIndex Is Nothing AndAlso listIndex.Length > 0 Then

                For i = 0 To listIndex.Length - 1
                    If listIndex(i) = iKey Then
                        ListBox1.SelectedIndex = i
                        Exit For
                    End If
                Next

            Else

                listKey = ""

            End If
            ' The 2-second window now counts from this key.
            sw.Reset()
            sw.Start()
        End If

        WriteStatusBar(" ", System.Drawing.Color.Black, 1)
    End Sub

    ''' <summary>
    ''' リストボックスフォーカス取得処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Enter
        ' Entering or leaving the list always starts number entry fresh.
        sw.Reset()
        listKey = ""

        WriteStatusBar(" ", System.Drawing.Color.Black, 1)
    End Sub

    ''' <summary>
    ''' リストボックスフォーカス喪失処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Leave
        sw.Reset()
        listKey = ""

        WriteStatusBar(" ", System.Drawing.Color.Black, 1)
    End Sub

    ''' <summary>
    ''' 日付入力でキー入力された時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DateTimePicker1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        InputBox_KeyPress(2, e)
    End Sub

    ''' <summary>
    ''' Enter キーを押した時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter
        ' Enter in the rate box is handled as type 3.
        InputBox_KeyPress(3)
    End Sub

    ''' <summary>
    ''' TextBox イベント(KeyPress)
    ''' </summary>
    ''' <param name="type"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        WriteStatusBar(" ", System.Drawing.Color.Black, 1)

        ' Enter and Esc are marked handled so the control's own handling is skipped; only Enter
        ' moves on.
        If e.KeyChar = Chr(13) OrElse e.KeyChar = Chr(27) Then

            e.Handled = True

            If e.KeyChar = Chr(13) Then

                InputBox_KeyPress(type)

            End If

        End If

    End Sub

    ''' <summary>
    ''' type names the control where Enter was pressed: 1 list, 2 date picker, 3 rate box; with
    ''' ShiftKey set, focus goes back instead, and from the list it stays put.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)

        WriteStatusBar(" ", System.Drawing.Color.Black, 1)

        If type = 1 Then

            If Not ShiftKey Then
                DateTimePicker1.Select()
                DateTimePicker1.Focus()
            End If

        ElseIf type = 2 Then

            If Not ShiftKey Then
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
            Else
                ListBox1.Select()
                ListBox1.Focus()
            End If

        ElseIf type = 3 Then

            If Not ShiftKey Then

                ' Enter in the rate box stores the date and rate into taxDR; nothing reaches the
                ' database until F10.
                UpdateData()

            Else

                Me.DateTimePicker1.Select()
                Me.DateTimePicker1.Focus()

            End If

        End If

    End Sub

    ''' <summary>
    ''' リストボックス更新処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateListBoxFromDataRow(ByVal idx As Integer)

        ListBox1.Items.Clear()

        listIndex = Nothing
        If Not taxDR Is Nothing AndAlso taxDR.Length > 0 Then
            ' listIndex(i) holds i + 1, the 1-based number typed to jump to that line.
            ReDim listIndex(taxDR.Length - 1)

            For i = 0 To taxDR.Length - 1
                ' TaxPercent is stored as a fraction and shown times 100, so 0.1 shows as
                ' "10.00%".
                ListBox1.Items.Add(CDate(taxDR(i).Item("StartPeriod")).ToString("yyyy/MM/dd(ddd) HH:mm").PadLeft(20) & " | " & MyString.PadRight((CDbl(taxDR(i).Item("TaxPercent")) * 100D).ToString("0.00") & "%", 20))
                listIndex(i) = i + 1
            Next

            ListBox1.Select()

            If ListBox1.Items.Count > 0 Then
                ' An idx of 0, a negative one or one past the end falls back to the first line.
                If idx > 0 AndAlso idx < ListBox1.Items.Count Then
                    ListBox1.SelectedIndex = idx
                Else
                    ListBox1.SelectedIndex = 0
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' データ更新処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateData()
        Dim selectDateTime As Date = Nothing

        If Not DateTimePicker1.Value = Nothing Then

            Dim exist As Boolean = False

            If Not taxDR Is Nothing AndAlso taxDR.Length > 0 Then

                For Each row In taxDR

                    ' A row whose start date equals the picker value exactly is updated in place
                    ' rather than added again.
                    If CDate(row.Item("StartPeriod")) = DateTimePicker1.Value Then

                        ' The input is a percent: 8 is stored as 0.08, here as text.
                        row.Item("TaxPercent") = (CDbl(DigitTextBox1.Value) / 100D).ToString()

                        exist = True

                        Exit For

                    End If

                Next row

            End If

            If exist = False Then

                Dim row As DataRow = Nothing

                If DB.GetTaxInfoNewDR(row) = 0 AndAlso Not row Is Nothing Then

                    row.Item("StartPeriod") = DateTimePicker1.Value
                    row.Item("TaxPercent") = CDbl(DigitTextBox1.Value) / 100D

                    If Not taxDR Is Nothing AndAlso taxDR.Length > 0 Then
                        ' Grows the array by one; new rows go last, so the list shows them last,
                        ' not in date order.
                        ReDim Preserve taxDR(taxDR.Length)
                        taxDR(taxDR.Length - 1) = row
                    Else
                        ' First row when the array was empty or missing.
                        ReDim taxDR(0)
                        taxDR(0) = row
                    End If

                End If

            End If

            ' Rebuilds the list and keeps the current selection where that index still exists.
            UpdateListBoxFromDataRow(ListBox1.SelectedIndex)

        End If

    End Sub

    ''' <summary>
    ''' データ削除処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeleteData()

        If Not DateTimePicker1.Value = Nothing Then

            If Not taxDR Is Nothing AndAlso taxDR.Length > 0 Then

                For idx = 0 To taxDR.Length - 1

                    ' Only the first row with exactly this start date is removed.
                    If CDate(taxDR(idx).Item("StartPeriod")) = DateTimePicker1.Value Then

                        MyArray.ArrayRemove(taxDR, idx)

                        Exit For

                    End If

                Next

            End If

            ' If the old index is now past the end, the selection falls back to the first line.
            UpdateListBoxFromDataRow(ListBox1.SelectedIndex)

        End If

    End Sub

End Class
