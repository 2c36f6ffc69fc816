Option Explicit On

''' <summary>
''' Input screen for the liquor reports. The calculation passes store per-department and per-goods
''' figures, and PrintOut turns them into the sales volume report or the receipt list.
''' </summary>
Public Class Report3InputForm
    Inherits BaseFButtonForm1

#Region "フィールド"
    ''' <summary>
    ''' 商品マスタよりデータ取得用
    ''' </summary>
    ''' <remarks></remarks>
    Private listKey1 As String = Nothing
    ''' <summary>
    ''' 商品マスタよりデータ取得用
    ''' ストップウォッチ（listKeyの解除タイミングを調節する）
    ''' </summary>
    ''' <remarks></remarks>
    Private sw1 As Stopwatch = Stopwatch.StartNew()
    ''' <summary>
    ''' 商品マスタよりデータ取得用
    ''' </summary>
    ''' <remarks></remarks>
    Private listKey2 As String = Nothing
    ''' <summary>
    ''' 商品マスタよりデータ取得用
    ''' ストップウォッチ（listKeyの解除タイミングを調節する）
    ''' </summary>
    ''' <remarks></remarks>
    Private sw2 As Stopwatch = Stopwatch.StartNew()
#End Region

#Region "プロパティ"
    ''' <summary>
    ''' The entry at index i holds the department code of ComboBox1 item i. It is Shared and is
    ''' rebuilt by SetSection.
    ''' </summary>
    Private Shared listIndex1 As Double() = Nothing
#End Region

#Region "プロパティ"
    ''' <summary>
    ''' The entry at index i holds the department code of ComboBox3 item i.
    ''' </summary>
    Private Shared listIndex2 As Double() = Nothing
#End Region

    ''' <summary>
    ''' フォームの表示処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowForm(ByVal mainForm As Form)

        ' ステータスバーの設定
        Me.PutCloseNotify(True) ' 最後に閉じたフォームを通知する場合True
        Me.WriteStatusBar(" ", Color.Black, 1) ' 1行目
        Me.WriteStatusBar(" ", Color.Black, 2) ' 2行目
        ' フォームタイトルの設定
        Me.Title = "受払報告書画面"

        ' 部門の設定
        Call SetSection()

        ' RadioButton1 is the starting choice, so F10 and F11 work at once with the sales volume
        ' report. F9 does nothing until RadioButton3, RadioButton4 or RadioButton5 is chosen, and
        ' F5 does nothing until RadioButton4 is chosen.
        RadioButton1.Checked = True

        ' Defaults to the last completed April-to-March year. Example: in February 2024 it gives
        ' 2022/04 to 2023/03; in May 2024 it gives 2023/04 to 2024/03.
        If Now.Month < 4 Then
            DateTimePicker1.Value = New Date(Now.Year - 2, 4, 1)
            DateTimePicker2.Value = New Date(Now.Year - 1, 3, 31)
            ' DateTimePicker3 gets the same end date as DateTimePicker2. PrintOut never reads it.
            ' Only the two calculation passes turn it into a month-end date, dayTo3.
            DateTimePicker3.Value = New Date(Now.Year - 1, 3, 31)
        Else
            DateTimePicker1.Value = New Date(Now.Year - 1, 4, 1)
            DateTimePicker2.Value = New Date(Now.Year, 3, 31)
            DateTimePicker3.Value = New Date(Now.Year, 3, 31)
        End If

        ' データ交換をしないコントロールでエラーチェックを行うため、開始コントロールの設定
        ComboBox2.Select()
        ' Setting ActiveControl as well as calling Select makes ComboBox2 the focused control once
        ' the form is shown. Enter navigation therefore starts at the head of its chain.
        Me.ActiveControl = ComboBox2

        ' フォームを表示
        Me.Show()

    End Sub

    ''' <summary>
    ''' フォームのロード完了後の初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub LoadInit()

        Const PROCESS_NAME As String = "フォームロード完了後"
        Const PROCESS_ID As Integer = 0

        ' If any of these setup calls throws, the form is closed. It is not left open with partly
        ' set function keys.
        Try
            ' 初期設定
            Me.SetInitial(False)

            ' These texts override the designer's function-key labels, so F9 shows "計算1" rather
            ' than "棚卸入力".
            Me.PutF5Text("計算2")
            ' F5 is enabled whatever the output choice. F5Button_Click itself ignores the key
            ' unless RadioButton4 is checked.
            Me.PutF5Enabled(True)

            Me.PutF8Text("印刷クリア")
            Me.PutF8Enabled(True)
            ' F9 serves all three calculation choices, RadioButton3 to RadioButton5. F5 serves
            ' only the fixed-month pass under RadioButton4.
            Me.PutF9Text("計算1")
            Me.PutF9Enabled(True)
            ' F10 and F11 share PrintOut and differ only in the flag they pass: 0 for preview, 1
            ' for print. Both act only for RadioButton1 or RadioButton2.
            Me.PutF10Text("プレビュー")
            Me.PutF10Enabled(True)
            Me.PutF11Text("印刷")
            Me.PutF11Enabled(True)
            Me.PutF12Text("閉じる")
        Catch ex As Exception
            ' エラー発生、終了
            Call Me.CloseForm()
        End Try

    End Sub

    ''' <summary>
    ''' F1 to F4, F6 and F7 are overridden with empty bodies, so pressing them on this screen has no
    ''' effect.
    ''' </summary>
    Protected Overrides Sub F1Button_Click()
        Const PROCESS_NAME As String = "F1キー押下時処理"
    End Sub

    Protected Overrides Sub F2Button_Click()
        Const PROCESS_NAME As String = "F2キー押下時処理"
    End Sub

    Protected Overrides Sub F3Button_Click()
        Const PROCESS_NAME As String = "F3キー押下時処理"
    End Sub

    Protected Overrides Sub F4Button_Click()
        Const PROCESS_NAME As String = "F4キー押下時処理"
    End Sub

    ''' <summary>
    ''' With RadioButton4 checked, after one confirmation, this runs the per-goods month pass for
    ''' four fixed months, each month separately.
    ''' </summary>
    Protected Overrides Sub F5Button_Click()
        Const PROCESS_NAME As String = "F5キー押下時処理"

        ReceiptCom.FinishControl()

        ' With any other output choice, F5 returns at once with no message and no confirmation.
        If RadioButton4.Checked Then
            ' A result of 2 means the second button, "はい", was chosen.
            If MsgBoxForm.ShowBox(Me, "計算", "実行しますか？", "いいえ", "はい", 0, 0) = 2 Then
                ' The four months are run one after another, and each PrePrintOut1 call opens and
                ' closes its own progress form. Cancelling inside one call only ends that month,
                ' and the next call still runs. The date pickers are ignored here, but the
                ' department range comes from ComboBox1 and ComboBox3.
                Dim dayFrom1 As New DateTime(2012, 11, 1)
                Me.PrePrintOut1(dayFrom1)
                dayFrom1 = New DateTime(2012, 12, 1)
                Me.PrePrintOut1(dayFrom1)
                dayFrom1 = New DateTime(2013, 1, 1)
                Me.PrePrintOut1(dayFrom1)
                dayFrom1 = New DateTime(2013, 2, 1)
                Me.PrePrintOut1(dayFrom1)
            End If
        End If
    End Sub

    Protected Overrides Sub F6Button_Click()
        Const PROCESS_NAME As String = "F6キー押下時処理"
    End Sub

    Protected Overrides Sub F7Button_Click()
        Const PROCESS_NAME As String = "F7キー押下時処理"
    End Sub

    Protected Overrides Sub F8Button_Click()
        Const PROCESS_NAME As String = "F8キー押下時処理"

        ' 印刷クリア
        PrinterSub.PrnCanSub(Me, Config.GetOutSaleSlipPrinter)
    End Sub

    ''' <summary>
    ''' RadioButton3 and RadioButton4 run PrePrintOut; RadioButton5 runs PrePrintOutTorrenia. The
    ''' other choices do nothing here.
    ''' </summary>
    Protected Overrides Sub F9Button_Click()
        Const PROCESS_NAME As String = "F9キー押下時処理"

        ' Both called methods read the radio buttons again themselves. PrePrintOut stops unless
        ' RadioButton3 or RadioButton4 is checked, and PrePrintOutTorrenia stops unless
        ' RadioButton5 is checked.
        If RadioButton3.Checked OrElse RadioButton4.Checked Then
            ' 集計処理
            Me.PrePrintOut()
        ElseIf RadioButton5.Checked Then
            Me.PrePrintOutTorrenia()
        End If
    End Sub

    Protected Overrides Sub F10Button_Click()
        Const PROCESS_NAME As String = "F10キー押下時処理"

        If RadioButton1.Checked OrElse RadioButton2.Checked Then
            ' A flag of 0 previews and 1 prints. It is passed straight on to the printer class.
            Me.PrintOut(0)
        End If
    End Sub

    Protected Overrides Sub F11Button_Click()
        Const PROCESS_NAME As String = "F11キー押下時処理"

        If RadioButton1.Checked OrElse RadioButton2.Checked Then
            ' "印刷" is the second button, so a result of 2 prints. Any other result leaves nothing
            ' sent to the printer.
            If MsgBoxForm.ShowBox(Me, "確認", "印刷しますか？", "取消", "印刷", 0, 0) = 2 Then
                Me.PrintOut(1)
            End If
        End If
    End Sub

    Protected Overrides Sub F12Button_Click()
        Const PROCESS_NAME As String = "F12キー押下時処理"

        ' Here the confirming button is listed first and the result is tested against
        ' DialogResult.OK, which is 1. The other prompts list it second and test for 2.
        If MsgBoxForm.ShowBox(Me, "確認", "閉じますか？", "はい", "いいえ", 0, 0) = DialogResult.OK Then
            CloseForm()
        End If
    End Sub

    Private Sub ReportInputForm_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        Me.WriteStatusBar(" ", Color.Black, 2)
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        ' Type 1 is ComboBox2. Enter there moves to whichever radio button is checked.
        Call InputBox_KeyPress(1, e)
    End Sub
    ''' <summary>
    ''' RadioButton3 to RadioButton5 are not wired here, so Enter on them does not move focus.
    ''' </summary>
    Private Sub RadioButton_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress, RadioButton1.KeyPress
        ' Both radio buttons share type 2, so Enter moves to DateTimePicker1 and Shift+Enter moves
        ' to ComboBox2, whichever radio button has focus.
        Call InputBox_KeyPress(2, e)
    End Sub
    ''' <summary>
    ''' The two date pickers are types 3 and 4 in the focus chain. DateTimePicker3 has no handler
    ''' and is skipped.
    ''' </summary>
    Private Sub DateTimePicker1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        Call InputBox_KeyPress(3, e)
    End Sub
    Private Sub DateTimePicker2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker2.KeyPress
        Call InputBox_KeyPress(4, e)
    End Sub

