''' <summary>
''' Edits a register's touch-panel layout kept in the shared row array touchPanelDR. In that array,
''' rows with Page 0 are page headers (Num is the page number, with Name and Color), rows with Page
''' 1 or more are buttons (Num 1 to 48 on that page), and rows with Page -2 hold ColorDialog custom
''' colors by index. ShowForm resets the selection and binds the 48 button labels and 8 page labels
''' into arrays before showing the form; LoadInit then takes the edit lock, loads the rows and
''' paints them through UpdatePageButton, UpdatePageSetting, UpdateButton and UpdateButtonSetting.
''' Page and button clicks move page, pageTab and btnNo and repaint, while the F keys, text boxes
''' and color dialogs change rows in memory through SetPage and SetButton. F10 saves the whole array
''' with PutTouchPanel, and Unload releases the edit lock.
''' </summary>
Public Class SettingMenuForm
    Inherits BaseFButtonForm1

    ''' <summary>
    ''' Key passed to GetVersion, PutVersion and both edit-lock calls, so the lock check and the
    ''' save stamp all address one entry.
    ''' </summary>
    Private Shared ReadOnly versionType As Integer = 11

    ''' <summary>
    ''' Passed to SetEditOnStoreCodeRegCode and shown in the read-only status text: store 1 and
    ''' register 2 with results 0 and 3 read "読取モード - 1-2(0,3)". Being Shared, the values persist
    ''' between openings of the form.
    ''' </summary>
    Private Shared editStoreCode As Integer = 0
    Private Shared editRegCode As Integer = 0

    ''' <summary>
    ''' All rows of the layout, replaced as a whole by load, page edits and save. Nothing means no
    ''' rows, and every reader checks for that before looping.
    ''' </summary>
    Private Shared touchPanelDR() As DataRow = Nothing
    ''' <summary>
    ''' Row of the selected page and btnNo, or Nothing when that button has no row. It is set by
    ''' UpdateButton, FindTouchDR and SetButton, and read by the F2, F3, text and color handlers to
    ''' keep a button's code and type.
    ''' </summary>
    Private Shared touchDR As DataRow = Nothing

    ''' <summary>
    ''' Labels of the button grid in order, with index = (row - 1) * 8 + column - 1, so
    ''' ButtonLabel34 sits at index 19 and is button number 20.
    ''' </summary>
    Private Shared buttonLabels(47) As ButtonLabel
    ''' <summary>
    ''' Eight page radio labels; the visible pages are (pageTab - 1) * 8 + 1 to pageTab * 8, so tab
    ''' 2 shows pages 9 to 16.
    ''' </summary>
    Private Shared pageLabel(7) As ButtonLabel

    ''' <summary>
    ''' pageTab is 1 or 2, page is the absolute page number and btnNo is 1 to 48. Every label index
    ''' is derived from these, so they must stay in range.
    ''' </summary>
    Private pageTab As Integer = 1
    Private page As Integer = 1
    Private btnNo As Integer = 1

    ''' <summary>
    ''' Resets the selection to page 1, button 1 and fills both label arrays before Me.Show, since
    ''' every update method indexes these arrays and fails on entries left unfilled.
    ''' </summary>
    Public Sub ShowForm(ByVal mainForm As Form)

        'クローズ通知あり
        PutCloseNotify(True)

        WriteStatusBar(" ", Color.Black, 1)
        WriteStatusBar(" ", Color.Black, 2)

        ' ページ初期化
        pageTab = 1
        page = 1
        btnNo = 1

        ' Set here as well, so the labels are right even when LoadInit stops before
        ' UpdatePageSetting runs.
        PageNumLabel.Text = "ページ番号：" + page.ToString()
        ButtonNumLabel.Text = "ボタン番号：" + btnNo.ToString()

        buttonLabels(0) = ButtonLabel11
        buttonLabels(1) = ButtonLabel12
        buttonLabels(2) = ButtonLabel13
        buttonLabels(3) = ButtonLabel14
        buttonLabels(4) = ButtonLabel15
        buttonLabels(5) = ButtonLabel16
        buttonLabels(6) = ButtonLabel17
        buttonLabels(7) = ButtonLabel18

        buttonLabels(8) = ButtonLabel21
        buttonLabels(9) = ButtonLabel22
        buttonLabels(10) = ButtonLabel23
        buttonLabels(11) = ButtonLabel24
        buttonLabels(12) = ButtonLabel25
        buttonLabels(13) = ButtonLabel26
        buttonLabels(14) = ButtonLabel27
        buttonLabels(15) = ButtonLabel28

        buttonLabels(16) = ButtonLabel31
        buttonLabels(17) = ButtonLabel32
        buttonLabels(18) = ButtonLabel33
        buttonLabels(19) = ButtonLabel34
        buttonLabels(20) = ButtonLabel35
        buttonLabels(21) = ButtonLabel36
        buttonLabels(22) = ButtonLabel37
        buttonLabels(23) = ButtonLabel38

        buttonLabels(24) = ButtonLabel41
        buttonLabels(25) = ButtonLabel42
        buttonLabels(26) = ButtonLabel43
        buttonLabels(27) = ButtonLabel44
        buttonLabels(28) = ButtonLabel45
        buttonLabels(29) = ButtonLabel46
        buttonLabels(30) = ButtonLabel47
        buttonLabels(31) = ButtonLabel48

        buttonLabels(32) = ButtonLabel51
        buttonLabels(33) = ButtonLabel52
        buttonLabels(34) = ButtonLabel53
        buttonLabels(35) = ButtonLabel54
        buttonLabels(36) = ButtonLabel55
        buttonLabels(37) = ButtonLabel56
        buttonLabels(38) = ButtonLabel57
        buttonLabels(39) = ButtonLabel58

        buttonLabels(40) = ButtonLabel61
        buttonLabels(41) = ButtonLabel62
        buttonLabels(42) = ButtonLabel63
        buttonLabels(43) = ButtonLabel64
        buttonLabels(44) = ButtonLabel65
        buttonLabels(45) = ButtonLabel66
        buttonLabels(46) = ButtonLabel67
        buttonLabels(47) = ButtonLabel68

        pageLabel(0) = ButtonLabelRad1
        pageLabel(1) = ButtonLabelRad2
        pageLabel(2) = ButtonLabelRad3
        pageLabel(3) = ButtonLabelRad4
        pageLabel(4) = ButtonLabelRad5
        pageLabel(5) = ButtonLabelRad6
        pageLabel(6) = ButtonLabelRad7
        pageLabel(7) = ButtonLabelRad8

        'モードレス？
        Me.Show()

    End Sub

    ''' <summary>
    ''' Sets up the F keys, chooses between edit and read-only mode, loads the layout and fills the
    ''' goods list. Any exception closes the form, while a failed layout load only reports the
    ''' failure and leaves the form open with empty panels.
    ''' </summary>
    Protected Overrides Sub LoadInit()
        Dim errCode As Integer = 0

        Try

            '初期処理

            SetInitial(False)

            PutF2Text("部門選択")
            PutF2Enabled(True)

            PutF3Text("商品選択")
            PutF3Enabled(True)

            '通信モードのときには
            If Config.GetConnectAddress() = Config.GetWaitAddress() Then
                PutF4Text("編集モード移行")
                PutF4Enabled(True)
            End If

            PutF6Text("ページ編集...")
            PutF6Enabled(True)

            PutF10Text("登録")
            PutF10Enabled(True)

            PutF12Text("閉じる")

            '編集可能かチェック

            Dim version As Double = 0
            ' ret1 and ret2 start at -10 so that the status text shows -10 for a step that did not
            ' run: a GetVersion that returns 2 gives "(2,-10)", because the lock call is then
            ' skipped.
            Dim ret1 As Integer = -10
            ret1 = DB.GetVersion(versionType, version)

            Dim ret2 As Integer = -10
            If ret1 = 0 Then
                ret2 = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, version, Config.GetStoreNo, Config.GetTerminalNo, editStoreCode, editRegCode)
            End If

            ' Edit mode needs both the version read and the lock call to return 0. Otherwise F10
            ' is disabled, so the layout can still be browsed and changed in memory but not saved.
            If ret1 = 0 AndAlso ret2 = 0 Then
                WriteStatusBar("編集モード", Color.Black, 2)
                TitleColor = SystemColors.ControlText
                PutF10Enabled(True)

            Else
                WriteStatusBar("読取モード - " + editStoreCode.ToString() + "-" + _
                    editRegCode.ToString() + "(" + ret1.ToString + "," + ret2.ToString + ")", Color.Red, 2)
                TitleColor = Color.Red
                PutF10Enabled(False)

                MsgBoxForm.ShowBox(Me, "読み取りモード", _
                "参照などの読み取りはできますが" + vbNewLine + _
                "登録などの更新作業はできません。" + vbNewLine + vbNewLine + _
                "＊サーバにて「編集モード移行 F4」で解除できます。", "了解", 1, 0)

            End If

            ' Exit Try skips the painting and the list filling but leaves errCode at 0, so the
            ' form stays open.
            If DB.GetTouchPanel(touchPanelDR) <> 0 Then
                WriteStatusBar("設定開始失敗", Color.Black, 1)
                MsgBoxForm.ShowBox(Me, "設定", "設定開始に失敗しました" + vbNewLine + _
                    "一度閉じて再度開いてください", "了解", 0, 0)
                Exit Try
            End If

            ' The order matters: UpdatePageSetting reads the page label that UpdatePageButton
            ' fills, and UpdateButtonSetting copies the label text that UpdateButton sets.
            UpdatePageButton()
            UpdatePageSetting()
            UpdateButton()
            UpdateButtonSetting()

            'データグリッド初期化
            ListBox1.Items.Clear()

            Dim rds() As DataRow = Nothing
            Dim rd As DataRow = Nothing
            Dim goodsCode As Double = 0
            Dim goodsName As String
            ' This local page hides the field, so filling the list leaves the selected page
            ' unchanged.
            Dim page As Integer
            Dim num As Integer

            ' Lists the goods of menu pages 1 to 8 only, as "page-num|name|": the third row of
            ' page 2 becomes "2- 3|" plus the name padded to 18 plus "|". Rows whose code is not a
            ' positive number, or whose goods lookup fails, are skipped, but num + 1 still counts
            ' them, so numbers can have gaps.
            For page = 1 To 8
                rds = Nothing
                If DB.GetMenu(page, rds) = 0 Then
                    If Not rds Is Nothing AndAlso rds.Length > 0 Then
                        For num = 0 To rds.Length - 1
                            rd = Nothing
                            goodsCode = 0
                            If Double.TryParse(rds(num)("GoodsCode").ToString, goodsCode) AndAlso _
                                    goodsCode > 0 Then
                                If DB.GetGoodsInfo(goodsCode.ToString, False, rd) = 0 AndAlso _
                                        Not rd Is Nothing Then
                                    goodsName = rd("GoodsName").ToString
                                    ListBox1.Items.Add(page.ToString + "-" + (num + 1).ToString.PadLeft(2) + _
                                                       "|" + MyString.FillSpaceString(goodsName, 18) + "|")
                                End If
                            End If
                        Next
                    End If
                End If
            Next

            'ラジオボタン
            Dim rds2() As DataRow = Nothing
            Dim rad As Integer
            ' This runs after UpdatePageButton, so category names 1 to 8 replace the page header
            ' names on the radio labels until the next UpdatePageButton call. Category values
            ' outside 1 to 8, or ones that do not parse, are ignored.
            If DB.GetMenuCategoryName(8, rds2) = 0 Then
                If Not rds2 Is Nothing AndAlso rds2.Length > 0 Then
                    rad = 0
                    For i As Integer = 0 To rds2.Length - 1
                        rad = 0
                        If Integer.TryParse(rds2(i)("Category").ToString, rad) Then
                            Select Case rad
                                Case 1
                                    ButtonLabelRad1.LText = rds2(i)("CategoryName").ToString
                                Case 2
                                    ButtonLabelRad2.LText = rds2(i)("CategoryName").ToString
                                Case 3
                                    ButtonLabelRad3.LText = rds2(i)("CategoryName").ToString
                                Case 4
                                    ButtonLabelRad4.LText = rds2(i)("CategoryName").ToString
                                Case 5
                                    ButtonLabelRad5.LText = rds2(i)("CategoryName").ToString
                                Case 6
                                    ButtonLabelRad6.LText = rds2(i)("CategoryName").ToString
                                Case 7
                                    ButtonLabelRad7.LText = rds2(i)("CategoryName").ToString
                                Case 8
                                    ButtonLabelRad8.LText = rds2(i)("CategoryName").ToString
                            End Select
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            ' Any exception in the steps above leads to the form closing below.
            errCode = 1
        End Try

        If errCode <> 0 Then
            'フォームクローズ
            CloseForm()
        End If
    End Sub

    ''' <summary>
    ''' Releases the edit lock for versionType when the form unloads; the result is not checked.
    ''' </summary>
    Protected Overrides Sub Unload()

        If SendComEditStoreCodeRegCode.SetEditOffStoreCodeRegCode(versionType, Config.GetStoreNo, Config.GetTerminalNo) = 0 Then
        End If

    End Sub

    Protected Overrides Sub F1Button_Click()


    End Sub
    ''' <summary>
    ''' Picks a section for the selected button, with the dialog starting on the current code. On a
    ''' positive pick, the section name is appended to the label text when the label is empty, when
    ''' the button held goods (type 1), or when it held a different section. Example: a label "A" on
    ''' section 5 that is re-picked as section 5 stays "A".
    ''' </summary>
    Protected Overrides Sub F2Button_Click()

        Dim code As Double = 0
        Dim codeType As Integer = 0
        If Not touchDR Is Nothing Then
            If touchDR("Code") IsNot System.DBNull.Value Then Double.TryParse(touchDR("Code").ToString, code)
            If touchDR("CodeType") IsNot System.DBNull.Value Then Integer.TryParse(touchDR("CodeType").ToString, codeType)
        End If

        Dim setCode As Double = code

        If SelectSectionForm.ShowForm(Me, setCode) = 0 AndAlso setCode > 0 Then

            Dim setName As String = buttonLabels(btnNo - 1).LText
            If setName.Length = 0 OrElse codeType = 1 OrElse _
                    (code <> setCode AndAlso codeType = 2) Then
                setName += DB.GetSectionInfo(CInt(setCode))
            End If
            ' The color comes from the label, so picking a section keeps the button's color while
            ' the row becomes type 2.
            SetButton(setName, buttonLabels(btnNo - 1).ButtonBackColor, setCode, 2)
        End If

    End Sub
    ''' <summary>
    ''' Picks goods for the selected button, with the search starting from 0. The goods name is
    ''' appended when the label is empty, when the button held a section (type 2), or when it held
    ''' different goods.
    ''' </summary>
    Protected Overrides Sub F3Button_Click()

        Dim code As Double = 0
        Dim codeType As Integer = 0
        If Not touchDR Is Nothing Then
            If touchDR("Code") IsNot System.DBNull.Value Then Double.TryParse(touchDR("Code").ToString, code)
            If touchDR("CodeType") IsNot System.DBNull.Value Then Integer.TryParse(touchDR("CodeType").ToString, codeType)
        End If

        Dim setCode As Double = 0.0

        If SearchGoodsForm.ShowForm(Me, setCode, -1) = 0 AndAlso setCode > 0.0 Then

            Dim setName As String = buttonLabels(btnNo - 1).LText
            Dim rd As DataRow = Nothing
            If DB.GetGoodsInfo(setCode.ToString, True, rd) = 0 AndAlso Not rd Is Nothing Then
                If setName.Length = 0 OrElse codeType = 2 OrElse _
                    (code <> setCode AndAlso codeType = 1) Then
                    setName += rd("GoodsName").ToString
                End If
            End If
            ' This runs even when the goods lookup failed; then the name stays as it was, but the
            ' row still becomes type 1 with the picked code.
            SetButton(setName, buttonLabels(btnNo - 1).ButtonBackColor, setCode, 1)

        End If


    End Sub
    ''' <summary>
    ''' Writes store and register code 0 for versionType, then retries the same version and lock
    ''' sequence as LoadInit and updates the mode text, title color and F10 from the result. F4
    ''' stays disabled while this runs, so it cannot be pressed again mid-way.
    ''' </summary>
    Protected Overrides Sub F4Button_Click()
        'F4 編集モード
        '編集中ボタンを押下不可にする
        PutF4Enabled(False)

        If MsgBoxForm.ShowBox(Me, "編集モード", "編集モードへ移行しますか？", _
                "移行", "取消", 0, 0) = Windows.Forms.DialogResult.OK Then

            DB.PutEditStoreCodeRegCode(versionType, 0, 0)

            Dim version As Double = 0
            Dim ret1 As Integer = -10
            ret1 = DB.GetVersion(versionType, version)

            Dim ret2 As Integer = -10
            If ret1 = 0 Then
                ret2 = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, version, Config.GetStoreNo, Config.GetTerminalNo, _
                    editStoreCode, editRegCode)
            End If

            If ret1 = 0 AndAlso ret2 = 0 Then
                WriteStatusBar("編集モード", Color.Black, 2)
                TitleColor = SystemColors.ControlText
                PutF10Enabled(True)
            Else
                WriteStatusBar("読取モード - " + editStoreCode.ToString() + "-" + _
                    editRegCode.ToString() + "(" + ret1.ToString + "," + ret2.ToString + ")", Color.Red, 2)
                TitleColor = Color.Red
                PutF10Enabled(False)
            End If

            MsgBoxForm.ShowBox(Me, "編集モード", "完了しました", "了解", 0, 0)
        End If

        '編集中ボタンを押下可にする
        PutF4Enabled(True)

    End Sub
    Protected Overrides Sub F5Button_Click()

    End Sub
    ''' <summary>
    ''' Runs the page dialog for the selected page: retCode 1 clears it, 2 deletes it and 3 inserts
    ''' an empty page before it. Each confirm box puts いいえ first and はい second, and the action runs
    ''' on Cancel, the result that pairs with the second button. Each action builds a new array w of
    ''' kept rows and replaces touchPanelDR with it.
    ''' </summary>
    Protected Overrides Sub F6Button_Click()

        'ページ編集

        Dim retCode As Integer = 0

        If TouchSubPageEditForm.ShowForm(Me, page, retCode) = 0 AndAlso retCode > 0 Then

            If retCode = 1 AndAlso MsgBoxForm.ShowBox(Me, "ページ編集確認", _
                    page.ToString + "ページをクリアしますか？", _
                    "いいえ", "はい", 0, 0) = Windows.Forms.DialogResult.Cancel Then

                ' クリア
                If Not touchPanelDR Is Nothing AndAlso touchPanelDR.Length > 0 Then

                    Dim w As DataRow()

                    w = Nothing
                    For Each rd As DataRow In touchPanelDR
                        ' Clear keeps every row except this page's header (Page 0, Num page) and
                        ' its buttons (Page = page). Custom color rows and all other pages are
                        ' untouched.
                        If CInt(rd("Page")) <> 0 OrElse _
                                CInt(rd("Num")) <> page Then
                            If CInt(rd("Page")) <> page Then
                                If Not w Is Nothing AndAlso w.Length > 0 Then
                                    ' ReDim w(n) makes n + 1 slots, so ReDim Preserve w(w.Length)
                                    ' grows the array by one and the row goes into the new last
                                    ' slot.
                                    ReDim Preserve w(w.Length)
                                Else
                                    ReDim w(0)
                                End If
                                w(w.Length - 1) = rd

                            End If
                        End If
                    Next
                    ' touchPanelDR now holds only the kept rows. It becomes Nothing when none are
                    ' kept, which every update method accepts.
                    touchPanelDR = w

                    ' Repaints from the new array. UpdateButton also re-selects touchDR for page
                    ' and btnNo, and that row is then used to rewrite the info label.
                    UpdatePageButton()
                    UpdatePageSetting()
                    UpdateButton()
                    UpdateButtonSetting()

                    Dim setCode As Double = 0.0
                    Dim setCodeType As Integer = 0
                    If Not touchDR Is Nothing Then
                        If touchDR("Code") IsNot System.DBNull.Value Then Double.TryParse(touchDR("Code").ToString, setCode)
                        If touchDR("CodeType") IsNot System.DBNull.Value Then Integer.TryParse(touchDR("CodeType").ToString, setCodeType)
                    End If
                    SetButtonInfo(setCode, setCodeType)
                End If


            ElseIf retCode = 2 AndAlso MsgBoxForm.ShowBox(Me, "ページ編集確認", _
                    page.ToString + "ページを削除しますか？", _
                    "いいえ", "はい", 0, 0) = Windows.Forms.DialogResult.Cancel Then

                ' 削除
                If Not touchPanelDR Is Nothing AndAlso touchPanelDR.Length > 0 Then

                    Dim w As DataRow()

                    w = Nothing
                    ' Delete drops the same rows as clear, then closes the gap: headers with Num
                    ' above page and buttons on later pages move down one. Deleting page 3 turns
                    ' page 5 buttons into page 4 and header Num 5 into 4. Rows with Page -2, or
                    ' with Page 0 and Num 0, match neither shift and are kept as they are.
                    For Each rd As DataRow In touchPanelDR
                        If CInt(rd("Page")) <> 0 OrElse _
                                CInt(rd("Num")) <> page Then

                            If CInt(rd("Page")) <> page Then

                                If CInt(rd("Page")) = 0 AndAlso _
                                        CInt(rd("Num")) > page Then
                                    rd("Num") = CInt(rd("Num")) - 1

                                ElseIf CInt(rd("Page")) > page Then
                                    rd("Page") = CInt(rd("Page")) - 1

                                End If

                                If Not w Is Nothing AndAlso w.Length > 0 Then
                                    ReDim Preserve w(w.Length)
                                Else
                                    ReDim w(0)
                                End If
                                w(w.Length - 1) = rd

                            End If

                        End If
                    Next
                    touchPanelDR = w

                    UpdatePageButton()
                    UpdatePageSetting()
                    UpdateButton()
                    UpdateButtonSetting()

                    Dim setCode As Double = 0.0
                    Dim setCodeType As Integer = 0
                    If Not touchDR Is Nothing Then
                        If touchDR("Code") IsNot System.DBNull.Value Then Double.TryParse(touchDR("Code").ToString, setCode)
                        If touchDR("CodeType") IsNot System.DBNull.Value Then Integer.TryParse(touchDR("CodeType").ToString, setCodeType)
                    End If
                    SetButtonInfo(setCode, setCodeType)

                End If

            ElseIf retCode = 3 AndAlso MsgBoxForm.ShowBox(Me, "ページ編集確認", _
                    page.ToString + "ページの前にページを挿入しますか？" + vbNewLine + _
                    (2 * pageLabel.Length).ToString + "ページが削除されますがよろしいですか？", _
                    "いいえ", "はい", 0, 0) = Windows.Forms.DialogResult.Cancel Then

                ' 挿入
                If Not touchPanelDR Is Nothing AndAlso touchPanelDR.Length > 0 Then

                    Dim w As DataRow()

                    w = Nothing
                    ' Insert drops the header and buttons of the last page, 2 * 8 = 16, then moves
                    ' headers with Num at or above page and buttons on page or later up by one.
                    ' Inserting at 3 makes old page 3 into page 4 and old page 15 into page 16,
                    ' and leaves page 3 empty.
                    For Each rd As DataRow In touchPanelDR
                        'ヘッダ部
                        If CInt(rd("Page")) <> 0 OrElse _
                                CInt(rd("Num")) <> 2 * pageLabel.Length Then
                            'ボディ部
                            If CInt(rd("Page")) <> 2 * pageLabel.Length Then
                                If CInt(rd("Page")) = 0 AndAlso _
                                        CInt(rd("Num")) >= page Then
                                    rd("Num") = CInt(rd("Num")) + 1

                                ElseIf CInt(rd("Page")) >= page Then
                                    rd("Page") = CInt(rd("Page")) + 1

                                End If

                                If Not w Is Nothing AndAlso w.Length > 0 Then
                                    ReDim Preserve w(w.Length)
                                Else
                                    ReDim w(0)
                                End If
                                w(w.Length - 1) = rd

                            End If
                        End If
                    Next
                    touchPanelDR = w

                    UpdatePageButton()
                    UpdatePageSetting()
                    UpdateButton()
                    UpdateButtonSetting()

                    Dim setCode As Double = 0.0
                    Dim setCodeType As Integer = 0
                    If Not touchDR Is Nothing Then
                        If touchDR("Code") IsNot System.DBNull.Value Then Double.TryParse(touchDR("Code").ToString, setCode)
                        If touchDR("CodeType") IsNot System.DBNull.Value Then Integer.TryParse(touchDR("CodeType").ToString, setCodeType)
                    End If
                    SetButtonInfo(setCode, setCodeType)

                End If

            End If

        End If


    End Sub
    Protected Overrides Sub F7Button_Click()

    End Sub
    Protected Overrides Sub F8Button_Click()

    End Sub
    Protected Overrides Sub F9Button_Click()

    End Sub
    ''' <summary>
    ''' Saves the whole row array. On success, the version for versionType is stamped with the save
    ''' time as yyyyMMddHHmmss. The rows are then read back so touchPanelDR matches the stored data,
    ''' and touchDR is found again among them for page and btnNo, since it pointed into the old
    ''' array. The register screens are refreshed only if the read-back succeeds.
    ''' </summary>
    Protected Overrides Sub F10Button_Click()

        ' F10 登録

        ' 登録
        If DB.PutTouchPanel(touchPanelDR) = 0 Then


            DB.PutVersion(versionType, Now.ToString("yyyyMMddHHmmss"))
            WriteStatusBar("登録完了", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "登録", "登録完了", "了解", 0, 0)
            ' Cleared first, so if the read-back fails, touchDR stays Nothing and no row of the
            ' saved array is left selected.
            touchDR = Nothing
            If DB.GetTouchPanel(touchPanelDR) = 0 Then
                FindTouchDR()
                '登録画面更新
                TouchForm.UpdateForm()

                'レジスター2タッチパネルフォーム更新
                RegisterForm2.UpdateForm()
            End If
        Else
            WriteStatusBar("登録失敗", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "登録", "登録失敗", "了解", 0, 0)

        End If

    End Sub

    Protected Overrides Sub F11Button_Click()

    End Sub

    ''' <summary>
    ''' Closes only on OK, which pairs here with the first button, はい.
    ''' </summary>
    Protected Overrides Sub F12Button_Click()

        ' F12 閉じる
        If MsgBoxForm.ShowBox(Me, "タッチパネル設定", "閉じますか？", _
                "はい", "いいえ", 0, 0) = Windows.Forms.DialogResult.OK Then
            ' フォームを閉じる
            CloseForm()
        End If

    End Sub

    Private Sub InputBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    End Sub

    ''' <summary>
    ''' Enter and Escape are marked handled so the text box does not process them further; only
    ''' Enter commits. type 1 is the button name box and type 2 is the page name box.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = vbCr OrElse e.KeyChar = Chr(27) Then
            e.Handled = True
            If e.KeyChar = vbCr Then
                InputBox_KeyPress(type)
            End If
        End If
    End Sub

    Private Sub InputBox_KeyPress(ByVal type As Integer)

        ' A button name commit keeps the label's color and the row's code and type, so only the
        ' name changes.
        If type = 1 Then
            ' Commits only while ShiftKey is False.
            If ShiftKey = False Then
                Dim setName As String = ButtonTextBox.Text
                Dim setColor As Integer = buttonLabels(btnNo - 1).ButtonBackColor
                Dim setCode As Double = 0.0
                Dim setCodeType As Integer = 0
                If Not touchDR Is Nothing Then
                    If touchDR("Code") IsNot System.DBNull.Value Then Double.TryParse(touchDR("Code").ToString, setCode)
                    If touchDR("CodeType") IsNot System.DBNull.Value Then Integer.TryParse(touchDR("CodeType").ToString, setCodeType)
                End If
                SetButton(setName, setColor, setCode, setCodeType)

            End If
        ElseIf type = 2 Then
            If ShiftKey = False Then
                Dim setName As String = PageTextBox.Text
                ' The label index is page - (pageTab - 1) * 8 - 1: page 11 on tab 2 is index 2,
                ' the third label. The page name keeps that label's current color.
                Dim setColor As Integer = pageLabel(page - (pageTab - 1) * pageLabel.Length - 1).ButtonBackColor
                SetPage(setName, setColor)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Switching tabs shifts page by 8 so the same radio slot stays selected: page 3 on tab 1
    ''' becomes page 11 on tab 2. Clicking the active tab does nothing.
    ''' </summary>
    Private Sub ButtonLabelRad1112_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabelRad11.Click, ButtonLabelRad12.Click
        If DirectCast(sender, ButtonLabel).Name = "ButtonLabelRad11" Then
            If pageTab <> 1 Then
                pageTab = 1
                page -= pageLabel.Length
                UpdatePageButton()
                UpdatePageSetting()
                UpdateButton()
                UpdateButtonSetting()
            End If
        ElseIf DirectCast(sender, ButtonLabel).Name = "ButtonLabelRad12" Then
            If pageTab <> 2 Then
                pageTab = 2
                page += pageLabel.Length
                UpdatePageButton()
                UpdatePageSetting()
                UpdateButton()
                UpdateButtonSetting()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Clears the eight labels and numbers them with absolute pages (tab 2 shows 9 to 16 in RText).
    ''' It then copies the name and any non-zero color from headers whose Num falls in this tab's
    ''' range.
    ''' </summary>
    Private Sub UpdatePageButton()
        Dim rowNUM As Integer = pageLabel.Length

        For rad As Integer = 1 To rowNUM
            pageLabel(rad - 1).LText = ""
            pageLabel(rad - 1).ButtonBackColor = 0
            pageLabel(rad - 1).RText = ((pageTab - 1) * rowNUM + rad).ToString()
        Next

        If Not touchPanelDR Is Nothing AndAlso touchPanelDR.Length > 0 Then
            For Each rd As DataRow In touchPanelDR
                ' Header Num 12 on tab 2 goes to label 12 - 8 - 1 = 3. Rows with Page 0 and Num 0,
                ' left by button deletion, fall below every range and are never shown.
                If CInt(rd("Page")) = 0 AndAlso _
                        CInt(rd("Num")) > (pageTab - 1) * rowNUM AndAlso _
                        CInt(rd("Num")) <= pageTab * rowNUM Then
                    If rd("Name") IsNot System.DBNull.Value Then
                        pageLabel(CInt(rd("Num")) - (pageTab - 1) * rowNUM - 1).LText = rd("Name").ToString()
                    End If
                    If rd("Color") IsNot System.DBNull.Value AndAlso _
                            CInt(rd("Color")) <> 0 Then
                        pageLabel(CInt(rd("Num")) - (pageTab - 1) * rowNUM - 1).ButtonBackColor = CInt(rd("Color"))
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Shows the absolute page number and copies the selected page label's name into the page text
    ''' box.
    ''' </summary>
    Private Sub UpdatePageSetting()
        PageNumLabel.Text = "ページ番号：" + page.ToString()
        PageTextBox.Text() = pageLabel(page - (pageTab - 1) * pageLabel.Length - 1).LText
    End Sub

    ''' <summary>
    ''' Repaints the whole grid for the current page and re-selects touchDR. Because touchDR is
    ''' cleared first, it stays Nothing when the selected button has no row. Button rows with Num
    ''' outside 1 to 48 are ignored.
    ''' </summary>
    Private Sub UpdateButton()
        Dim rowNUM As Integer = buttonLabels.Length

        For rad As Integer = 1 To rowNUM
            buttonLabels(rad - 1).LText = ""
            buttonLabels(rad - 1).ButtonBackColor = 0
        Next
        ButtonTextBox.Text() = ""
        ButtonInfoLabel.Text = "ボタン情報"
        touchDR = Nothing

        If Not touchPanelDR Is Nothing AndAlso touchPanelDR.Length > 0 Then

            For Each rd As DataRow In touchPanelDR

                If CInt(rd("Page")) = page AndAlso _
                        CInt(rd("Num")) >= 1 AndAlso _
                        CInt(rd("Num")) <= rowNUM Then

                    If rd("Name") IsNot System.DBNull.Value Then
                        buttonLabels(CInt(rd("Num")) - 1).LText = rd("Name").ToString()
                    End If
                    If rd("Color") IsNot System.DBNull.Value AndAlso CInt(rd("Color")) <> 0 Then
                        buttonLabels(CInt(rd("Num")) - 1).ButtonBackColor = CInt(rd("Color"))
                    End If

                    ' The selected button fills the text box and the info label. If several rows
                    ' match, each one overwrites the last, so the last one found wins.
                    If CInt(rd("Num")) = btnNo Then
                        touchDR = rd
                        If rd("Name") IsNot System.DBNull.Value Then
                            ButtonTextBox.Text = rd("Name").ToString()
                        End If

                        Dim colorValue As Integer = 0
                        If rd("Color") IsNot System.DBNull.Value Then
                            Integer.TryParse(rd("Color").ToString, colorValue)
                        End If

                        Dim code As Double = 0.0
                        If rd("Code") IsNot System.DBNull.Value Then
                            Double.TryParse(rd("Code").ToString, code)
                        End If
                        Dim codeType As Integer = 0
                        If rd("CodeType") IsNot System.DBNull.Value Then
                            Integer.TryParse(rd("CodeType").ToString, codeType)
                        End If
                        SetButtonInfo(code, codeType)

                    End If
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Points touchDR at the row of the current page and btnNo, or at Nothing if there is none.
    ''' </summary>
    Private Sub FindTouchDR()
        touchDR = Nothing
        If Not touchPanelDR Is Nothing Then
            For Each rd As DataRow In touchPanelDR
                If CInt(rd("Page")) = page AndAlso _
                        CInt(rd("Num")) = btnNo Then
                    ' There is no Exit For, so with duplicate rows the last one in the array is
                    ' kept, as in UpdateButton.
                    touchDR = rd
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Places the delete label 6 pixels right of the number label's current right edge, then copies
    ''' the selected button label's name into the text box.
    ''' </summary>
    Private Sub UpdateButtonSetting()

        ButtonNumLabel.Text = "ボタン番号：" + btnNo.ToString()
        ButtonDeleteLabel.Left = ButtonNumLabel.Left + ButtonNumLabel.Width + 6
        ButtonTextBox.Text() = buttonLabels(btnNo - 1).LText
    End Sub

    Private Sub ButtonLabelRad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ButtonLabelRad1.Click, _
        ButtonLabelRad2.Click, _
        ButtonLabelRad3.Click, _
        ButtonLabelRad4.Click, _
        ButtonLabelRad5.Click, _
        ButtonLabelRad6.Click, _
        ButtonLabelRad7.Click, _
        ButtonLabelRad8.Click

        Dim rad As Integer

        ' "ButtonLabelRad" is 14 characters long, so the rest of the name is the slot digit:
        ' ButtonLabelRad3 gives 3, which on tab 2 selects page 3 + 8 = 11.
        Dim radName As String = DirectCast(sender, Control).Name.Substring(14)
        rad = CInt(radName)
        Dim rowNUM As Integer = pageLabel.Length
        If rad <> page - (pageTab - 1) * rowNUM Then
            '１つ前を抜く
            pageLabel(page - (pageTab - 1) * rowNUM - 1).ButtonBorderStyle = BorderStyle.None
            page = rad + (pageTab - 1) * rowNUM
            pageLabel(page - (pageTab - 1) * rowNUM - 1).ButtonBorderStyle = BorderStyle.FixedSingle

            'ページ番号ボックスの更新
            UpdatePageSetting()
            ' UpdateButtonSetting is not called here; btnNo is unchanged, and UpdateButton refills
            ' the text box from the new page's row, or leaves it empty.
            UpdateButton()

        End If


    End Sub

    Private Sub PageTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PageTextBox.KeyPress
        InputBox_KeyPress(2, e)
    End Sub

    ''' <summary>
    ''' Opens a color dialog for the selected page, seeded with its color and with the stored custom
    ''' colors. On OK, the custom colors are written back to the Page -2 rows, adding any that are
    ''' missing, and the chosen color is applied with the page text box's name through SetPage.
    ''' </summary>
    Private Sub PageButtonColorLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Dim cd As New ColorDialog

        ' ButtonBackColor holds an ARGB integer, read here with Color.FromArgb and written back
        ' below with ToArgb.
        cd.Color = Color.FromArgb(pageLabel(page - (pageTab - 1) * pageLabel.Length - 1).ButtonBackColor)

        'デフォルトでカスタムする色（16個の長さでないといけない）

        Dim colors() As Integer = New Integer() {}
        If Not touchPanelDR Is Nothing AndAlso touchPanelDR.Length > 0 Then
            Dim num As Integer = 0
            ' Num picks the custom color slot: rows with Num 0 and 3 give an array of four
            ' entries, with slots 1 and 2 left at 0.
            For Each rd As DataRow In touchPanelDR
                If CInt(rd("Page")) = -2 Then
                    If Integer.TryParse(rd("Num").ToString, num) AndAlso _
                            colors.Length <= num Then
                        ReDim Preserve colors(num)
                    End If
                    If rd("Color") IsNot System.DBNull.Value AndAlso CInt(rd("Color")) <> 0 Then
                        Integer.TryParse(rd("Color").ToString, colors(num))
                    Else
                        colors(num) = 0
                    End If
                End If
            Next
        End If
        cd.CustomColors = colors

        If cd.ShowDialog() = DialogResult.OK Then

            colors = cd.CustomColors
            ' Each returned custom color i updates the row with Page -2 and Num i, or a new row is
            ' appended. If GetTouchPanelNewDR fails, that color is not kept.
            If Not colors Is Nothing AndAlso colors.Length > 0 Then
                For i As Integer = 0 To colors.Length - 1
                    Dim idExists As Boolean = False

                    If Not touchPanelDR Is Nothing AndAlso touchPanelDR.Length > 0 Then
                        For Each rd As DataRow In touchPanelDR
                            If CInt(rd("Page")) = -2 AndAlso CInt(rd("Num")) = i Then
                                rd("Color") = colors(i)
                                idExists = True
                                Exit For
                            End If
                        Next
                    End If
                    If idExists = False Then
                        Dim rd As DataRow = Nothing
                        If DB.GetTouchPanelNewDR(rd) = 0 AndAlso Not rd Is Nothing Then
                            rd("Page") = -2
                            rd("Num") = i
                            rd("Color") = colors(i)
                            If Not touchPanelDR Is Nothing AndAlso touchPanelDR.Length > 0 Then
                                ReDim Preserve touchPanelDR(touchPanelDR.Length)
                                touchPanelDR(touchPanelDR.Length - 1) = rd
                            Else
                                ReDim touchPanelDR(0)
                                touchPanelDR(0) = rd
                            End If
                        End If
                    End If
                Next
            End If


            Dim setName As String = PageTextBox.Text()
            Dim setColor As Integer = cd.Color.ToArgb()

            SetPage(setName, setColor)

        End If
    End Sub

    ''' <summary>
    ''' Sets the selected page label and updates or adds its header row (Page 0, Num page). When no
    ''' row exists and GetTouchPanelNewDR fails, the change stays on the label only and is not part
    ''' of the array that F10 saves.
    ''' </summary>
    Private Sub SetPage(ByVal name As String, ByVal clr As Integer)

        pageLabel(page - (pageTab - 1) * pageLabel.Length - 1).LText = name
        pageLabel(page - (pageTab - 1) * pageLabel.Length - 1).ButtonBackColor = clr

        Dim idExists As Boolean = False

        If Not touchPanelDR Is Nothing AndAlso touchPanelDR.Length > 0 Then
            For Each rd As DataRow In touchPanelDR
                If CInt(rd("Page")) = 0 AndAlso _
                        CInt(rd("Num")) = page Then
                    rd("Name") = name
                    rd("Color") = clr

                    idExists = True
                    Exit For
                End If
            Next
        End If

        If idExists = False Then
            Dim rd As DataRow = Nothing
            If DB.GetTouchPanelNewDR(rd) = 0 AndAlso Not rd Is Nothing Then
                rd("Page") = 0
                rd("Num") = page
                rd("Name") = name
                rd("Color") = clr
                If Not touchPanelDR Is Nothing AndAlso touchPanelDR.Length > 0 Then
                    ReDim Preserve touchPanelDR(touchPanelDR.Length)
                    touchPanelDR(touchPanelDR.Length - 1) = rd
                Else
                    ReDim touchPanelDR(0)
                    touchPanelDR(0) = rd
                End If
            End If

        End If
    End Sub

    Private Sub ButtonLabel1168_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        ButtonLabel11.Click, _
        ButtonLabel12.Click, _
        ButtonLabel13.Click, _
        ButtonLabel14.Click, _
        ButtonLabel15.Click, _
        ButtonLabel16.Click, _
        ButtonLabel17.Click, _
        ButtonLabel18.Click, _
        ButtonLabel21.Click, _
        ButtonLabel22.Click, _
        ButtonLabel23.Click, _
        ButtonLabel24.Click, _
        ButtonLabel25.Click, _
        ButtonLabel26.Click, _
        ButtonLabel27.Click, _
        ButtonLabel28.Click, _
        ButtonLabel31.Click, _
        ButtonLabel32.Click, _
        ButtonLabel33.Click, _
        ButtonLabel34.Click, _
        ButtonLabel35.Click, _
        ButtonLabel36.Click, _
        ButtonLabel37.Click, _
        ButtonLabel38.Click, _
        ButtonLabel41.Click, _
        ButtonLabel42.Click, _
        ButtonLabel43.Click, _
        ButtonLabel44.Click, _
        ButtonLabel45.Click, _
        ButtonLabel46.Click, _
        ButtonLabel47.Click, _
        ButtonLabel48.Click, _
        ButtonLabel51.Click, _
        ButtonLabel52.Click, _
        ButtonLabel53.Click, _
        ButtonLabel54.Click, _
        ButtonLabel55.Click, _
        ButtonLabel56.Click, _
        ButtonLabel57.Click, _
        ButtonLabel58.Click, _
        ButtonLabel61.Click, _
        ButtonLabel62.Click, _
        ButtonLabel63.Click, _
        ButtonLabel64.Click, _
        ButtonLabel65.Click, _
        ButtonLabel66.Click, _
        ButtonLabel67.Click, _
        ButtonLabel68.Click
        Dim rad As Integer
        ' "ButtonLabel" is 11 characters long, so characters 11 and 12 are the row and column
        ' digits: ButtonLabel34 gives (3 - 1) * 8 + 4 = 20.
        Dim rad1 As String = DirectCast(sender, Control).Name.Substring(11, 1)
        Dim rad2 As String = DirectCast(sender, Control).Name.Substring(12, 1)

        rad = (CInt(rad1) - 1) * 8 + CInt(rad2)
        If rad <> btnNo Then
            '１つ前を抜く
            buttonLabels(btnNo - 1).ButtonBorderStyle = BorderStyle.None
            btnNo = rad
            buttonLabels(btnNo - 1).ButtonBorderStyle = BorderStyle.FixedSingle

            ' Only touchDR is re-found here, without repainting the grid, because the page has not
            ' changed.
            FindTouchDR()

            'ボタン番号ボックスの更新
            UpdateButtonSetting()

            Dim code As Double = 0.0
            Dim codeType As Integer = 0
            If Not touchDR Is Nothing Then
                If touchDR("Code") IsNot System.DBNull.Value Then Double.TryParse(touchDR("Code").ToString, code)
                If touchDR("CodeType") IsNot System.DBNull.Value Then Integer.TryParse(touchDR("CodeType").ToString, codeType)
            End If

            SetButtonInfo(code, codeType)

        End If
    End Sub

    Private Sub ButtonTextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ButtonTextBox.KeyPress
        InputBox_KeyPress(1, e)
    End Sub

    ''' <summary>
    ''' Works like the page color handler, but for the selected button. The chosen color is applied
    ''' through SetButton with the text box's name and the row's code and type, so name and color
    ''' are committed together.
    ''' </summary>
    Private Sub ButtonColorLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Dim cd As New ColorDialog

        'デフォルトでカスタムする色（16個の長さでないといけない）

        Dim colors() As Integer = New Integer() {}
        If Not touchPanelDR Is Nothing AndAlso touchPanelDR.Length > 0 Then
            Dim num As Integer = 0
            For Each rd As DataRow In touchPanelDR
                If CInt(rd("Page")) = -2 Then
                    If Integer.TryParse(rd("Num").ToString, num) AndAlso _
                            colors.Length <= num Then
                        ReDim Preserve colors(num)
                    End If
                    If rd("Color") IsNot System.DBNull.Value AndAlso CInt(rd("Color")) <> 0 Then
                        Integer.TryParse(rd("Color").ToString, colors(num))
                    Else
                        colors(num) = 0
                    End If
                End If
            Next
        End If
        cd.CustomColors = colors

        cd.Color = Color.FromArgb(buttonLabels(btnNo - 1).ButtonBackColor)

        If cd.ShowDialog() = DialogResult.OK Then

            colors = cd.CustomColors
            If Not colors Is Nothing AndAlso colors.Length > 0 Then
                For i As Integer = 0 To colors.Length - 1
                    Dim idExists As Boolean = False

                    If Not touchPanelDR Is Nothing AndAlso touchPanelDR.Length > 0 Then
                        For Each rd As DataRow In touchPanelDR
                            If CInt(rd("Page")) = -2 AndAlso CInt(rd("Num")) = i Then
                                rd("Color") = colors(i)
                                idExists = True
                                Exit For
                            End If
                        Next
                    End If
                    If idExists = False Then
                        Dim rd As DataRow = Nothing
                        If DB.GetTouchPanelNewDR(rd) = 0 AndAlso Not rd Is Nothing Then
                            rd("Page") = -2
                            rd("Num") = i
                            rd("Color") = colors(i)
                            If Not touchPanelDR Is Nothing AndAlso touchPanelDR.Length > 0 Then
                                ReDim Preserve touchPanelDR(touchPanelDR.Length)
                                touchPanelDR(touchPanelDR.Length - 1) = rd
                            Else
                                ReDim touchPanelDR(0)
                                touchPanelDR(0) = rd
                            End If
                        End If
                    End If
                Next
            End If

            Dim setName As String = ButtonTextBox.Text()
            Dim setColor As Integer = cd.Color.ToArgb()
            Dim code As Double = 0.0
            Dim codeType As Integer = 0
            If Not touchDR Is Nothing Then
                If touchDR("Code") IsNot System.DBNull.Value Then Double.TryParse(touchDR("Code").ToString, code)
                If touchDR("CodeType") IsNot System.DBNull.Value Then Integer.TryParse(touchDR("CodeType").ToString, codeType)
            End If

            SetButton(setName, setColor, code, codeType)

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the info label from code and type: type 1 shows the code, the goods name and the
    ''' price when present, and type 2 shows the code and the section name. Code 0, any other type,
    ''' or a failed goods lookup leaves just the heading.
    ''' </summary>
    Private Sub SetButtonInfo(ByVal code As Double, ByVal codeType As Integer)
        ButtonInfoLabel.Text = "ボタン情報" + vbNewLine

        If code > 0 Then

            If codeType = 1 Then
                Dim rd As DataRow = Nothing
                If DB.GetGoodsInfo(code.ToString, True, rd) = 0 AndAlso Not rd Is Nothing Then
                    ButtonInfoLabel.Text += code.ToString + vbNewLine
                    ButtonInfoLabel.Text += rd("GoodsName").ToString + vbNewLine

                    If rd("Price") IsNot System.DBNull.Value Then ButtonInfoLabel.Text += rd("Price").ToString + vbNewLine
                End If
            ElseIf codeType = 2 Then
                ButtonInfoLabel.Text += code.ToString + vbNewLine
                ButtonInfoLabel.Text += DB.GetSectionInfo(CInt(code)) + vbNewLine
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies name and color to the selected label, the text box and the info label, then updates
    ''' the row for page and btnNo or appends a new one. A new row also becomes touchDR. Only the
    ''' first matching row is updated.
    ''' </summary>
    Private Sub SetButton(ByVal name As String, ByVal clr As Integer, ByVal code As Double, ByVal codeType As Integer)
        buttonLabels(btnNo - 1).LText = name
        buttonLabels(btnNo - 1).ButtonBackColor = clr

        ButtonTextBox.Text = name

        SetButtonInfo(code, codeType)

        Dim idExists As Boolean = False

        If Not touchPanelDR Is Nothing AndAlso touchPanelDR.Length > 0 Then
            For Each rd As DataRow In touchPanelDR
                If CInt(rd("Page")) = page AndAlso _
                        CInt(rd("Num")) = btnNo Then

                    rd("Name") = name
                    rd("Color") = clr
                    rd("Code") = code
                    rd("CodeType") = codeType
                    idExists = True
                    Exit For
                End If
            Next
        End If

        ' With no existing row and a failed GetTouchPanelNewDR, the change shows on screen but is
        ' not in the array that F10 saves.
        If idExists = False Then
            Dim rd As DataRow = Nothing

            If DB.GetTouchPanelNewDR(rd) = 0 AndAlso Not rd Is Nothing Then
                rd("Page") = page
                rd("Num") = btnNo
                rd("Name") = name
                rd("Color") = clr
                rd("Code") = code
                rd("CodeType") = codeType

                If Not touchPanelDR Is Nothing AndAlso touchPanelDR.Length > 0 Then
                    ReDim Preserve touchPanelDR(touchPanelDR.Length)
                    touchPanelDR(touchPanelDR.Length - 1) = rd
                Else
                    ReDim touchPanelDR(0)
                    touchPanelDR(0) = rd
                End If
                touchDR = rd
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deleting moves the row to Page 0, Num 0 instead of removing it, so it no longer matches any
    ''' button or page header but stays in the array for F10. Only the first matching row is moved,
    ''' and a button with no row is left as it is.
    ''' </summary>
    Private Sub ButtonDeleteLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDeleteLabel.Click
        If Not touchPanelDR Is Nothing AndAlso touchPanelDR.Length > 0 AndAlso _
                MsgBoxForm.ShowBox(Me, "削除確認", "削除しますか？", _
                "いいえ", "はい", 0, 0) = Windows.Forms.DialogResult.Cancel Then

            'ボタン削除
            For Each rd As DataRow In touchPanelDR
                If CInt(rd("Page")) = page AndAlso _
                        CInt(rd("Num")) = btnNo Then
                    rd("Page") = 0
                    rd("Num") = 0
                    touchDR = Nothing

                    buttonLabels(btnNo - 1).LText = ""
                    buttonLabels(btnNo - 1).ButtonBackColor = 0
                    ButtonTextBox.Text = ""
                    ButtonInfoLabel.Text = "ボタン情報" + vbNewLine

                    Exit For
                End If
            Next
        End If
    End Sub

End Class