#Region "コンボボックス処理"
    ''' <summary>
    ''' Type-ahead by department code. Digits typed less than 2000 ms apart build one number, and
    ''' the item with that code is selected. Example: "1" then "2" selects code 12.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' The shared handler runs first, so Enter moves focus to ComboBox3 and Escape is
        ' swallowed. The empty Enter and Escape branches below keep those two keys out of the
        ' digit buffer.
        Call InputBox_KeyPress(5, e)

        If e.KeyChar = ChrW(Keys.Enter) Then
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
        Else
            ' Any non-digit, Backspace included, clears the whole buffer instead of removing one
            ' digit. The next digit then starts a new code.
            If e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
                sw1.Reset()
                listKey1 = ""
            Else
                ' Reset also stops the stopwatch, so after Enter, Leave or a non-digit the elapsed
                ' time stays 0. The next digit is then appended to the empty buffer, which is the
                ' same as starting afresh.
                If sw1.ElapsedMilliseconds < 2000 Then
                    ' The gap is measured from the previous digit because the stopwatch is
                    ' restarted after each one. Example: "1", then "2" after 1500 ms, gives "12".
                    ' A "3" typed 2500 ms after that starts over as "3".
                    listKey1 = listKey1 + e.KeyChar
                Else
                    listKey1 = e.KeyChar
                End If

                ' The -1 start value is overwritten by TryParse, which leaves 0 when parsing
                ' fails. The ivicode > 0 test therefore rejects failed parses too.
                Dim ivicode As Integer = -1
                ' Zero, non-numeric input and numbers too large for Integer clear the buffer. A
                ' valid number with no matching code is kept, and the selection is left as it was.
                If Integer.TryParse(listKey1, ivicode) AndAlso ivicode > 0 AndAlso listIndex1 IsNot Nothing AndAlso listIndex1.Length > 0 Then

                    ' The search is linear, and the first index with an equal code wins. If two
                    ' items share a code, only the earlier one can be reached by typing.
                    For i As Integer = 0 To listIndex1.Length - 1
                        ' Codes that failed to parse are stored as 0 and can never match, because
                        ' only positive input gets this far.
                        If listIndex1(i) = ivicode Then
                            ' Setting SelectedIndex moves the combo to the matched department at
                            ' once. The typed digits are never shown in the box, because the key
                            ' is marked handled below.
                            ComboBox1.SelectedIndex = i
                            Exit For
                        End If
                    Next
                Else
                    ' Examples that end up here: "0" fails ivicode > 0, and "99999999999"
                    ' overflows Integer. Either way the buffer is emptied so the next digit starts
                    ' fresh.
                    listKey1 = ""
                End If

                ' The restart happens after every digit, matched or not. A kept but unmatched
                ' buffer can still grow within the next 2000 ms.
                sw1.Reset()
                sw1.Start()
            End If

            ' Handled stops the combo box's own first-letter search from also changing the
            ' selection.
            e.Handled = True
        End If
    End Sub

    Private Sub ComboBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Enter
        ' The hand cursor shows only while this combo has focus. Leave puts back the default
        ' cursor.
        Me.Cursor = Cursors.Hand

        ' Entering the combo always starts an empty buffer, so digits typed on an earlier visit
        ' are never joined to new ones.
        sw1.Reset()
        listKey1 = ""

    End Sub

    Private Sub ComboBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Leave
        sw1.Reset()
        listKey1 = ""

        Me.Cursor = Cursors.Default
    End Sub
#End Region


    Private Sub ComboBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' ComboBox3 repeats ComboBox1's type-ahead with its own buffer, stopwatch and listIndex2.
        ' It is type 6, so Enter here starts a preview.
        Call InputBox_KeyPress(6, e)

        If e.KeyChar = ChrW(Keys.Enter) Then
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
        Else
            If e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
                sw2.Reset()
                listKey2 = ""
            Else
                If sw2.ElapsedMilliseconds < 2000 Then
                    listKey2 = listKey2 + e.KeyChar
                Else
                    listKey2 = e.KeyChar
                End If

                Dim ivicode As Integer = -1
                ' The rules match ComboBox1: only a positive Integer is looked up, the first
                ' matching index wins, and anything else clears listKey2.
                If Integer.TryParse(listKey2, ivicode) AndAlso ivicode > 0 AndAlso listIndex2 IsNot Nothing AndAlso listIndex2.Length > 0 Then

                    For i As Integer = 0 To listIndex2.Length - 1
                        If listIndex2(i) = ivicode Then
                            ComboBox3.SelectedIndex = i
                            Exit For
                        End If
                    Next
                Else
                    listKey2 = ""
                End If

                sw2.Reset()
                sw2.Start()
            End If

            e.Handled = True
        End If
    End Sub
    Private Sub ComboBox3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.Enter
        Me.Cursor = Cursors.Hand

        sw2.Reset()
        listKey2 = ""

    End Sub

    Private Sub ComboBox3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.Leave
        sw2.Reset()
        listKey2 = ""

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' KeyPressイベントでエンター時の処理
    ''' </summary>
    ''' <param name="type">区分（1:店コードコンボボックス 2:出力対象ラジオボタン 3:棚卸日</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As KeyPressEventArgs)
        ' Escape is consumed but moves nothing. Only Enter reaches the focus routine. Marking
        ' either key handled keeps the focused control from acting on it itself.
        If e.KeyChar = ChrW(Keys.Enter) OrElse e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            If e.KeyChar = ChrW(Keys.Enter) Then
                InputBox_KeyPress(type)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Enter moves focus forward through ComboBox2, the checked radio button, DateTimePicker1,
    ''' DateTimePicker2, ComboBox1, ComboBox3 and then preview. With Shift held it moves back one
    ''' step. DateTimePicker3 is not in this chain.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)
        ' Shift+Enter on ComboBox2, type 1, does nothing, because ComboBox2 is the first field of
        ' the chain.
        If type = 1 Then
            If Not Me.ShiftKey Then
                If RadioButton2.Checked Then
                    RadioButton2.Focus()
                    RadioButton2.Select()
                Else
                    RadioButton1.Focus()
                    RadioButton1.Select()
                End If
            End If
        ElseIf type = 2 Then
            If Not Me.ShiftKey Then
                DateTimePicker1.Focus()
                DateTimePicker1.Select()
            Else
                ' Moving back to ComboBox2 happens only while it is visible. Otherwise focus stays
                ' on the radio button.
                If ComboBox2.Visible Then
                    ComboBox2.Focus()
                    ComboBox2.Select()
                End If
            End If

        ElseIf type = 3 Then
            If Not Me.ShiftKey Then
                DateTimePicker2.Focus()
                DateTimePicker2.Select()
            Else
                If RadioButton2.Checked Then
                    RadioButton2.Focus()
                    RadioButton2.Select()
                Else
                    RadioButton1.Focus()
                    RadioButton1.Select()
                End If
            End If

        ElseIf type = 4 Then
            If Not Me.ShiftKey Then
                ComboBox1.Focus()
                ComboBox1.Select()
            Else
                DateTimePicker1.Focus()
                DateTimePicker1.Select()
            End If
        ElseIf type = 5 Then
            If Not Me.ShiftKey Then
                ComboBox3.Focus()
                ComboBox3.Select()
            Else
                DateTimePicker2.Focus()
                DateTimePicker2.Select()
            End If
        ElseIf type = 6 Then
            If Not Me.ShiftKey Then
                ' Enter on the last field starts a preview, which acts only when RadioButton1 or
                ' RadioButton2 is checked.
                Call F10Button_Click()
            Else
                ComboBox1.Focus()
                ComboBox1.Select()
            End If
        End If
    End Sub

    ''' <summary>
    ''' 店名コンボボックスの項目を設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetStore()
        ' The combo box is enabled only when there is more than one store. Item 0 is "共通価格", so
        ' store i sits at index i + 1.
        Dim drsStore() As DataRow = Nothing
        ' The combo is changed only when GetStoreName returns 0. Any other result leaves its items
        ' and enabled state as they were.
        If DB.GetStoreName(drsStore) = 0 Then

            ComboBox2.Items.Clear()
            ComboBox2.Enabled = False
            ' With a single store the combo ends up empty and disabled. Store names are added in
            ' the order of the returned rows.
            If drsStore IsNot Nothing AndAlso drsStore.Length > 1 Then
                ComboBox2.Enabled = True
                ComboBox2.Items.Add("共通価格")
                For i As Integer = 0 To drsStore.Length - 1
                    ComboBox2.Items.Add(drsStore(i)("StoreName"))
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' 部門コンボボックスの項目を設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetSection()
        ' When the config maximum is positive, only departments within the configured minimum and
        ' maximum are listed. The calculation and print methods apply the same filter so that
        ' their indices match these items.
        listIndex1 = Nothing
        ' Both lookup arrays are reset before reloading. An empty or missing section result leaves
        ' them Nothing, and the key handlers then skip the lookup.
        listIndex2 = Nothing

        Dim drsSection() As DataRow = Nothing
        ' A positive configured maximum switches to the range query with the configured minimum
        ' and maximum. Each method that rebuilds the section list makes this same choice.
        If Config.GetLiqSecMax > 0 Then
            DB.GetLiquorSectionInfo0(drsSection, Config.GetLiqSecMin, Config.GetLiqSecMax)
        Else
            DB.GetLiquorSectionInfo(drsSection)
        End If
        If drsSection IsNot Nothing AndAlso drsSection.Length > 0 Then
            ' Both arrays get one entry per section row, keeping index i aligned with combo item i
            ' in both combos.
            ReDim listIndex1(drsSection.Length - 1)
            ReDim listIndex2(drsSection.Length - 1)
            For i As Integer = 0 To drsSection.Length - 1
                ' The item text holds the code right-aligned in 10 characters, then " | ", then
                ' the name padded to 20. Example: code 12 shows as eight spaces, "12 | ", then the
                ' name. Type-ahead compares against listIndex1 and listIndex2, not against this
                ' text.
                ComboBox1.Items.Add(drsSection(i)("SectionCode").ToString.PadLeft(10) & " | " & MyString.PadRight(drsSection(i)("SectionName").ToString, 20))
                ComboBox3.Items.Add(drsSection(i)("SectionCode").ToString.PadLeft(10) & " | " & MyString.PadRight(drsSection(i)("SectionName").ToString, 20))
                ' A code that fails to parse leaves 0 in the lookup array.
                Double.TryParse(drsSection(i)("SectionCode").ToString, listIndex1(i))
                Double.TryParse(drsSection(i)("SectionCode").ToString, listIndex2(i))
            Next

            ' The default range runs from the first department to the last.
            ComboBox1.SelectedIndex = 0
            ComboBox3.SelectedIndex = ComboBox3.Items.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Stock-volume pass, run for RadioButton5 only. For each section in the chosen range it sums
    ''' capacity times stock at the end of the last month, then rewrites the stored report row. The
    ''' first value returned by GetReport is kept, so only the stock volume changes.
    ''' </summary>
    Private Sub PrePrintOutTorrenia()
        Dim storeNo As Integer = Config.GetStoreNo

        Dim iTarget As Integer = 0
        ' All five radio buttons are tested even though only RadioButton5 continues. With none
        ' checked, a message asks for an output choice.
        If RadioButton1.Checked = True Then
            iTarget = 1
        ElseIf RadioButton2.Checked = True Then
            iTarget = 2
        ElseIf RadioButton3.Checked = True Then
            iTarget = 3
        ElseIf RadioButton4.Checked = True Then
            iTarget = 4
        ElseIf RadioButton5.Checked = True Then
            iTarget = 5
        Else
            MsgBoxForm.ShowBox(Me, "出力対象", "出力対象を選択してください", "了解", MsgBoxForm.Icons.Information, 0)
            Exit Sub
        End If

        ' Any choice other than RadioButton5 returns silently. F9 only calls this method when
        ' RadioButton5 is checked.
        If iTarget <> 5 Then Return

        ' The period runs from the first day of the DateTimePicker1 month to the last day of the
        ' DateTimePicker2 month. Example: 2023/04 to 2024/03 gives 2023/04/01 to 2024/03/31, and
        ' 2024/02 ends on 02/29.
        Dim dayFrom As New Date(DateTimePicker1.Value.Year, DateTimePicker1.Value.Month, 1)
        Dim dayTo As New Date(DateTimePicker2.Value.Year, DateTimePicker2.Value.Month, 1)
        Dim dayTo3 As New Date(DateTimePicker3.Value.Year, DateTimePicker3.Value.Month, 1)
        dayTo = dayTo.AddMonths(1).AddDays(-1)
        dayTo3 = dayTo3.AddMonths(1).AddDays(-1)

        ' A single month is the shortest period allowed. DateTimePicker3 is not checked against
        ' the other two.
        If dayFrom > dayTo Then
            MsgBoxForm.ShowBox(Me, "出力期間", "出力期間を設定してください", "了解", MsgBoxForm.Icons.Information, 0)
            Exit Sub
        End If

        Dim sectionCodeFrom As Integer
        Dim sectionCodeTo As Integer

        ' These are combo indices, not section codes. They index drsSection, which is re-read with
        ' the same filter as SetSection, so they match the combo items only while the section data
        ' is unchanged.
        sectionCodeFrom = ComboBox1.SelectedIndex
        sectionCodeTo = ComboBox3.SelectedIndex

        ' If either combo has no selection it takes the other's. If both are empty the whole list
        ' is used.
        If sectionCodeFrom >= 0 Then
            If sectionCodeTo < 0 Then
                sectionCodeTo = sectionCodeFrom
            End If
        ElseIf sectionCodeTo >= 0 Then
            sectionCodeFrom = sectionCodeTo
        Else
            sectionCodeFrom = 0
            sectionCodeTo = ComboBox3.Items.Count - 1
        End If

        Dim listSection() As Integer = Nothing
        Dim sectionCodeFrom1 As Integer = 0
        Dim sectionCodeTo1 As Integer = 0

        Dim drsSection() As DataRow = Nothing
        ' The section rows are re-read with the same filter SetSection used, so combo indices can
        ' index drsSection directly.
        If Config.GetLiqSecMax > 0 Then
            DB.GetLiquorSectionInfo0(drsSection, Config.GetLiqSecMin, Config.GetLiqSecMax)
        Else
            DB.GetLiquorSectionInfo(drsSection)
        End If

        If drsSection IsNot Nothing AndAlso drsSection.Length > 0 Then

            If ComboBox1.SelectedIndex >= 0 Then
                Integer.TryParse(drsSection(ComboBox1.SelectedIndex)("SectionCode").ToString, sectionCodeFrom1)
            End If
            If ComboBox3.SelectedIndex >= 0 Then
                Integer.TryParse(drsSection(ComboBox3.SelectedIndex)("SectionCode").ToString, sectionCodeTo1)
            End If

            ' Either order is accepted. When the start item is after the end item, the list is
            ' filled in reverse. Example: from 5 to 2 gives 4 entries, with item 5 at index 0 and
            ' item 2 at index 3. Equal indices give one entry.
            If sectionCodeFrom < sectionCodeTo Then
                ReDim listSection(sectionCodeTo - sectionCodeFrom)
                For i As Integer = sectionCodeFrom To sectionCodeTo
                    Integer.TryParse(drsSection(i)("SectionCode").ToString, listSection(i - sectionCodeFrom))
                Next
            Else
                ReDim listSection(sectionCodeFrom - sectionCodeTo)
                For i As Integer = sectionCodeTo To sectionCodeFrom
                    Integer.TryParse(drsSection(i)("SectionCode").ToString, listSection(sectionCodeFrom - i))
                Next
            End If
        End If

        ' The stopwatch starts before the confirmation prompt. Time spent in the dialog is
        ' therefore included in the elapsed time shown on the progress form.
        Dim sWatch As Stopwatch = Stopwatch.StartNew()

        Dim fixed As Boolean = False

        Dim iIndex As Integer = -1

        iIndex = 0

        If iIndex = 0 AndAlso listSection IsNot Nothing AndAlso listSection.Length > 0 Then

            ' "はい" is the second button and returns 2. Choosing "いいえ" ends the method with nothing
            ' written.
            If MsgBoxForm.ShowBox(Me, "計算", "実行しますか？", "いいえ", "はい", 0, 0) = 2 Then
                Dim drsGoods() As DataRow = Nothing
                Dim quantityDouble As Double = 0
                Dim capacityDouble As Double = 0
                Dim caseInt As Integer = 0
                Dim settypeInt As Integer = 0
                Dim year As Integer

                Dim allAmountDouble As Double = 0
                Dim allAmountDouble2 As Double = 0
                Dim stockDouble As Double = 0
                Dim stockDouble7 As Double = 0

                Dim stockDouble5 As Double
                Dim stockDouble6 As Double

                ' The progress form stays open across all sections. It is closed either after the
                ' last section or when cancel is detected inside the goods loop.
                CalcForm.ShowForm(Me, "処理中", True)

                ' Sections run in listSection order. That order is descending when the start combo
                ' is after the end combo.
                For i0 As Integer = 0 To listSection.Length - 1
                    ' Sections whose goods lookup fails or returns nothing are skipped, and their
                    ' stored report rows are left untouched.
                    If DB.GetGoodsInfoBySectionCodeCapacity(listSection(i0), listSection(i0), 0, -1, drsGoods) = 0 AndAlso drsGoods IsNot Nothing AndAlso drsGoods.Length > 0 Then
                        ' 商品マスタをすべて検索
                        allAmountDouble = 0
                        allAmountDouble2 = 0
                        stockDouble5 = 0
                        stockDouble6 = 0

                        For j0 As Integer = 0 To drsGoods.Length - 1
                            ' quantityDouble holds the goods code here. A value of 0 marks a
                            ' missing or non-numeric code and skips every set lookup.
                            If drsGoods(j0)("GoodsCode") Is DBNull.Value OrElse Not Double.TryParse(drsGoods(j0)("GoodsCode").ToString, quantityDouble) Then
                                quantityDouble = 0
                            End If
                            ' A missing or non-numeric capacity becomes 0. That goods item then
                            ' adds nothing to the volume total, whatever its stock.
                            If drsGoods(j0)("Capacity") Is DBNull.Value OrElse Not Double.TryParse(drsGoods(j0)("Capacity").ToString, capacityDouble) Then
                                capacityDouble = 0
                            End If

                            ' CaseAmount defaults to 1 so a missing value never zeroes a product.
                            If drsGoods(j0)("CaseAmount") Is DBNull.Value OrElse Not Integer.TryParse(drsGoods(j0)("CaseAmount").ToString, caseInt) Then
                                caseInt = 1
                            End If

                            ' A missing or non-numeric SetType counts as 0.
                            If drsGoods(j0)("SetType") Is DBNull.Value OrElse Not Integer.TryParse(drsGoods(j0)("SetType").ToString, settypeInt) Then
                                settypeInt = 0
                            End If

                            year = 1
                            ' year holds GoodsType and defaults to 1. Only types 5 and 8 are
                            ' treated differently later on.
                            If drsGoods(j0)("GoodsType") Is DBNull.Value OrElse Not Integer.TryParse(drsGoods(j0)("GoodsType").ToString, year) Then
                                year = 1
                            End If

                            ' SetTypeは、通常の商品マスタなら0で、セット品の場合1、部品の場合2

                            Dim setCodeArray() As Double = Nothing
                            Dim setCountArray() As Integer = Nothing

                            Dim setTopGoodsCode As Double = 0
                            Dim setTopCount As Integer = 0

                            Dim withParts As Integer = 1
                            Dim withPartsCount As Integer = 1

                            If iTarget = 5 Then
                                ' An item that has parts is a set, and its own stock counts as 0.
                                ' Its volume is carried by its parts instead.
                                If quantityDouble <> 0 AndAlso DB.GetPartsGoodsBySetGoodsCode(Config.GetStoreNo, quantityDouble, setCodeArray, setCountArray) = 0 AndAlso setCodeArray IsNot Nothing AndAlso setCodeArray.Length > 0 AndAlso setCountArray IsNot Nothing AndAlso setCountArray.Length > 0 Then
                                    stockDouble6 = 0
                                Else
                                    Dim storegoodsstock As Double = 0
                                    Dim dayCalculated As Date = Nothing

                                    ' The loose stock for this goods code is read at dayTo, the
                                    ' last day of the period, into storegoodsstock.
                                    DB.GetStock(storeNo, quantityDouble, dayTo, storegoodsstock, dayCalculated, 0, Nothing, 0, 0, 1)

                                    Dim setCodeArray5() As Double = Nothing
                                    Dim setCountArray5() As Integer = Nothing

                                    ' The stock of a part includes the stock of every set
                                    ' containing it, times the number of that part per set.
                                    ' Example: 3 loose plus 4 sets of 2 gives 3 + 4 × 2 = 11.
                                    If quantityDouble <> 0 AndAlso DB.GetSetGoodsByPartsGoodsCode(Config.GetStoreNo, quantityDouble, setCodeArray5, setCountArray5) = 0 AndAlso setCodeArray5 IsNot Nothing AndAlso setCodeArray5.Length > 0 AndAlso setCountArray5 IsNot Nothing AndAlso setCountArray5.Length > 0 Then

                                        Dim subStoregoodsstockStockDouble As Double = 0
                                        For z As Integer = 0 To setCodeArray5.Length - 1
                                            DB.GetStock(storeNo, setCodeArray5(z), dayTo, subStoregoodsstockStockDouble, dayCalculated, 0, Nothing, 0, 0, 1)
                                            storegoodsstock += subStoregoodsstockStockDouble * setCountArray5(z)
                                        Next
                                    End If

                                    ' stockDouble6 carries this item's stock, including stock held
                                    ' in sets, into the volume sum below.
                                    stockDouble6 = storegoodsstock

                                End If

                            ElseIf quantityDouble <> 0 AndAlso DB.GetSetGoodsByPartsGoodsCode(Config.GetStoreNo, quantityDouble, setCodeArray, setCountArray) = 0 AndAlso setCodeArray IsNot Nothing AndAlso setCodeArray.Length > 0 AndAlso setCountArray IsNot Nothing AndAlso setCountArray.Length > 0 Then
                                setTopGoodsCode = setCodeArray(0)
                                ' A set count of zero or less is treated as 1.
                                setTopCount = IIf(setCountArray(0) > 0, setCountArray(0), 1)

                                Dim drsGoodsData1 As DataRow = Nothing
                                If DB.GetGoodsInfo(setTopGoodsCode.ToString, False, drsGoodsData1) = 0 AndAlso drsGoodsData1 IsNot Nothing Then
                                    Dim capacity1 As Double = 0
                                    If drsGoodsData1("Capacity") IsNot DBNull.Value Then Double.TryParse(drsGoodsData1("Capacity").ToString, capacity1)
                                    ' A missing or non-positive capacity on the set item becomes
                                    ' 1, so its volume is never zero.
                                    capacity1 = IIf(capacity1 > 0, capacity1, 1)

                                    capacityDouble = capacity1
                                    withParts = setTopCount
                                    withPartsCount = setTopCount
                                End If

                            ElseIf settypeInt > 0 AndAlso quantityDouble <> 0 Then
                                withParts = 1
                                withPartsCount = caseInt
                            End If

                            If iTarget = 3 Then
                                DB.GetStock5(Config.GetStoreNo, quantityDouble, dayTo3, dayFrom, dayTo, stockDouble5, stockDouble6, caseInt, setTopGoodsCode, setTopCount)
                            End If

                            ' The progress text has the form "00:03:07", a line break, then "2/6 -
                            ' 15/80": section 2 of 6, goods item 15 of 80.
                            Dim t111 As String = String.Empty
                            t111 += String.Format("{0:00}:{1:00}:{2:00}", sWatch.Elapsed.Hours, sWatch.Elapsed.Minutes, sWatch.Elapsed.Seconds)
                            t111 += ControlChars.NewLine
                            t111 += (i0 + 1).ToString
                            t111 += "/"
                            t111 += listSection.Length.ToString
                            t111 += " - "
                            t111 += (j0 + 1).ToString
                            t111 += "/"
                            t111 += drsGoods.Length.ToString
                            CalcForm.SetText(t111)
                            ' DoEvents keeps the progress form painting and lets its cancel button
                            ' set the flag checked below.
                            Application.DoEvents()

                            ' This is called once for each goods item.
                            ScreenControl.SetNonTouchTime(0)

                            ' Cancelling stops mid-section. Sections already finished keep their
                            ' written rows, but the current section's total is not written.
                            If CalcForm.GetCancelFlag Then
                                fixed = True
                                CalcForm.CloseForm()

                                Exit Sub
                            End If

                            ' Only allAmountDouble2 is passed on to PutReport below.
                            ' allAmountDouble is summed here but not written in this pass.
                            If iTarget = 5 Then
                                ' ドリンク販売数量
                                ' 販売
                                allAmountDouble += capacityDouble * stockDouble5

                                ' 在庫
                                If stockDouble6 > 0 Then
                                    allAmountDouble2 += capacityDouble * stockDouble6
                                End If
                            End If
                        Next

                        If iTarget = 5 Then
                            Dim isezyo As Double = 0
                            Dim himusuryo As Double = 0
                            ' The value read into isezyo is written straight back, so the stored
                            ' sales figure for the section and period is preserved.
                            DB.GetReport(Config.GetStoreNo, listSection(i0), dayFrom, dayTo, isezyo, himusuryo)

                            DB.PutReport(Config.GetStoreNo, listSection(i0), dayFrom, dayTo, isezyo, allAmountDouble2)
                        End If
                    End If
                Next

                ' Reached only when the loop finishes without a cancel.
                CalcForm.CloseForm()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Calculation pass for RadioButton3 or RadioButton4. RadioButton3 totals sales and stock
    ''' volume per section via GetStock5 and PutReport. RadioButton4 writes one PutReport1 row per
    ''' goods item, with set multiplicity, and stores no section total.
    ''' </summary>
    Private Sub PrePrintOut()
        Dim storeNo As Integer = Config.GetStoreNo

        ' RadioButton1 and RadioButton2 return silently below. Only when no radio button is
        ' checked does a message appear.
        Dim iTarget As Integer = 0
        If RadioButton1.Checked = True Then
            iTarget = 1
        ElseIf RadioButton2.Checked = True Then
            iTarget = 2
        ElseIf RadioButton3.Checked = True Then
            iTarget = 3
        ElseIf RadioButton4.Checked = True Then
            iTarget = 4
        Else
            MsgBoxForm.ShowBox(Me, "出力対象", "出力対象を選択してください", "了解", MsgBoxForm.Icons.Information, 0)
            Exit Sub
        End If

        If iTarget <> 3 AndAlso iTarget <> 4 Then
            Return
        End If

        ' The period uses the same month rounding as the stock pass. DateTimePicker3 gives dayTo3,
        ' the last day of its month, which is passed to GetStock5.
        Dim dayFrom As New Date(DateTimePicker1.Value.Year, DateTimePicker1.Value.Month, 1)
        Dim dayTo As New Date(DateTimePicker2.Value.Year, DateTimePicker2.Value.Month, 1)
        Dim dayTo3 As New Date(DateTimePicker3.Value.Year, DateTimePicker3.Value.Month, 1)
        dayTo = dayTo.AddMonths(1).AddDays(-1)
        dayTo3 = dayTo3.AddMonths(1).AddDays(-1)

        If dayFrom > dayTo Then
            MsgBoxForm.ShowBox(Me, "出力期間", "出力期間を設定してください", "了解", MsgBoxForm.Icons.Information, 0)
            Exit Sub
        End If

        Dim sectionCodeFrom As Integer
        Dim sectionCodeTo As Integer

        ' Combo indices are used, not section codes, with the same fallback as the stock pass when
        ' one or both combos have no selection.
        sectionCodeFrom = ComboBox1.SelectedIndex
        sectionCodeTo = ComboBox3.SelectedIndex

        If sectionCodeFrom >= 0 Then
            If sectionCodeTo < 0 Then
                sectionCodeTo = sectionCodeFrom
            End If
        ElseIf sectionCodeTo >= 0 Then
            sectionCodeFrom = sectionCodeTo
        Else
            sectionCodeFrom = 0
            sectionCodeTo = ComboBox3.Items.Count - 1
        End If

        Dim listSection() As Integer = Nothing
        Dim sectionCodeFrom1 As Integer = 0
        Dim sectionCodeTo1 As Integer = 0

        ' The same section filter as SetSection keeps these rows aligned with the combo items.
        Dim drsSection() As DataRow = Nothing
        If Config.GetLiqSecMax > 0 Then
            DB.GetLiquorSectionInfo0(drsSection, Config.GetLiqSecMin, Config.GetLiqSecMax)
        Else
            DB.GetLiquorSectionInfo(drsSection)
        End If

        If drsSection IsNot Nothing AndAlso drsSection.Length > 0 Then

            If ComboBox1.SelectedIndex >= 0 Then
                Integer.TryParse(drsSection(ComboBox1.SelectedIndex)("SectionCode").ToString, sectionCodeFrom1)
            End If
            If ComboBox3.SelectedIndex >= 0 Then
                Integer.TryParse(drsSection(ComboBox3.SelectedIndex)("SectionCode").ToString, sectionCodeTo1)
            End If

            ' Either order of the two combos is accepted. When the start is after the end,
            ' listSection is filled in reverse.
            If sectionCodeFrom < sectionCodeTo Then
                ReDim listSection(sectionCodeTo - sectionCodeFrom)
                For i As Integer = sectionCodeFrom To sectionCodeTo
                    Integer.TryParse(drsSection(i)("SectionCode").ToString, listSection(i - sectionCodeFrom))
                Next
            Else
                ReDim listSection(sectionCodeFrom - sectionCodeTo)
                For i As Integer = sectionCodeTo To sectionCodeFrom
                    Integer.TryParse(drsSection(i)("SectionCode").ToString, listSection(sectionCodeFrom - i))
                Next
            End If
        End If

        ' The timer starts before the confirmation prompt, so the elapsed time includes the wait
        ' in the dialog.
        Dim sWatch As Stopwatch = Stopwatch.StartNew()

        Dim fixed As Boolean = False

        Dim iIndex As Integer = -1

        iIndex = 0

        If iIndex = 0 AndAlso listSection IsNot Nothing AndAlso listSection.Length > 0 Then

            ' A result of 2 means "はい". Anything else ends the method with nothing written.
            If MsgBoxForm.ShowBox(Me, "計算", "実行しますか？", "いいえ", "はい", 0, 0) = 2 Then
                Dim drsGoods() As DataRow = Nothing
                Dim quantityDouble As Double = 0
                Dim capacityDouble As Double = 0
                Dim caseInt As Integer = 0
                Dim settypeInt As Integer = 0
                Dim year As Integer

                Dim allAmountDouble As Double = 0
                Dim allAmountDouble2 As Double = 0
                Dim stockDouble As Double = 0
                Dim stockDouble7 As Double = 0

                Dim stockDouble5 As Double
                Dim stockDouble6 As Double

                CalcForm.ShowForm(Me, "処理中", True)

                ' Sections are handled in listSection order. Sections whose goods lookup fails or
                ' is empty are skipped without a report write.
                For i0 As Integer = 0 To listSection.Length - 1
                    If DB.GetGoodsInfoBySectionCodeCapacity(listSection(i0), listSection(i0), 0, -1, drsGoods) = 0 AndAlso drsGoods IsNot Nothing AndAlso drsGoods.Length > 0 Then
                        ' 商品マスタをすべて検索
                        allAmountDouble = 0
                        allAmountDouble2 = 0
                        stockDouble5 = 0
                        stockDouble6 = 0

                        For j0 As Integer = 0 To drsGoods.Length - 1
                            ' The goods code is held in quantityDouble. 0 stands for a missing or
                            ' non-numeric code, and every set lookup below is then skipped.
                            If drsGoods(j0)("GoodsCode") Is DBNull.Value OrElse Not Double.TryParse(drsGoods(j0)("GoodsCode").ToString, quantityDouble) Then
                                quantityDouble = 0
                            End If
                            If drsGoods(j0)("Capacity") Is DBNull.Value OrElse Not Double.TryParse(drsGoods(j0)("Capacity").ToString, capacityDouble) Then
                                capacityDouble = 0
                            End If

                            ' Defaulting to 1 means a later multiplication by caseInt leaves the
                            ' capacity unchanged.
                            If drsGoods(j0)("CaseAmount") Is DBNull.Value OrElse Not Integer.TryParse(drsGoods(j0)("CaseAmount").ToString, caseInt) Then
                                caseInt = 1
                            End If

                            If drsGoods(j0)("SetType") Is DBNull.Value OrElse Not Integer.TryParse(drsGoods(j0)("SetType").ToString, settypeInt) Then
                                settypeInt = 0
                            End If

                            year = 1
                            If drsGoods(j0)("GoodsType") Is DBNull.Value OrElse Not Integer.TryParse(drsGoods(j0)("GoodsType").ToString, year) Then
                                year = 1
                            End If

                            ' SetTypeは、通常の商品マスタなら0で、セット品の場合1、部品の場合2

                            Dim setCodeArray() As Double = Nothing
                            Dim setCountArray() As Integer = Nothing

                            Dim setTopGoodsCode As Double = 0
                            Dim setTopCount As Integer = 0

                            ' Plain goods keep 1 and 1. These two values reach PutReport1 only in
                            ' the RadioButton4 case.
                            Dim withParts As Integer = 1
                            Dim withPartsCount As Integer = 1

                            ' Only the first entry returned by the parts lookup is used. Example:
                            ' a first entry with capacity 350 and count 6 gives 2100. A missing
                            ' capacity becomes 1, which gives 6.
                            If iTarget = 3 Then
                                ' セット品の場合、セット数をかけて、単一商品に変換する
                                If quantityDouble <> 0 AndAlso DB.GetPartsGoodsBySetGoodsCode(Config.GetStoreNo, quantityDouble, setCodeArray, setCountArray) = 0 AndAlso setCodeArray IsNot Nothing AndAlso setCodeArray.Length > 0 AndAlso setCountArray IsNot Nothing AndAlso setCountArray.Length > 0 Then
                                    setTopGoodsCode = setCodeArray(0)
                                    setTopCount = IIf(setCountArray(0) > 0, setCountArray(0), 1)

                                    Dim drsGoodsData1 As DataRow = Nothing
                                    If DB.GetGoodsInfo(setTopGoodsCode.ToString, False, drsGoodsData1) = 0 AndAlso drsGoodsData1 IsNot Nothing Then
                                        Dim capacity1 As Double = 0
                                        If drsGoodsData1("Capacity") IsNot DBNull.Value Then Double.TryParse(drsGoodsData1("Capacity").ToString, capacity1)
                                        capacity1 = IIf(capacity1 > 0, capacity1, 1)

                                        capacityDouble = capacity1 * setTopCount
                                        ' caseInt is forced to 1 for such items, so GetStock5
                                        ' receives a case amount of 1 together with the first
                                        ' entry's code and count.
                                        caseInt = 1
                                    End If
                                ElseIf settypeInt > 0 AndAlso quantityDouble <> 0 Then
                                    ' Other items with a nonzero SetType take their volume per
                                    ' case. Example: 720 × 12 = 8640.
                                    capacityDouble = capacityDouble * caseInt
                                End If

                            ElseIf quantityDouble <> 0 AndAlso DB.GetSetGoodsByPartsGoodsCode(Config.GetStoreNo, quantityDouble, setCodeArray, setCountArray) = 0 AndAlso setCodeArray IsNot Nothing AndAlso setCodeArray.Length > 0 AndAlso setCountArray IsNot Nothing AndAlso setCountArray.Length > 0 Then
                                ' For RadioButton4, capacity comes from the first entry of the set
                                ' lookup, and its count goes into both withParts and
                                ' withPartsCount. Example: count 6 gives 6 and 6. A count of 0 or
                                ' below becomes 1.
                                setTopGoodsCode = setCodeArray(0)
                                setTopCount = IIf(setCountArray(0) > 0, setCountArray(0), 1)

                                Dim drsGoodsData1 As DataRow = Nothing
                                If DB.GetGoodsInfo(setTopGoodsCode.ToString, False, drsGoodsData1) = 0 AndAlso drsGoodsData1 IsNot Nothing Then
                                    Dim capacity1 As Double = 0
                                    If drsGoodsData1("Capacity") IsNot DBNull.Value Then Double.TryParse(drsGoodsData1("Capacity").ToString, capacity1)
                                    capacity1 = IIf(capacity1 > 0, capacity1, 1)

                                    capacityDouble = capacity1
                                    withParts = setTopCount
                                    withPartsCount = setTopCount
                                End If

                            ElseIf settypeInt > 0 AndAlso quantityDouble <> 0 Then
                                ' A nonzero SetType with no set match passes 1 and the case
                                ' amount. Example: caseInt 12 gives 1 and 12.
                                withParts = 1
                                withPartsCount = caseInt
                            End If

                            System.Windows.Forms.Application.DoEvents()

                            ' The progress text is written once before the report call and again
                            ' after it, so a slow call shows which item it is on.
                            Dim t11 As String = String.Empty
                            t11 += String.Format("{0:00}:{1:00}:{2:00}", sWatch.Elapsed.Hours, sWatch.Elapsed.Minutes, sWatch.Elapsed.Seconds)
                            t11 += ControlChars.NewLine
                            t11 += (i0 + 1).ToString
                            t11 += "/"
                            t11 += listSection.Length.ToString
                            t11 += " - "
                            t11 += (j0 + 1).ToString
                            t11 += "/"
                            t11 += drsGoods.Length.ToString
                            CalcForm.SetText(t11)
                            Application.DoEvents()

                            '*******************************
                            ' 受払対象のレポートテーブルの書き込み
                            '*******************************
                            If iTarget = 3 Then
                                ' GetStock5 receives the store, goods code, dayTo3, the period,
                                ' the case amount and the first set entry. It leaves this item's
                                ' figures in stockDouble5 and stockDouble6, which are summed
                                ' below.
                                DB.GetStock5(Config.GetStoreNo, quantityDouble, dayTo3, dayFrom, dayTo, stockDouble5, stockDouble6, caseInt, setTopGoodsCode, setTopCount)
                            Else
                                ' GoodsType values 5 and 8 are never written to the report table.
                                ' Every other type is written.
                                Select Case year
                                    Case 5, 8
                                    Case Else
                                        ' One row is written per goods item, with the store, goods
                                        ' code, period, set multiplicity, first set code, section
                                        ' code and capacity.
                                        DB.PutReport1(Config.GetStoreNo, quantityDouble, dayFrom, dayTo, withParts, withPartsCount, setTopGoodsCode, listSection(i0), capacityDouble)
                                End Select
                            End If

                            Dim t1 As String = String.Empty
                            t1 += String.Format("{0:00}:{1:00}:{2:00}", sWatch.Elapsed.Hours, sWatch.Elapsed.Minutes, sWatch.Elapsed.Seconds)
                            t1 += ControlChars.NewLine
                            t1 += (i0 + 1).ToString
                            t1 += "/"
                            t1 += listSection.Length.ToString
                            t1 += " - "
                            t1 += (j0 + 1).ToString
                            t1 += "/"
                            t1 += drsGoods.Length.ToString
                            CalcForm.SetText(t1)
                            Application.DoEvents()

                            ScreenControl.SetNonTouchTime(0)

                            ' For RadioButton4, rows already written, including the current
                            ' item's, remain. For RadioButton3, the current section's total is
                            ' never written.
                            If CalcForm.GetCancelFlag Then
                                fixed = True
                                CalcForm.CloseForm()

                                Exit Sub
                            End If

                            If iTarget = 3 Then
                                ' 出庫数量（会社の売上数量）
                                allAmountDouble += capacityDouble * stockDouble5
                                If stockDouble6 > 0 Then
                                    allAmountDouble2 += capacityDouble * stockDouble6
                                End If
                            End If
                        Next

                        If iTarget = 3 Then
                            ' The section totals are written once, after all of the section's
                            ' goods have been processed.
                            DB.PutReport(Config.GetStoreNo, listSection(i0), dayFrom, dayTo, allAmountDouble, allAmountDouble2)
                        End If
                    End If
                Next

                ' Reached only if no cancel occurred.
                CalcForm.CloseForm()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes PutReport2 rows for one calendar month containing day1, using the department range
    ''' from the two combo boxes. It asks for no confirmation itself, because F5 asks once for all
    ''' months.
    ''' </summary>
    Private Sub PrePrintOut1(ByVal day1 As Date)
        Dim storeNo As Integer = Config.GetStoreNo

        Dim iTarget As Integer = 0
        ' The pass always behaves as the per-goods write, whatever radio button is checked.
        iTarget = 4

        Dim dayFrom As Date = New Date(day1.Year, day1.Month, 1)
        ' Example: 2012/11/15 gives 2012/11/01 to 2012/11/30.
        Dim dayTo As Date = dayFrom.AddMonths(1).AddDays(-1)
        Dim sectionCodeFrom As Integer
        Dim sectionCodeTo As Integer

        ' Only the department range comes from the form here. The period comes entirely from day1.
        sectionCodeFrom = ComboBox1.SelectedIndex
        sectionCodeTo = ComboBox3.SelectedIndex

        If sectionCodeFrom >= 0 Then
            If sectionCodeTo < 0 Then
                sectionCodeTo = sectionCodeFrom
            End If
        ElseIf sectionCodeTo >= 0 Then
            sectionCodeFrom = sectionCodeTo
        Else
            sectionCodeFrom = 0
            sectionCodeTo = ComboBox3.Items.Count - 1
        End If

        Dim listSection() As Integer = Nothing
        Dim sectionCodeFrom1 As Integer = 0
        Dim sectionCodeTo1 As Integer = 0

        Dim drsSection() As DataRow = Nothing
        If Config.GetLiqSecMax > 0 Then
            DB.GetLiquorSectionInfo0(drsSection, Config.GetLiqSecMin, Config.GetLiqSecMax)
        Else
            DB.GetLiquorSectionInfo(drsSection)
        End If

        If drsSection IsNot Nothing AndAlso drsSection.Length > 0 Then

            If ComboBox1.SelectedIndex >= 0 Then
                Integer.TryParse(drsSection(ComboBox1.SelectedIndex)("SectionCode").ToString, sectionCodeFrom1)
            End If
            If ComboBox3.SelectedIndex >= 0 Then
                Integer.TryParse(drsSection(ComboBox3.SelectedIndex)("SectionCode").ToString, sectionCodeTo1)
            End If

            If sectionCodeFrom < sectionCodeTo Then
                ReDim listSection(sectionCodeTo - sectionCodeFrom)
                For i As Integer = sectionCodeFrom To sectionCodeTo
                    Integer.TryParse(drsSection(i)("SectionCode").ToString, listSection(i - sectionCodeFrom))
                Next
            Else
                ReDim listSection(sectionCodeFrom - sectionCodeTo)
                For i As Integer = sectionCodeTo To sectionCodeFrom
                    Integer.TryParse(drsSection(i)("SectionCode").ToString, listSection(sectionCodeFrom - i))
                Next
            End If
        End If

        Dim fixed As Boolean = False
        Dim sWatch As Stopwatch = Stopwatch.StartNew()

        Dim iIndex As Integer = -1

        iIndex = 0

        ' No confirmation is asked here. Once a section list exists, rows are written straight
        ' away.
        If iIndex = 0 AndAlso listSection IsNot Nothing AndAlso listSection.Length > 0 Then

            Dim drsGoods() As DataRow = Nothing
            Dim quantityDouble As Double = 0
            Dim capacityDouble As Double = 0
            Dim caseInt As Integer = 0
            Dim settypeInt As Integer = 0
            Dim year As Integer

            Dim allAmountDouble As Double = 0
            Dim allAmountDouble2 As Double = 0
            Dim stockDouble As Double = 0
            Dim stockDouble7 As Double = 0

            Dim stockDouble5 As Double
            Dim stockDouble6 As Double

            CalcForm.ShowForm(Me, "処理中", True)

            ' The second progress line shows the month being processed, as both dates with their
            ' weekday in parentheses, joined by a hyphen.
            CalcForm.SetText2(dayFrom.ToString("yyyy/MM/dd(ddd)") & dayTo.ToString("-yyyy/MM/dd(ddd)"))

            For i0 As Integer = 0 To listSection.Length - 1
                If DB.GetGoodsInfoBySectionCodeCapacity(listSection(i0), listSection(i0), 0, -1, drsGoods) = 0 AndAlso drsGoods IsNot Nothing AndAlso drsGoods.Length > 0 Then
                    ' 商品マスタをすべて検索
                    allAmountDouble = 0
                    allAmountDouble2 = 0
                    stockDouble5 = 0
                    stockDouble6 = 0

                    For j0 As Integer = 0 To drsGoods.Length - 1
                        If drsGoods(j0)("GoodsCode") Is DBNull.Value OrElse Not Double.TryParse(drsGoods(j0)("GoodsCode").ToString, quantityDouble) Then
                            quantityDouble = 0
                        End If
                        If drsGoods(j0)("Capacity") Is DBNull.Value OrElse Not Double.TryParse(drsGoods(j0)("Capacity").ToString, capacityDouble) Then
                            capacityDouble = 0
                        End If

                        If drsGoods(j0)("CaseAmount") Is DBNull.Value OrElse Not Integer.TryParse(drsGoods(j0)("CaseAmount").ToString, caseInt) Then
                            caseInt = 1
                        End If

                        If drsGoods(j0)("SetType") Is DBNull.Value OrElse Not Integer.TryParse(drsGoods(j0)("SetType").ToString, settypeInt) Then
                            settypeInt = 0
                        End If

                        year = 1
                        If drsGoods(j0)("GoodsType") Is DBNull.Value OrElse Not Integer.TryParse(drsGoods(j0)("GoodsType").ToString, year) Then
                            year = 1
                        End If

                        ' SetTypeは、通常の商品マスタなら0で、セット品の場合1、部品の場合2

                        Dim setCodeArray() As Double = Nothing
                        Dim setCountArray() As Integer = Nothing

                        Dim setTopGoodsCode As Double = 0
                        Dim setTopCount As Integer = 0

                        Dim withParts As Integer = 1
                        Dim withPartsCount As Integer = 1

                        ' Only the first entry of the set lookup is used. Its capacity, or 1 if
                        ' missing or non-positive, replaces the item's own, and its count fills
                        ' both multiplicity values.
                        If quantityDouble <> 0 AndAlso DB.GetSetGoodsByPartsGoodsCode(Config.GetStoreNo, quantityDouble, setCodeArray, setCountArray) = 0 AndAlso setCodeArray IsNot Nothing AndAlso setCodeArray.Length > 0 AndAlso setCountArray IsNot Nothing AndAlso setCountArray.Length > 0 Then
                            setTopGoodsCode = setCodeArray(0)
                            setTopCount = IIf(setCountArray(0) > 0, setCountArray(0), 1)

                            Dim drsGoodsData1 As DataRow = Nothing
                            If DB.GetGoodsInfo(setTopGoodsCode.ToString, False, drsGoodsData1) = 0 AndAlso drsGoodsData1 IsNot Nothing Then
                                Dim capacity1 As Double = 0
                                If drsGoodsData1("Capacity") IsNot DBNull.Value Then Double.TryParse(drsGoodsData1("Capacity").ToString, capacity1)
                                capacity1 = IIf(capacity1 > 0, capacity1, 1)

                                capacityDouble = capacity1
                                withParts = setTopCount
                                withPartsCount = setTopCount
                            End If
                        ElseIf settypeInt > 0 Then
                            If quantityDouble <> 0 Then
                                withParts = 1
                                withPartsCount = 1
                            End If
                        ElseIf quantityDouble <> 0 Then
                            ' Plain goods pass the case amount. Example: caseInt 12 gives 1 and 12
                            ' here, where PrePrintOut passes 1 and 1.
                            withParts = 1
                            withPartsCount = caseInt
                        End If

                        System.Windows.Forms.Application.DoEvents()

                        Dim t11 As String = String.Empty
                        t11 += String.Format("{0:00}:{1:00}:{2:00}", sWatch.Elapsed.Hours, sWatch.Elapsed.Minutes, sWatch.Elapsed.Seconds)
                        t11 += ControlChars.NewLine
                        t11 += (i0 + 1).ToString
                        t11 += "/"
                        t11 += listSection.Length.ToString
                        t11 += " - "
                        t11 += (j0 + 1).ToString
                        t11 += "/"
                        t11 += drsGoods.Length.ToString
                        CalcForm.SetText(t11)
                        Application.DoEvents()

                        '*******************************
                        ' 受払対象のレポートテーブルの書き込み
                        '*******************************
                        Select Case year
                            Case 5, 8
                            Case Else
                                ' PutReport2 takes the same arguments in the same order as
                                ' PutReport1 in PrePrintOut, with this month as the period.
                                DB.PutReport2(Config.GetStoreNo, quantityDouble, dayFrom, dayTo, withParts, withPartsCount, setTopGoodsCode, listSection(i0), capacityDouble)
                        End Select

                        Dim t1 As String = String.Empty
                        t1 += String.Format("{0:00}:{1:00}:{2:00}", sWatch.Elapsed.Hours, sWatch.Elapsed.Minutes, sWatch.Elapsed.Seconds)
                        t1 += ControlChars.NewLine
                        t1 += (i0 + 1).ToString
                        t1 += "/"
                        t1 += listSection.Length.ToString
                        t1 += " - "
                        t1 += (j0 + 1).ToString
                        t1 += "/"
                        t1 += drsGoods.Length.ToString
                        CalcForm.SetText(t1)
                        Application.DoEvents()

                        ScreenControl.SetNonTouchTime(0)

                        ' A cancel keeps the rows already written for this month. F5 then goes on
                        ' to the next month.
                        If CalcForm.GetCancelFlag Then
                            fixed = True
                            CalcForm.CloseForm()

                            Exit Sub
                        End If
                    Next
                End If
            Next

            CalcForm.CloseForm()
        End If
    End Sub

    ''' <summary>
    ''' Builds and sends one of two layouts. RadioButton1 gives a sales and stock volume line per
    ''' department plus a grand total. RadioButton2 gives a per-goods receipt list with stock, cost
    ''' and stock value, 25 lines per page.
    ''' </summary>
    Private Sub PrintOut(ByVal printFlag As Integer)
        Dim storeNo As Integer = Config.GetStoreNo

        Dim iTarget As Integer = 0
        If RadioButton1.Checked = True Then
            iTarget = 1
        ElseIf RadioButton2.Checked = True Then
            iTarget = 2
        Else
            MsgBoxForm.ShowBox(Me, "出力対象", "出力対象を選択してください", "了解", MsgBoxForm.Icons.Information, 0)
            Exit Sub
        End If

        ' PrintOut uses only DateTimePicker1 and DateTimePicker2. DateTimePicker3 plays no part in
        ' either layout.
        Dim dayFrom As New Date(DateTimePicker1.Value.Year, DateTimePicker1.Value.Month, 1)
        Dim dayTo As New Date(DateTimePicker2.Value.Year, DateTimePicker2.Value.Month, 1)
        dayTo = dayTo.AddMonths(1).AddDays(-1)

        If dayFrom > dayTo Then
            MsgBoxForm.ShowBox(Me, "出力期間", "出力期間を設定してください", "了解", MsgBoxForm.Icons.Information, 0)
            Exit Sub
        End If

        Dim sectionCodeFrom As Integer
        Dim sectionCodeTo As Integer

        ' The combo indices and their fallback follow the same rules as the calculation passes, so
        ' printing covers the same sections that were calculated.
        sectionCodeFrom = ComboBox1.SelectedIndex
        sectionCodeTo = ComboBox3.SelectedIndex

        If sectionCodeFrom >= 0 Then
            If sectionCodeTo < 0 Then
                sectionCodeTo = sectionCodeFrom
            End If
        ElseIf sectionCodeTo >= 0 Then
            sectionCodeFrom = sectionCodeTo
        Else
            sectionCodeFrom = 0
            sectionCodeTo = ComboBox3.Items.Count - 1
        End If

        Dim listSection() As Integer = Nothing
        Dim sectionCodeFrom1 As Integer = 0
        Dim sectionCodeTo1 As Integer = 0

        Dim drsSection() As DataRow = Nothing
        If Config.GetLiqSecMax > 0 Then
            DB.GetLiquorSectionInfo0(drsSection, Config.GetLiqSecMin, Config.GetLiqSecMax)
        Else
            DB.GetLiquorSectionInfo(drsSection)
        End If

        If drsSection IsNot Nothing AndAlso drsSection.Length > 0 Then

            If ComboBox1.SelectedIndex >= 0 Then
                Integer.TryParse(drsSection(ComboBox1.SelectedIndex)("SectionCode").ToString, sectionCodeFrom1)
            End If
            If ComboBox3.SelectedIndex >= 0 Then
                Integer.TryParse(drsSection(ComboBox3.SelectedIndex)("SectionCode").ToString, sectionCodeTo1)
            End If

            If sectionCodeFrom < sectionCodeTo Then
                ReDim listSection(sectionCodeTo - sectionCodeFrom)
                For i As Integer = sectionCodeFrom To sectionCodeTo
                    Integer.TryParse(drsSection(i)("SectionCode").ToString, listSection(i - sectionCodeFrom))
                Next
            Else
                ReDim listSection(sectionCodeFrom - sectionCodeTo)
                For i As Integer = sectionCodeTo To sectionCodeFrom
                    Integer.TryParse(drsSection(i)("SectionCode").ToString, listSection(sectionCodeFrom - i))
                Next
            End If
        End If


        ' Both values stay -1 and are passed to the goods lookup, unlike the 0 and -1 used in the
        ' calculation passes.
        Dim quantityDouble As Double = -1
        Dim quantityDouble1 As Double = -1
        Dim drsGoods() As DataRow = Nothing

        Dim goodsCodeDouble As Double = 0
        Dim capacityDouble As Double = 0
        Dim caseInt As Integer = 0
        Dim settypeInt As Integer = 0
        Dim costPrice As Double = 0
        Dim costPriceTaxConfig As Integer = 0

        Dim allAmount As Double = 0
        Dim allAmount1 As Double = 0
        Dim allAmountTotal As Double = 0
        Dim allAmountTotal1 As Double = 0

        Dim salesAmount As Double = 0
        Dim stockAmount1 As Double = 0

        Dim dayCalculated As DateTime = Nothing

        Dim title0(5) As String
        Dim section5() As String = Nothing

        ' code5 starts with zero length rather than as Nothing. The empty-result check at the end
        ' relies on its length.
        Dim code5(-1) As String
        Dim name5() As String = Nothing

        Dim currentPos As Integer = 0
        Dim currentPageItemCount As Integer = 0

        ' The receipt line counter is not reset per section, so numbering runs on across the whole
        ' list.
        Dim counter As Integer = 1

        Dim sWatch As Stopwatch = Stopwatch.StartNew()

        ' 現在の消費税率を取得する
        Dim taxRate As Double = 0.05
        DB.GetTaxRate(taxRate, dayFrom)

        ' Page length shared by the padding arithmetic and the per-page headings.
        Dim pageItemCount As Integer = 25

        Dim itemList As New System.Collections.Generic.List(Of DataRow)

        ' With no sections, no progress form is shown. code5 stays empty, which leads to the "no
        ' goods" message.
        If listSection IsNot Nothing AndAlso listSection.Length > 0 Then
            Dim fixed As Boolean = False
            If iTarget = 1 OrElse iTarget = 2 Then
                CalcForm.ShowForm(Me, "処理中", True)
            End If

            For i0 As Integer = 0 To listSection.Length - 1
                If DB.GetGoodsInfoBySectionCodeCapacity(listSection(i0), listSection(i0), quantityDouble, quantityDouble1, drsGoods) = 0 AndAlso drsGoods IsNot Nothing AndAlso drsGoods.Length > 0 Then

                    If iTarget = 2 Then
                        ' 受払
                        If (currentPos + drsGoods.Length) Mod pageItemCount = 0 Then
                            ReDim Preserve code5(currentPos + drsGoods.Length - 1)
                        Else
                            ReDim Preserve code5(currentPos + drsGoods.Length - 1 + (pageItemCount - 1) - (currentPos + drsGoods.Length - 1) Mod pageItemCount)
                        End If
                        ' name5 always has the same length as code5. Padding slots are left
                        ' Nothing in both arrays.
                        ReDim Preserve name5(code5.Length - 1)
                        ' section5 holds one heading per page, (code5.Length - 1) \ 25 + 1
                        ' entries. Example: 50 slots give 49 \ 25 + 1 = 2 headings.
                        ReDim Preserve section5((code5.Length - 1) \ pageItemCount)

                    ElseIf iTarget = 1 Then
                        ' 報告
                        ReDim Preserve code5(currentPos + 1)
                        ReDim Preserve name5(code5.Length - 1)
                        ' Report mode sizes section5 the same way. Example: 4 slots give 3 \ 25 =
                        ' 0, so one heading entry.
                        ReDim Preserve section5((code5.Length - 1) \ pageItemCount)

                    End If

                    ' Goods rows are read and the section totals recomputed from live stock and
                    ' sales in receipt mode, or when GetReport returns nonzero. Otherwise
                    ' allAmount and allAmount1 keep whatever GetReport left in them.
                    If iTarget = 2 OrElse DB.GetReport(Config.GetStoreNo, listSection(i0), dayFrom, dayTo, allAmount, allAmount1) <> 0 Then

                        itemList.AddRange(drsGoods)

                        ' The totals are cleared only on this path, so values that GetReport
                        ' returned are not added to live figures.
                        allAmount = 0
                        allAmount1 = 0

                        For j0 As Integer = 0 To drsGoods.Length - 1
                            If drsGoods(j0)("GoodsCode") Is DBNull.Value OrElse Not Double.TryParse(drsGoods(j0)("GoodsCode").ToString, goodsCodeDouble) Then
                                goodsCodeDouble = 0
                            End If
                            If drsGoods(j0)("Capacity") Is DBNull.Value OrElse Not Double.TryParse(drsGoods(j0)("Capacity").ToString, capacityDouble) Then
                                capacityDouble = 0
                            End If

                            If drsGoods(j0)("caseAmount") Is DBNull.Value OrElse Not Integer.TryParse(drsGoods(j0)("caseAmount").ToString, caseInt) Then
                                caseInt = 1
                            End If

                            If drsGoods(j0)("SetType") Is DBNull.Value OrElse Not Integer.TryParse(drsGoods(j0)("SetType").ToString, settypeInt) Then
                                settypeInt = 0
                            End If

                            ' CostPrice2 is preferred. CostPrice is used when CostPrice2 is
                            ' missing, non-numeric or 0.
                            If drsGoods(j0)("CostPrice2") Is DBNull.Value OrElse Not Double.TryParse(drsGoods(j0)("CostPrice2").ToString, costPrice) Then
                                costPrice = 0
                            End If
                            If costPrice = 0 Then
                                If drsGoods(j0)("CostPrice") Is DBNull.Value OrElse Not Double.TryParse(drsGoods(j0)("CostPrice").ToString, costPrice) Then
                                    costPrice = 0
                                End If
                            End If

                            ' A missing tax setting counts as 1. On the list, 1 prints "外", other
                            ' positive values print "内", and 0 or below prints "非".
                            If drsGoods(j0)("CostPriceTaxConfig") Is DBNull.Value OrElse Not Integer.TryParse(drsGoods(j0)("CostPriceTaxConfig").ToString, costPriceTaxConfig) Then
                                costPriceTaxConfig = 1
                            End If

                            ' SetTypeは、通常の商品マスタなら0で、セット品の場合1、部品の場合2

                            Dim setCodeArray() As Double = Nothing
                            Dim setCountArray() As Integer = Nothing

                            ' Only the first entry returned by the parts lookup is used, and
                            ' caseInt is forced to 1 for such items.
                            If goodsCodeDouble <> 0 AndAlso DB.GetPartsGoodsBySetGoodsCode(Config.GetStoreNo, goodsCodeDouble, setCodeArray, setCountArray) = 0 AndAlso setCodeArray IsNot Nothing AndAlso setCodeArray.Length > 0 AndAlso setCountArray IsNot Nothing AndAlso setCountArray.Length > 0 Then
                                Dim drsGoodsData1 As DataRow = Nothing
                                If DB.GetGoodsInfo(setCodeArray(0).ToString, False, drsGoodsData1) = 0 AndAlso drsGoodsData1 IsNot Nothing Then
                                    Dim capacity1 As Double = 0
                                    Dim setCount1 As Integer = 0
                                    If drsGoodsData1("Capacity") IsNot DBNull.Value Then Double.TryParse(drsGoodsData1("Capacity").ToString, capacity1)
                                    ' CInt rounds the set capacity to a whole number using
                                    ' banker's rounding, so 0.5 becomes 0 and then 1 only through
                                    ' the fallback above.
                                    capacity1 = CInt(IIf(capacity1 > 0, capacity1, 1))
                                    setCount1 = IIf(setCountArray(0) > 0, setCountArray(0), 1)

                                    ' Example: a first entry with capacity 350 and count 6 gives
                                    ' 2100. The list shows capacity 2,100 and case amount 1.
                                    capacityDouble = capacity1 * setCount1
                                    caseInt = 1
                                End If
                            ElseIf settypeInt > 0 AndAlso goodsCodeDouble <> 0 Then
                                ' Other items with a nonzero SetType show capacity per case, while
                                ' 入数 still shows the case amount.
                                capacityDouble = capacityDouble * caseInt
                            End If

                            ' Both values are reset per item, so an item whose lookups leave them
                            ' unchanged counts as 0 rather than as the previous item's figures.
                            salesAmount = 0
                            stockAmount1 = 0

                            If iTarget = -1 Then
                                DB.GetStock(storeNo, goodsCodeDouble, dayTo, stockAmount1, dayCalculated, 0, Nothing, 0, 0, 0)
                            Else
                                System.Windows.Forms.Application.DoEvents()

                                Dim t11 As String = String.Empty
                                t11 += String.Format("{0:00}:{1:00}:{2:00}", sWatch.Elapsed.Hours, sWatch.Elapsed.Minutes, sWatch.Elapsed.Seconds)
                                t11 += ControlChars.NewLine
                                t11 += (i0 + 1).ToString
                                t11 += "/"
                                t11 += listSection.Length.ToString
                                t11 += " - "
                                t11 += (j0 + 1).ToString
                                t11 += "/"
                                t11 += drsGoods.Length.ToString
                                CalcForm.SetText(t11)
                                Application.DoEvents()

                                ' Stock is taken at the last day of the period, and sales across
                                ' the whole period.
                                DB.GetStock(storeNo, goodsCodeDouble, dayTo, stockAmount1, dayCalculated, 0, Nothing, 0, 0, 1)

                                Dim t1 As String = String.Empty
                                t1 += String.Format("{0:00}:{1:00}:{2:00}", sWatch.Elapsed.Hours, sWatch.Elapsed.Minutes, sWatch.Elapsed.Seconds)
                                t1 += ControlChars.NewLine
                                t1 += (i0 + 1).ToString
                                t1 += "/"
                                t1 += listSection.Length.ToString
                                t1 += " - "
                                t1 += (j0 + 1).ToString
                                t1 += "/"
                                t1 += drsGoods.Length.ToString
                                CalcForm.SetText(t1)
                                Application.DoEvents()

                                ' A cancel here or after the sales lookup exits before anything is
                                ' sent to the printer. The whole list is abandoned.
                                If CalcForm.GetCancelFlag Then
                                    fixed = True
                                    CalcForm.CloseForm()

                                    Exit Sub
                                End If

                                ' Sales are looked up over the full period, with caseInt passed
                                ' along. caseInt is 1 for items that matched a set entry.
                                DB.GetSold(storeNo, goodsCodeDouble, dayFrom, dayTo, salesAmount, caseInt)

                                Dim t2 As String = String.Empty
                                t2 += String.Format("{0:00}:{1:00}:{2:00}", sWatch.Elapsed.Hours, sWatch.Elapsed.Minutes, sWatch.Elapsed.Seconds)
                                t2 += ControlChars.NewLine
                                t2 += (i0 + 1).ToString
                                t2 += "/"
                                t2 += listSection.Length.ToString
                                t2 += " - "
                                t2 += (j0 + 1).ToString
                                t2 += "/"
                                t2 += drsGoods.Length.ToString
                                CalcForm.SetText(t2)
                                Application.DoEvents()

                                If CalcForm.GetCancelFlag Then
                                    fixed = True
                                    CalcForm.CloseForm()

                                    Exit Sub
                                End If
                            End If

                            ' Volumes are capacity times quantity and are printed after dividing
                            ' by 1000 with an L suffix. Example: capacity 720 and 50 sold give
                            ' 36000, shown as 36 L. Negative stock adds nothing to the stock
                            ' volume.
                            allAmount += capacityDouble * salesAmount
                            If stockAmount1 > 0 Then
                                allAmount1 += capacityDouble * stockAmount1
                            End If

                            If iTarget = 2 Then
                                ' 受払
                                name5(currentPos + j0) = counter.ToString("000000000000000")
                                counter += 1

                                ' The stock value is cost times stock, and 0 when stock is not
                                ' positive. "★" marks items with a nonzero SetType.
                                code5(currentPos + j0) = MyString.PadRight(drsGoods(j0)("GoodsName").ToString, 40) & " " & MyString.PadLeft(capacityDouble.ToString("#,0"), 10) & " " & MyString.PadLeft(caseInt.ToString("#,0"), 10) & " " & MyString.PadLeft(stockAmount1.ToString("#,0"), 10) & " " & MyString.PadLeft(IIf(settypeInt = 0, "  ", "★"), 2) & " " & MyString.PadLeft(costPrice.ToString("#,0"), 10) & " " & IIf(costPriceTaxConfig > 0, IIf(costPriceTaxConfig = 1, "外", "内"), "非") & " " & MyString.PadLeft(CDbl(IIf(stockAmount1 > 0, costPrice * stockAmount1, 0)).ToString("#,0"), 15)
                            End If
                        Next
                    End If

                    ' The grand totals add every section that produced a line, whether its figures
                    ' came from GetReport or were recomputed.
                    allAmountTotal += allAmount
                    allAmountTotal1 += allAmount1

                    ' currentPos jumps to the padded length, so the next section starts on a new
                    ' page. Example: 30 goods fill 50 slots, and the next section starts at slot
                    ' 50, the first line of page 3.
                    If iTarget = 2 Then
                        ' 受払
                        currentPos = code5.Length

                        ' This fills a heading for every page added by this section. Example:
                        ' starting at page index 0 with section5 now 2 long, pages 0 and 1 both
                        ' get this section's name.
                        For j0 As Integer = currentPageItemCount To section5.Length - 1
                            section5(j0) = MyString.PadRight(DB.GetSectionInfo(listSection(i0)).ToString, 40)
                        Next

                        ' The next section's headings start after the pages this section has
                        ' filled.
                        currentPageItemCount = section5.Length
                    ElseIf iTarget = 1 Then
                        ' 報告
                        name5(currentPos) = DB.GetSectionInfo(listSection(i0)).ToString
                        ' The department line holds 40 blank characters, then sales and stock
                        ' volumes each divided by 1000 and right-aligned in 15 characters with an
                        ' L. Example: 36000 prints as 36 L.
                        code5(currentPos) = MyString.PadLeft("", 40) & " " & MyString.PadLeft((MyRound.Round(allAmount / 1000, 5)).ToString("#,0"), 15) & "L " & MyString.PadLeft((MyRound.Round(allAmount1 / 1000, 5)).ToString("#,0"), 15) & "L"
                        ' Each section writes one slot, leaving the spare slot after it free.
                        currentPos += 1
                    End If
                End If
            Next

            ' The progress form is closed here only when all sections finished. Cancel paths have
            ' already closed it.
            If iTarget = 1 OrElse iTarget = 2 Then
                CalcForm.CloseForm()
            End If

            If iTarget = 1 Then
                ' title0 holds the heading in entry 0, the period in entry 1, the print time in
                ' entry 2 and the column heading in entry 5. Entries 3 and 4 stay empty.
                title0(0) = "酒類販売数量報告用"
            ElseIf iTarget = 2 Then
                title0(0) = "　受　　払　　用　"
            End If

            ' Example: a 2023/04 to 2024/03 range gives "2023/04/01～2024/03/31".
            title0(1) = dayFrom.ToString("yyyy/MM/dd") & "～" & dayTo.ToString("yyyy/MM/dd")
            title0(2) = Now.ToString("(yyyy/MM/dd HH:mm)")

            If iTarget = 1 AndAlso code5.Length > 0 Then

                ' The spare last slot reserved per section becomes the grand total line "計".
                name5(name5.Length - 1) = "計"
                ' Example: two sections with stock volumes 36000 and 9000 give a stock total line
                ' of 45 L.
                code5(code5.Length - 1) = MyString.PadLeft("", 40) & " " & MyString.PadLeft((MyRound.Round(allAmountTotal / 1000, 5)).ToString("#,0"), 15) & "L " & MyString.PadLeft((MyRound.Round(allAmountTotal1 / 1000, 5)).ToString("#,0"), 15) & "L"

                '上記
                title0(5) = MyString.PadRight("".ToString(), 40) & " " & MyString.PadLeft("販売数量", 15) & "  " & MyString.PadLeft("在庫数量", 15)
            ElseIf iTarget = 2 Then
                '上記
                title0(5) = MyString.PadRight("商品名".ToString(), 40) & " " & MyString.PadLeft("容量", 10) & " " & MyString.PadLeft("入数", 10) & " " & MyString.PadLeft("在庫数", 10) & " " & MyString.PadLeft("仕入単価", 16) & " " & MyString.PadLeft("現在庫高", 15)
            End If
        End If

        ' This check runs after the progress form is closed, so the message or the printer class
        ' appears on its own.
        If iTarget = 1 OrElse iTarget = 2 Then
            ' code5 starts as an empty array, so a run that produced no lines reaches the "no
            ' goods" message.
            If code5 Is Nothing OrElse code5.Length = 0 Then

                ' 該当データなし
                MsgBoxForm.ShowBox(Me, "検索結果", "条件の商品がありません", "了解", 0, 0)
            Else
                ' The count shown includes the padding lines added to fill pages.
                Me.WriteStatusBar(code5.Length.ToString, Color.Black, 2)

                ' 印刷フォームを表示する
                If Config.GetOutSaleSlipPrinterType = "VP880" OrElse Config.GetOutSaleSlipPrinterType = "1" Then

                    ' A configured printer type of "VP880" or "1" selects the VP880 class, and any
                    ' other value selects Printer2. Both receive the same arrays, this form, and
                    ' printFlag 0 or 1 from F10 or F11.
                    Dim p As New VP880
                    p.Start3(title0, section5, code5, name5, Me, printFlag)
                Else

                    Dim p As New Printer2
                    p.Start3(title0, section5, code5, name5, Me, printFlag)
                End If
            End If
        End If
    End Sub

End Class
