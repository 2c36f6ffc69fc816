' Edits a touch-panel layout of up to 20 pages, each with a named, colored page button and a grid
' of buttons that carry a name, a color and a goods (CodeType 1) or section (CodeType 2) code. All
' data lives in the shared touchPanelDR row array: Page 0 rows describe page buttons by Num, Page
' 1 and up describe grid buttons at position Num, and Page -2 rows keep the color dialog's custom
' colors. The selection is tracked by pageTab, page and btnNo, and touchDR points at the selected
' button's row. Edits write into these rows and refresh the matching labels, and the rows are
' passed to DB.PutTouchPanel only in F10. LoadInit asks SendComEditStoreCodeRegCode for edit mode,
' whose result decides whether F10 is enabled, and Unload turns it off again. After any change to
' the rows or the selection, UpdatePageButton, UpdatePageSetting, UpdateButton and
' UpdateButtonSetting run in that order, because each setting method reads labels that the update
' method before it fills.
Public Partial Class SettingTouchForm

    ' バージョンタイプ
    Private Shared ReadOnly versionType As Integer = 6

    ''' <summary>
    ''' Passed to SetEditOnStoreCodeRegCode in LoadInit and F4Button_Click and printed with its pair
    ''' in the read-only status text; it is Shared, so every instance of the form sees the same
    ''' value.
    ''' </summary>
    Private Shared editStoreCode As Integer = 0
    Private Shared editRegCode As Integer = 0

    ''' <summary>
    ''' All touch-panel rows being edited, Shared across instances. Page 0 rows are page buttons
    ''' keyed by Num (1 to 20), Page 1 and up are grid buttons keyed by Num (1 to 48), and Page -2
    ''' rows keep custom dialog colors keyed by Num from 0. Edits change these rows or append new
    ''' ones, and clearing or deleting a page drops rows from the array.
    ''' </summary>
    Private Shared touchPanelDR() As DataRow = Nothing
    ''' <summary>
    ''' Row of the selected button (page and btnNo), or Nothing when that button has no row yet. F2,
    ''' F3, Enter and the color dialog read its Code and CodeType, so a rename or recolor keeps the
    ''' assigned goods or section.
    ''' </summary>
    Private Shared touchDR As DataRow = Nothing

    ''' <summary>
    ''' 48 grid labels in row-major order, 8 per row: index = (row - 1) * 8 + column - 1, so
    ''' ButtonLabel23 is index 10 and btnNo 11.
    ''' </summary>
    Private Shared buttonLabels(47) As ButtonLabel
    ''' <summary>
    ''' The 10 page buttons of the current tab; slot index = page - (pageTab - 1) * 10 - 1, e.g.
    ''' page 13 on tab 2 uses pageLabel(2).
    ''' </summary>
    Private Shared pageLabel(9) As ButtonLabel

    ''' <summary>
    ''' 1 shows pages 1 to 10, 2 shows pages 11 to 20.
    ''' </summary>
    Private pageTab As Integer = 1
    ''' <summary>
    ''' Absolute page number 1 to 20, not the slot on the current tab.
    ''' </summary>
    Private page As Integer = 1
    ''' <summary>
    ''' 1-based button number on the page; buttonLabels(btnNo - 1) is its label.
    ''' </summary>
    Private btnNo As Integer = 1

    Public Sub ShowForm(ByVal mainForm As Form, ByVal type As Integer)

        PutCloseNotify(True)

        ' Clears both status bar panes; pane 2 later shows edit or read-only mode.
        WriteStatusBar(" ", System.Drawing.Color.Black, 1)
        WriteStatusBar(" ", System.Drawing.Color.Black, 2)

        ' Each opening starts on page 1, button 1 of the first tab.
        pageTab = 1
        page = 1
        btnNo = 1
        PageNumLabel.Text = "ページ番号：" & page.ToString()
        ButtonNumLabel.Text = "ボタン番号：" & btnNo.ToString()

        ' Fills the Shared arrays from this instance's controls; the click handlers and update
        ' methods reach the labels only through these arrays.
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
        pageLabel(8) = ButtonLabelRad9
        pageLabel(9) = ButtonLabelRad10

        ' Any type other than 1 switches to a compact layout with 121x78 buttons and a narrow page
        ' column at x 756; type 1 leaves the designer layout as it is.
        If type <> 1 Then

            Label1.Size = New System.Drawing.Size(736, 327)

            For i As Integer = 0 To 47

                buttonLabels(i).Size = New System.Drawing.Size(121, 78)

                ' Index 0 keeps its designer position. Indexes 1 to 5 chain right with a 1 pixel
                ' gap, 8, 16 and 24 start a new row 3 pixels below the button 8 places earlier and
                ' keep their designer Left, and the rest of each row chains both ways (e.g. index
                ' 9 sits right of 8 and below 1). Indexes 6, 7, 14, 15, 22, 23 and 30 to 47 are
                ' hidden, leaving columns 1 to 6 of rows 1 to 4 visible, 24 buttons in all.
                Select Case i
                    Case 1, 2, 3, 4, 5 : buttonLabels(i).Left = buttonLabels(i - 1).Left + buttonLabels(i - 1).Width + 1
                    Case 9, 10, 11, 12, 13, 17, 18, 19, 20, 21, 25, 26, 27, 28, 29 _
                       : buttonLabels(i).Left = buttonLabels(i - 1).Left + buttonLabels(i - 1).Width + 1 : buttonLabels(i).Top = buttonLabels(i - 8).Top + buttonLabels(i - 8).Height + 3
                    Case 8, 16, 24 : buttonLabels(i).Top = buttonLabels(i - 8).Top + buttonLabels(i - 8).Height + 3
                    Case 6, 7, 14, 15, 22, 23, 30 To 47 : buttonLabels(i).Visible = False
                End Select
            Next

            ' 37 * 5 - 2 = 183 pixels, enough for two 88 pixel page buttons with a 1 pixel gap
            ' plus the 2 pixel left margin.
            Label2.Size = New System.Drawing.Size(37 * 5 - 2, 327)
            Label2.Left = 756

            ' Lays the 10 page buttons out as 5 rows of 2: even indexes at the left edge, odd ones
            ' right of their partner, and from index 2 each sits 2 pixels below the button two
            ' places earlier; indexes 0 and 1 keep their designer Top.
            For i As Integer = 0 To 9

                pageLabel(i).Size = New System.Drawing.Size(88, 52)

                If i Mod 2 = 0 Then
                    pageLabel(i).Left = Label2.Left + 2
                Else
                    pageLabel(i).Left = pageLabel(i - 1).Left + pageLabel(i - 1).Width + 1
                End If

                If i > 1 Then
                    pageLabel(i).Top = pageLabel(i - 2).Top + pageLabel(i - 2).Height + 2
                End If
            Next

            ' The tab switches ButtonLabelRad11 and ButtonLabelRad12 get a sixth row under the
            ' last page button.
            ButtonLabelRad11.Size = New System.Drawing.Size(88, 52)
            ButtonLabelRad12.Size = New System.Drawing.Size(88, 52)

            ButtonLabelRad11.Left = Label2.Left + 2
            ButtonLabelRad12.Left = ButtonLabelRad11.Left + ButtonLabelRad11.Width + 1

            ButtonLabelRad11.Top = ButtonLabelRad10.Top + ButtonLabelRad10.Height + 2
            ButtonLabelRad12.Top = ButtonLabelRad11.Top

            ' Aligns the page editors with the narrowed page column.
            PageNumLabel.Left = Label2.Left + 2

            PageTextBox.Left = Label2.Left + 2

            PageButtonColorLabel.Left = Label2.Left + 3

        End If

        Show()

    End Sub

    Protected Overrides Sub LoadInit()

        ' Set to 1 only by an exception; the form then closes itself after the Try block.
        Dim errFlag As Integer = 0

        Try

            SetInitial(False)

            PutF2Text("部門選択")
            PutF2Enabled(True)
            PutF3Text("商品選択")
            PutF3Enabled(True)
            ' F4 is set up here only when Config.GetConnectAddress equals Config.GetWaitAddress.
            If Config.GetConnectAddress() = Config.GetWaitAddress() Then
                PutF4Text("編集モード移行")
                PutF4Enabled(True)
            End If
            PutF6Text("ページ編集...")
            PutF6Enabled(True)
            PutF10Text("登録")
            PutF10Enabled(True)
            PutF12Text("閉じる")

            ' The version is read first because SetEditOnStoreCodeRegCode needs verSub; if the
            ' read fails, edit mode is not requested and ret stays -10.
            Dim verSub As Double = 0
            Dim db_ret As Integer = -10
            db_ret = DB.GetVersion( _
                versionType _
                , verSub _
                )

            Dim ret As Integer = -10
            If db_ret = 0 Then
                ret = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode( _
                    versionType _
                    , verSub _
                    , CInt(Config.GetStoreNo()) _
                    , CInt(Config.GetTerminalNo()) _
                    , editStoreCode _
                    , editRegCode _
                    )
            End If

            ' Edit mode needs both calls to return 0. Otherwise the form stays open read-only: F10
            ' is disabled, the title turns red, and the status shows editStoreCode-editRegCode and
            ' both return codes. For example, when the version read fails, the pair shows its code
            ' followed by -10, since ret was never set.
            If db_ret = 0 AndAlso ret = 0 Then
                WriteStatusBar("編集モード", System.Drawing.Color.Black, 2)
                TitleColor = System.Drawing.SystemColors.ControlText
                PutF10Enabled(True)
            Else
                WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & "(" & db_ret & "," & ret & ")", System.Drawing.Color.Red, 2)
                TitleColor = System.Drawing.Color.Red
                PutF10Enabled(False)
                MsgBoxForm.ShowBox( _
                    Me, _
                    "読み取りモード", _
                    "参照などの読み取りはできますが" + vbCrLf _
                    + "登録などの更新作業はできません。" + vbCrLf _
                    + vbCrLf _
                    + "＊サーバにて「編集モード移行 F4」で解除できます。", _
                    "了解", _
                    1, _
                    0)
            End If

            ' A load failure shows a message and leaves the Try without filling the labels;
            ' errFlag stays 0, so the form remains open.
            If DB.GetTouchPanel(touchPanelDR) <> 0 Then
                WriteStatusBar("設定開始失敗", System.Drawing.Color.Black, 1)
                MsgBoxForm.ShowBox( _
                    Me, _
                    "設定", _
                    "設定開始に失敗しました" + vbCrLf _
                    + "一度閉じて再度開いてください", _
                    "了解", _
                    0, _
                    0)
                Exit Try
            End If

            ' Order matters: each setting method reads labels filled by the update method before
            ' it.
            UpdatePageButton()
            UpdatePageSetting()
            UpdateButton()
            UpdateButtonSetting()

            ' Re-shows the selected button's goods or section info; when no row matched, touchDR
            ' is Nothing and SetButtonInfo(0, 0) leaves only the heading line.
            Dim xCode As Double = 0
            Dim xCodeType As Integer = 0
            If touchDR IsNot Nothing Then
                If touchDR("Code") IsNot DBNull.Value Then
                    Double.TryParse(touchDR("Code").ToString(), xCode)
                End If
                If touchDR("CodeType") IsNot DBNull.Value Then
                    Integer.TryParse(touchDR("CodeType").ToString(), xCodeType)
                End If
            End If
            SetButtonInfo(xCode, xCodeType)

        Catch ex As Exception
            errFlag = 1
        End Try

        If errFlag <> 0 Then
            CloseForm()
        End If

    End Sub

    Protected Overrides Sub Unload()

        ' Turns edit mode off for this store and terminal without checking whether LoadInit
        ' obtained it.
        SendComEditStoreCodeRegCode.SetEditOffStoreCodeRegCode( _
            versionType _
            , CInt(Config.GetStoreNo()) _
            , CInt(Config.GetTerminalNo()) _
            )

    End Sub

    Protected Overrides Sub F1Button_Click()

    End Sub

    Protected Overrides Sub F2Button_Click()

        ' Reads the current code and type so the dialog can start from the current code and the
        ' naming rule below can compare old and new.
        Dim xCode As Double = 0
        Dim xCodeType As Integer = 0
        If touchDR IsNot Nothing Then
            If touchDR("Code") IsNot DBNull.Value Then
                Double.TryParse(touchDR("Code").ToString(), xCode)
            End If
            If touchDR("CodeType") IsNot DBNull.Value Then
                Integer.TryParse(touchDR("CodeType").ToString(), xCodeType)
            End If
        End If

        Dim sectNo As Double = xCode

        ' The current code is the starting value and the chosen section is read back from sectNo;
        ' a nonzero result or a section number of 0 or less cancels.
        If SelectSectionForm.ShowForm(Me, sectNo) <> 0 Then
            Exit Sub
        End If

        If sectNo <= 0 Then
            Exit Sub
        End If

        ' The new name starts from the label text. The section name is appended when the text is
        ' empty, when the button held goods (type 1), or when it held a different section. E.g.
        ' text "Drinks" on section 3 re-choosing 3 stays "Drinks", while an empty label choosing 5
        ' becomes the name of section 5.
        Dim sectName As String = buttonLabels(btnNo - 1).LText
        If sectName.Length = 0 OrElse xCodeType = 1 OrElse (xCode <> sectNo AndAlso xCodeType = 2) Then
            sectName += DB.GetSectionInfo(CInt(sectNo))
        End If
        ' Keeps the current color and stores the section with CodeType 2.
        SetButton(sectName, buttonLabels(btnNo - 1).ButtonBackColor, sectNo, 2)

    End Sub

    Protected Overrides Sub F3Button_Click()

        Dim xCode As Double = 0
        Dim xCodeType As Integer = 0
        If touchDR IsNot Nothing Then
            If touchDR("Code") IsNot DBNull.Value Then
                Double.TryParse(touchDR("Code").ToString(), xCode)
            End If
            If touchDR("CodeType") IsNot DBNull.Value Then
                Integer.TryParse(touchDR("CodeType").ToString(), xCodeType)
            End If
        End If

        Dim gdsFlag As Double = 0

        ' The chosen goods code is read back from gdsFlag; a nonzero result or a code of 0 or less
        ' cancels.
        If SearchGoodsForm.ShowForm( _
            Me, gdsFlag, -1 _
            ) <> 0 _
            OrElse gdsFlag <= 0 Then

            Exit Sub

        End If

        Dim gdsName As String = buttonLabels(btnNo - 1).LText
        Dim gdsInfo As DataRow = Nothing
        ' Same naming rule as F2 with the types swapped: the goods name is appended when the text
        ' is empty, the button held a section, or it held other goods. If the goods lookup fails,
        ' the name stays as it was but the code is still assigned.
        If DB.GetGoodsInfo(gdsFlag.ToString(), True, gdsInfo) = 0 _
            AndAlso gdsInfo IsNot Nothing Then

            If gdsName.Length = 0 OrElse xCodeType = 2 OrElse (xCode <> gdsFlag AndAlso xCodeType = 1) Then
                gdsName += gdsInfo("GoodsName").ToString()
            End If
        End If
        ' CodeType 1 marks a goods button.
        SetButton(gdsName, buttonLabels(btnNo - 1).ButtonBackColor, gdsFlag, 1)

    End Sub

    Protected Overrides Sub F4Button_Click()

        ' F4 is off while the dialogs run and is turned back on at the end whatever the answer.
        PutF4Enabled(False)

        ' Button 1 is "移行".
        If MsgBoxForm.ShowBox( _
            Me, _
            "編集モード", _
            "編集モードへ移行しますか？", _
            "移行", "取消", _
            0, 0) = 1 Then

            ' Writes 0 for both codes under this versionType before asking for edit mode again,
            ' then repeats the LoadInit mode check without the read-only warning box.
            DB.PutEditStoreCodeRegCode( _
                versionType, _
                0, 0)

            Dim verSub As Double = 0
            Dim db_ret As Integer = -10
            db_ret = DB.GetVersion( _
                versionType _
                , verSub _
                )

            Dim ret As Integer = -10
            If db_ret = 0 Then
                ret = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode( _
                    versionType _
                    , verSub _
                    , CInt(Config.GetStoreNo()) _
                    , CInt(Config.GetTerminalNo()) _
                    , editStoreCode _
                    , editRegCode _
                    )
            End If

            If db_ret = 0 AndAlso ret = 0 Then
                WriteStatusBar("編集モード", System.Drawing.Color.Black, 2)
                TitleColor = System.Drawing.SystemColors.ControlText
                PutF10Enabled(True)
            Else
                WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & "(" & db_ret & "," & ret & ")", System.Drawing.Color.Red, 2)
                TitleColor = System.Drawing.Color.Red
                PutF10Enabled(False)
            End If

            ' The completion box appears whether or not edit mode was obtained; the status bar and
            ' title show the outcome.
            MsgBoxForm.ShowBox( _
                Me, _
                "編集モード", _
                "完了しました", _
                "了解", _
                0, _
                0)

        End If

        PutF4Enabled(True)

    End Sub

    Protected Overrides Sub F5Button_Click()

    End Sub

    Protected Overrides Sub F6Button_Click()

        ' ページ編集画面オープン
        Dim selected As Integer = 0
        ' selected picks one of the three branches below; a nonzero result or a value of 0 or less
        ' does nothing. All three change only the in-memory rows, which F10 saves.
        If TouchSubPageEditForm.ShowForm( _
            Me, _
            page, _
            selected) <> 0 _
            OrElse selected <= 0 Then
            Exit Sub
        End If

        ' The confirmation boxes in this method put "はい" second, so only result 2 proceeds.
        If selected = 1 Then

            ' クリア

            If MsgBoxForm.ShowBox( _
                Me, _
                "ページ編集確認", _
                page & "ページをクリアしますか？", _
                "いいえ", "はい", _
                0, _
                0) <> 2 Then
                Exit Sub
            End If

            If touchPanelDR Is Nothing _
                OrElse touchPanelDR.Length <= 0 Then
                Exit Sub
            End If

            ' Rebuilds the array without this page's page-button row (Page 0, Num = page) and its
            ' grid buttons (Page = page). Other pages, page rows and Page -2 color rows are copied
            ' unchanged. If nothing remains, the array becomes Nothing, which every reader treats
            ' as empty.
            Dim tmpPanelDR() As DataRow = Nothing
            For Each dr As DataRow In touchPanelDR
                If Not (CInt(dr("Page")) = 0 AndAlso CInt(dr("Num")) = page) Then
                    If CInt(dr("Page")) <> page Then
                        If tmpPanelDR IsNot Nothing _
                            AndAlso tmpPanelDR.Length > 0 Then

                            ' ReDim Preserve to index Length adds one slot at the end for the next
                            ' row.
                            ReDim Preserve tmpPanelDR(tmpPanelDR.Length)
                        Else
                            ReDim tmpPanelDR(0)
                        End If
                        tmpPanelDR(tmpPanelDR.Length - 1) = dr
                    End If
                End If
            Next

            ' Refreshes all panels in the required order and re-shows the selected button, which
            ' now has no row on this page.
            touchPanelDR = tmpPanelDR
            UpdatePageButton()
            UpdatePageSetting()
            UpdateButton()
            UpdateButtonSetting()

            Dim xCode As Double = 0
            Dim xCodeType As Integer = 0
            If touchDR IsNot Nothing Then
                If touchDR("Code") IsNot DBNull.Value Then
                    Double.TryParse(touchDR("Code").ToString(), xCode)
                End If
                If touchDR("CodeType") IsNot DBNull.Value Then
                    Integer.TryParse(touchDR("CodeType").ToString(), xCodeType)
                End If
            End If
            SetButtonInfo(xCode, xCodeType)

        ElseIf selected = 2 Then

            ' 削除

            If MsgBoxForm.ShowBox( _
                Me, _
                "ページ編集確認", _
                page & "ページを削除しますか？", _
                "いいえ", "はい", _
                0, _
                0) <> 2 Then
                Exit Sub
            End If

            If touchPanelDR Is Nothing _
                OrElse touchPanelDR.Length <= 0 Then
                Exit Sub
            End If

            ' Same removal as clear, then later pages move down by one: a page row with Num above
            ' page loses 1, and grid rows with Page above page lose 1. E.g. deleting page 3 turns
            ' page 4's buttons and name into page 3's, and page 20 ends up empty.
            Dim tmpPanelDR() As DataRow = Nothing
            For Each dr As DataRow In touchPanelDR
                If Not (CInt(dr("Page")) = 0 AndAlso CInt(dr("Num")) = page) Then
                    If CInt(dr("Page")) <> page Then
                        If CInt(dr("Page")) = 0 AndAlso CInt(dr("Num")) > page Then
                            dr("Num") = CInt(dr("Num")) - 1
                        ElseIf CInt(dr("Page")) > page Then
                            dr("Page") = CInt(dr("Page")) - 1
                        End If
                        If tmpPanelDR IsNot Nothing _
                            AndAlso tmpPanelDR.Length > 0 Then

                            ReDim Preserve tmpPanelDR(tmpPanelDR.Length)
                        Else
                            ReDim tmpPanelDR(0)
                        End If
                        tmpPanelDR(tmpPanelDR.Length - 1) = dr
                    End If
                End If
            Next

            touchPanelDR = tmpPanelDR
            UpdatePageButton()
            UpdatePageSetting()
            UpdateButton()
            UpdateButtonSetting()

            Dim xCode As Double = 0
            Dim xCodeType As Integer = 0
            If touchDR IsNot Nothing Then
                If touchDR("Code") IsNot DBNull.Value Then
                    Double.TryParse(touchDR("Code").ToString(), xCode)
                End If
                If touchDR("CodeType") IsNot DBNull.Value Then
                    Integer.TryParse(touchDR("CodeType").ToString(), xCodeType)
                End If
            End If
            SetButtonInfo(xCode, xCodeType)

        ElseIf selected = 3 Then

            ' 挿入

            If MsgBoxForm.ShowBox( _
                Me, _
                "ページ編集確認", _
                page & "ページの前にページを挿入しますか？" & vbCrLf _
                & (2 * pageLabel.Length) & "ページが削除されますがよろしいですか？", _
                "いいえ", "はい", _
                0, _
                0) <> 2 Then
                Exit Sub
            End If

            If touchPanelDR Is Nothing _
                OrElse touchPanelDR.Length <= 0 Then
                Exit Sub
            End If

            ' Makes room before page: the row for the last page (2 * pageLabel.Length = 20) and
            ' its buttons are dropped, then pages from page upward move up by one. E.g. inserting
            ' before page 4 moves page 4 to 5 and page 19 to 20 and leaves page 4 empty; Page -2
            ' rows keep their place because page is at least 1.
            Dim tmpPanelDR() As DataRow = Nothing
            For Each dr As DataRow In touchPanelDR
                If Not (CInt(dr("Page")) = 0 AndAlso CInt(dr("Num")) = (2 * pageLabel.Length)) Then
                    If CInt(dr("Page")) <> (2 * pageLabel.Length) Then
                        If CInt(dr("Page")) = 0 AndAlso CInt(dr("Num")) >= page Then
                            dr("Num") = CInt(dr("Num")) + 1
                        ElseIf CInt(dr("Page")) >= page Then
                            dr("Page") = CInt(dr("Page")) + 1
                        End If
                        If tmpPanelDR IsNot Nothing _
                            AndAlso tmpPanelDR.Length > 0 Then

                            ReDim Preserve tmpPanelDR(tmpPanelDR.Length)
                        Else
                            ReDim tmpPanelDR(0)
                        End If
                        tmpPanelDR(tmpPanelDR.Length - 1) = dr
                    End If
                End If
            Next

            touchPanelDR = tmpPanelDR
            UpdatePageButton()
            UpdatePageSetting()
            UpdateButton()
            UpdateButtonSetting()

            Dim xCode As Double = 0
            Dim xCodeType As Integer = 0
            If touchDR IsNot Nothing Then
                If touchDR("Code") IsNot DBNull.Value Then
                    Double.TryParse(touchDR("Code").ToString(), xCode)
                End If
                If touchDR("CodeType") IsNot DBNull.Value Then
                    Integer.TryParse(touchDR("CodeType").ToString(), xCodeType)
                End If
            End If
            SetButtonInfo(xCode, xCodeType)

        End If

    End Sub

    Protected Overrides Sub F7Button_Click()

    End Sub

    Protected Overrides Sub F8Button_Click()

    End Sub

    Protected Overrides Sub F9Button_Click()

    End Sub

    Protected Overrides Sub F10Button_Click()

        ' Saves the whole array; only on success is the version stamped and the rows reloaded.
        If DB.PutTouchPanel(touchPanelDR) = 0 Then

            ' The stamp is the current time as a 14-digit yyyyMMddHHmmss number, which a Double
            ' holds exactly.
            DB.PutVersion( _
                 versionType, _
                 CDbl(Now().ToString("yyyyMMddHHmmss")))

            WriteStatusBar("登録完了", System.Drawing.Color.Black, 1)
            MsgBoxForm.ShowBox( _
                    Me, _
                    "登録", _
                    "登録完了", _
                    "了解", _
                    0, _
                    0)

            ' touchDR would still point at a row of the old array, so it is cleared and
            ' FindTouchDR re-points it at the reloaded row for the same page and button; the
            ' labels keep what they showed before the save.
            touchDR = Nothing
            If DB.GetTouchPanel(touchPanelDR) = 0 Then
                FindTouchDR()
                ' レジ画面設定画面(タッチパネル)
                TouchForm.UpdateForm()
                ' レジ画面登録画面(タッチパネル)
                RegisterForm2.UpdateForm()
            End If

        Else
            WriteStatusBar("登録失敗", System.Drawing.Color.Black, 1)
            MsgBoxForm.ShowBox( _
                    Me, _
                    "登録", _
                    "登録失敗", _
                    "了解", _
                    0, _
                    0)
        End If

    End Sub

    Protected Overrides Sub F11Button_Click()

    End Sub

    Protected Overrides Sub F12Button_Click()

        ' 終了ボタン押下

        If MsgBoxForm.ShowBox( _
            Me, _
            "タッチパネル設定", _
            "閉じますか？", _
            "はい", "いいえ", _
            0, _
            0) = 1 Then

            ' Here "はい" is the first button, so result 1 closes.
            CloseForm()
        End If

    End Sub

    Private Sub InputBox_KeyDown( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyEventArgs _
        ) Handles Me.KeyDown

    End Sub

    ''' <summary>
    ''' Shared by both text boxes: type 1 is the button name box, 2 the page name box. Enter and
    ''' Escape are marked handled so the box does not beep; only Enter commits, and Escape just
    ''' drops the key.
    ''' </summary>
    Private Sub InputBox_KeyPress( _
        ByVal type As Integer, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs _
        )
        If e.KeyChar = CChar(ChrW(Keys.Enter)) OrElse _
                e.KeyChar = CChar(ChrW(Keys.Escape)) Then

            ' beep消し
            e.Handled = True
            If e.KeyChar = CChar(ChrW(Keys.Enter)) Then
                InputBox_KeyPress(type)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Commits typed text without changing color or code; nothing happens while ShiftKey is set.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)

        If type = 1 Then

            ' ボタン入力完了
            If ShiftKey Then Exit Sub

            Dim btnName As String = ButtonTextBox.Text

            ' Keeps the label's current color and the row's current code and type, so only the
            ' name changes.
            Dim clr As Integer = buttonLabels(btnNo - 1).ButtonBackColor

            Dim xCode As Double = 0
            Dim xCodeType As Integer = 0
            If touchDR IsNot Nothing Then
                If touchDR("Code") IsNot DBNull.Value Then
                    Double.TryParse(touchDR("Code").ToString(), xCode)
                End If
                If touchDR("CodeType") IsNot DBNull.Value Then
                    Integer.TryParse(touchDR("CodeType").ToString(), xCodeType)
                End If
            End If

            SetButton(btnName, clr, xCode, xCodeType)


        ElseIf type = 2 Then

            'ページ入力
            If ShiftKey Then Exit Sub

            Dim pageName As String = PageTextBox.Text
            ' Same slot formula as elsewhere, with 10 as the number of pages per tab.
            Dim clr As Integer = pageLabel(page - (pageTab - 1) * 10 - 1).ButtonBackColor

            SetPage(pageName, clr)

        End If
    End Sub

    ''' <summary>
    ''' Switches tabs and keeps the slot: page moves by 10, e.g. page 3 on tab 1 becomes page 13 on
    ''' tab 2. Clicking the current tab does nothing. The page border stays on the same slot, so it
    ''' needs no change, and btnNo is kept.
    ''' </summary>
    Private Sub ButtonLabelRad1112_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
        ) Handles ButtonLabelRad11.Click, ButtonLabelRad12.Click

        If DirectCast(sender, ButtonLabel).Name = "ButtonLabelRad11" Then

            If pageTab = 1 Then
                Exit Sub
            End If

            pageTab = 1
            page -= pageLabel.Length

            UpdatePageButton()
            UpdatePageSetting()
            UpdateButton()
            UpdateButtonSetting()

        ElseIf DirectCast(sender, ButtonLabel).Name = "ButtonLabelRad12" Then

            If pageTab = 2 Then
                Exit Sub
            End If

            pageTab = 2
            page += pageLabel.Length

            UpdatePageButton()
            UpdatePageSetting()
            UpdateButton()
            UpdateButtonSetting()

        End If

    End Sub

    ''' <summary>
    ''' Resets all 10 page buttons and numbers them for the current tab (RText 1 to 10 or 11 to 20).
    ''' It then fills name and color from Page 0 rows whose Num falls in the tab's range; e.g. on
    ''' tab 2, Num 14 goes to pageLabel(3). A stored color of 0 leaves the button at 0.
    ''' </summary>
    Private Sub UpdatePageButton()

        Dim maxpage As Integer = pageLabel.Length

        For i As Integer = 1 To maxpage

            pageLabel(i - 1).LText = ""
            pageLabel(i - 1).ButtonBackColor = 0
            pageLabel(i - 1).RText = ((pageTab - 1) * maxpage + i).ToString()

        Next

        If touchPanelDR Is Nothing _
            OrElse touchPanelDR.Length <= 0 Then
            Exit Sub
        End If

        For Each dr As DataRow In touchPanelDR
            If CInt(dr("Page")) = 0 _
                AndAlso CInt(dr("Num")) > (pageTab - 1) * maxpage _
                AndAlso CInt(dr("Num")) <= pageTab * maxpage Then

                If dr("Name") IsNot DBNull.Value Then
                    pageLabel(CInt(dr("Num")) - (pageTab - 1) * maxpage - 1).LText = dr("Name").ToString()
                End If
                If dr("Color") IsNot DBNull.Value _
                    AndAlso CInt(dr("Color")) <> 0 Then

                    pageLabel(CInt(dr("Num")) - (pageTab - 1) * maxpage - 1).ButtonBackColor = CInt(dr("Color"))
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies the selected page's label text and color into the page editors, so UpdatePageButton
    ''' must have run first.
    ''' </summary>
    Private Sub UpdatePageSetting()

        PageNumLabel.Text = "ページ番号：" & page.ToString()
        PageTextBox.Text = pageLabel(page - (pageTab - 1) * 10 - 1).LText
        PageButtonColorLabel.BackColor = System.Drawing.Color.FromArgb(pageLabel(page - (pageTab - 1) * 10 - 1).ButtonBackColor)

    End Sub

    ''' <summary>
    ''' Redraws the grid for the current page and rebinds touchDR. All 48 labels are cleared, then
    ''' filled from rows with Page = page and Num 1 to 48. The row whose Num equals btnNo becomes
    ''' touchDR and fills the editors and info; if none matches, touchDR stays Nothing and the
    ''' editors stay blank.
    ''' </summary>
    Private Sub UpdateButton()

        Dim maxbutton As Integer = buttonLabels.Length

        For i As Integer = 1 To maxbutton

            buttonLabels(i - 1).LText = ""
            buttonLabels(i - 1).ButtonBackColor = 0

        Next

        ButtonTextBox.Text = ""
        ' Reads the label just reset to 0, so the color box shows Color.FromArgb(0) until a
        ' matching row or UpdateButtonSetting sets it.
        ButtonColorLabel.BackColor = System.Drawing.Color.FromArgb(buttonLabels(btnNo - 1).ButtonBackColor)

        ButtonInfoLabel.Text = "ボタン情報"

        touchDR = Nothing

        If touchPanelDR Is Nothing _
            OrElse touchPanelDR.Length <= 0 Then
            Exit Sub
        End If

        For Each dr As DataRow In touchPanelDR

            ' Page 0 page rows, Page -2 color rows and deleted rows (moved to Page 0, Num 0) never
            ' match, because page is at least 1.
            If CInt(dr("Page")) = page _
                AndAlso CInt(dr("Num")) >= 1 _
                AndAlso CInt(dr("Num")) <= maxbutton Then

                If dr("Name") IsNot DBNull.Value Then
                    buttonLabels(CInt(dr("Num")) - 1).LText = dr("Name").ToString()
                End If
                If dr("Color") IsNot DBNull.Value _
                    AndAlso CInt(dr("Color")) <> 0 Then

                    buttonLabels(CInt(dr("Num")) - 1).ButtonBackColor = CInt(dr("Color"))
                End If

                If CInt(dr("Num")) = btnNo Then

                    touchDR = dr

                    If dr("Name") IsNot DBNull.Value Then
                        ButtonTextBox.Text = dr("Name").ToString()
                    End If

                    Dim clr As Integer = 0
                    If dr("Color") IsNot DBNull.Value Then
                        Integer.TryParse(dr("Color").ToString(), clr)
                    End If
                    ButtonColorLabel.BackColor = System.Drawing.Color.FromArgb(clr)

                    Dim xCode As Double = 0
                    If dr("Code") IsNot DBNull.Value Then
                        Double.TryParse(dr("Code").ToString(), xCode)
                    End If

                    Dim xCodeType As Integer = 0
                    If dr("CodeType") IsNot DBNull.Value Then
                        Integer.TryParse(dr("CodeType").ToString(), xCodeType)
                    End If
                    SetButtonInfo(xCode, xCodeType)

                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Points touchDR at the row of the current page and btnNo, or at Nothing if there is none.
    ''' </summary>
    Private Sub FindTouchDR()
        touchDR = Nothing
        If touchPanelDR IsNot Nothing Then
            ' The loop does not stop at a match, so with duplicate rows the last one in the array
            ' wins.
            For Each dr As DataRow In touchPanelDR
                If CInt(dr("Page")) = page _
                    AndAlso CInt(dr("Num")) = btnNo Then
                    touchDR = dr
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows btnNo and the selected label's text and color; the delete link is placed 6 pixels
    ''' right of the number label's current width.
    ''' </summary>
    Private Sub UpdateButtonSetting()

        ButtonNumLabel.Text = "ボタン番号：" & btnNo.ToString()
        ButtonDeleteLabel.Left = ButtonNumLabel.Left + ButtonNumLabel.Width + 6
        ButtonTextBox.Text = buttonLabels(btnNo - 1).LText
        ButtonColorLabel.BackColor = System.Drawing.Color.FromArgb(buttonLabels(btnNo - 1).ButtonBackColor)

    End Sub

    ''' <summary>
    ''' The page number is the rest of the control name after the 14 characters of "ButtonLabelRad",
    ''' e.g. ButtonLabelRad7 gives 7, which means page 7 or 17 depending on the tab. Clicking the
    ''' selected slot does nothing; otherwise the border moves to the new slot, and the page editors
    ''' and grid are refreshed with btnNo kept.
    ''' </summary>
    Private Sub ButtonLabelRad_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
        ) Handles _
        ButtonLabelRad1.Click, _
        ButtonLabelRad2.Click, _
        ButtonLabelRad3.Click, _
        ButtonLabelRad4.Click, _
        ButtonLabelRad5.Click, _
        ButtonLabelRad6.Click, _
        ButtonLabelRad7.Click, _
        ButtonLabelRad8.Click, _
        ButtonLabelRad9.Click, _
        ButtonLabelRad10.Click

        Dim num As String = CType(sender, ButtonLabel).Name.Substring(14)

        Dim pageNum As Integer = CInt(num)
        If pageNum <> page - (pageTab - 1) * pageLabel.Length Then

            pageLabel(page - (pageTab - 1) * pageLabel.Length - 1).ButtonBorderStyle = ButtonLabel.BORDER_STYLE.NONE

            page = pageNum + (pageTab - 1) * pageLabel.Length

            pageLabel(page - (pageTab - 1) * pageLabel.Length - 1).ButtonBorderStyle = ButtonLabel.BORDER_STYLE.SOLID

            UpdatePageSetting()
            UpdateButton()

        End If

    End Sub

    Private Sub PageTextBox_KeyPress( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs _
        ) Handles PageTextBox.KeyPress

        InputBox_KeyPress(2, e)

    End Sub

    ''' <summary>
    ''' Opens a color dialog seeded with the page's color and the custom colors kept in Page -2
    ''' rows. On OK, the custom colors are written back and the chosen color is applied to the page
    ''' with the name currently in PageTextBox.
    ''' </summary>
    Private Sub PageButtonColorLabel_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
        ) Handles PageButtonColorLabel.Click

        Dim colorDlg As Windows.Forms.ColorDialog = New Windows.Forms.ColorDialog
        colorDlg.Color = System.Drawing.Color.FromArgb(pageLabel(page - (pageTab - 1) * 10 - 1).ButtonBackColor)
        ' custom is sized to the highest Num among Page -2 rows plus one; e.g. rows with Num 0 and
        ' 5 give six slots, with slots 1 to 4 staying 0. A null or 0 color stores 0.
        Dim custom() As Integer = New Integer() {}
        If touchPanelDR IsNot Nothing AndAlso touchPanelDR.Length > 0 Then
            Dim num As Integer = 0
            For Each dr As DataRow In touchPanelDR
                If CInt(dr("Page")) = -2 Then
                    If Int32.TryParse(dr("Num").ToString(), num) Then
                        If custom.Length <= num Then
                            ReDim Preserve custom(num)
                        End If
                    End If
                    If dr("Color") IsNot DBNull.Value _
                        AndAlso CInt(dr("Color")) <> 0 Then
                        Int32.TryParse(dr("Color").ToString(), custom(num))
                    Else
                        custom(num) = 0
                    End If
                End If
            Next
        End If
        ' ColorDialog.CustomColors takes and returns plain integers, so the stored values go in
        ' and come back without conversion.
        colorDlg.CustomColors = custom
        If colorDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            custom = colorDlg.CustomColors
            If custom IsNot Nothing Then

                If custom.Length > 0 Then
                    ' Each returned slot i is written to the Page -2 row with Num i, or a new row
                    ' is appended when there is none, so the next dialog opens with the same
                    ' custom colors. These rows reach the database only through F10.
                    For i As Integer = 0 To custom.Length - 1
                        Dim found As Boolean = False
                        If touchPanelDR IsNot Nothing AndAlso touchPanelDR.Length > 0 Then
                            For Each dr As DataRow In touchPanelDR
                                If CInt(dr("Page")) = -2 _
                                    AndAlso CInt(dr("Num")) = i Then

                                    dr("Color") = custom(i)
                                    found = True
                                    Exit For
                                End If
                            Next
                        End If

                        If Not found Then
                            Dim clrDr As DataRow = Nothing
                            If DB.GetTouchPanelNewDR(clrDr) = 0 _
                                AndAlso clrDr IsNot Nothing Then

                                clrDr("Page") = -2
                                clrDr("Num") = i
                                clrDr("Color") = custom(i)
                                If touchPanelDR IsNot Nothing _
                                    AndAlso touchPanelDR.Length > 0 Then

                                    ReDim Preserve touchPanelDR(touchPanelDR.Length)
                                    touchPanelDR(touchPanelDR.Length - 1) = clrDr
                                Else
                                    ReDim touchPanelDR(0)
                                    touchPanelDR(0) = clrDr
                                End If
                            End If
                        End If

                    Next
                End If

            End If

            ' Uses the text box, not the label, so a typed but unconfirmed name is saved along
            ' with the color.
            Dim pageName As String = PageTextBox.Text
            Dim clr As Integer = colorDlg.Color.ToArgb()
            PageButtonColorLabel.BackColor = System.Drawing.Color.FromArgb(clr)

            SetPage(pageName, clr)

        End If
    End Sub

    ''' <summary>
    ''' Applies name and color to the selected page's label and its Page 0 row with Num = page. When
    ''' no row exists, one is taken from DB.GetTouchPanelNewDR and appended; if that call fails,
    ''' only the label changes.
    ''' </summary>
    Private Sub SetPage(ByVal name As String, ByVal clr As Integer)

        pageLabel(page - (pageTab - 1) * 10 - 1).LText = name
        pageLabel(page - (pageTab - 1) * 10 - 1).ButtonBackColor = clr

        Dim found As Boolean = False
        If touchPanelDR IsNot Nothing AndAlso touchPanelDR.Length > 0 Then
            For Each dr As DataRow In touchPanelDR

                If CInt(dr("Page")) = 0 _
                    AndAlso CInt(dr("Num")) = page Then

                    dr("Name") = name
                    dr("Color") = clr
                    found = True
                    Exit For
                End If
            Next

        End If

        If Not found Then
            Dim pageDr As DataRow = Nothing
            If DB.GetTouchPanelNewDR(pageDr) = 0 _
                AndAlso pageDr IsNot Nothing Then

                pageDr("Page") = 0
                pageDr("Num") = page
                pageDr("Name") = name
                pageDr("Color") = clr
                If touchPanelDR IsNot Nothing _
                    AndAlso touchPanelDR.Length > 0 Then

                    ' ReDim Preserve adds one slot at the end; the Else branch starts a
                    ' one-element array when touchPanelDR was Nothing or empty.
                    ReDim Preserve touchPanelDR(touchPanelDR.Length)
                    touchPanelDR(touchPanelDR.Length - 1) = pageDr
                Else
                    ReDim touchPanelDR(0)
                    touchPanelDR(0) = pageDr
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Derives btnNo from the two digits after the 11 characters of "ButtonLabel", row digit then
    ''' column digit: (row - 1) * 8 + column. E.g. ButtonLabel35 gives (3 - 1) * 8 + 5 = 21, i.e.
    ''' buttonLabels(20). Re-clicking the selected button does nothing.
    ''' </summary>
    Private Sub ButtonLabel1168_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
        ) Handles _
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
        Dim Num2 As String = CType(sender, ButtonLabel).Name.Substring(11, 1)
        Dim Num As String = CType(sender, ButtonLabel).Name.Substring(12, 1)

        Dim newBtnNo As Integer = (CInt(Num2) - 1) * 8 + CInt(Num)

        If newBtnNo <> btnNo Then

            buttonLabels(btnNo - 1).ButtonBorderStyle = ButtonLabel.BORDER_STYLE.NONE

            btnNo = newBtnNo

            buttonLabels(btnNo - 1).ButtonBorderStyle = ButtonLabel.BORDER_STYLE.SOLID

            ' Only the row pointer, the editors and the info change; the grid is already drawn for
            ' this page.
            FindTouchDR()

            UpdateButtonSetting()
            Dim xCode As Double = 0
            Dim xCodeType As Integer = 0
            If touchDR IsNot Nothing Then
                If touchDR("Code") IsNot DBNull.Value Then
                    Double.TryParse(touchDR("Code").ToString(), xCode)
                End If
                If touchDR("CodeType") IsNot DBNull.Value Then
                    Integer.TryParse(touchDR("CodeType").ToString(), xCodeType)
                End If
            End If
            ' A touchDR of Nothing gives code 0 and leaves only the info heading.
            SetButtonInfo(xCode, xCodeType)

        End If

    End Sub

    Private Sub ButtonTextBox_KeyPress( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.KeyPressEventArgs _
        ) Handles ButtonTextBox.KeyPress

        InputBox_KeyPress(1, e)

    End Sub

    ''' <summary>
    ''' Same custom-color handling as the page color dialog, but the chosen color goes to the
    ''' selected grid button with the text box name and the row's current code and type.
    ''' </summary>
    Private Sub ButtonColorLabel_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
        ) Handles ButtonColorLabel.Click

        Dim colorDlg As Windows.Forms.ColorDialog = New Windows.Forms.ColorDialog
        Dim custom() As Integer = New Integer() {}
        If touchPanelDR IsNot Nothing AndAlso touchPanelDR.Length > 0 Then
            Dim num As Integer = 0
            For Each dr As DataRow In touchPanelDR
                If CInt(dr("Page")) = -2 Then
                    If Int32.TryParse(dr("Num").ToString(), num) Then
                        If custom.Length <= num Then
                            ReDim Preserve custom(num)
                        End If
                    End If
                    If dr("Color") IsNot DBNull.Value _
                        AndAlso CInt(dr("Color")) <> 0 Then
                        Int32.TryParse(dr("Color").ToString(), custom(num))
                    Else
                        custom(num) = 0
                    End If
                End If
            Next
        End If
        colorDlg.CustomColors = custom
        colorDlg.Color = System.Drawing.Color.FromArgb(buttonLabels(btnNo - 1).ButtonBackColor)
        If colorDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            custom = colorDlg.CustomColors
            If custom IsNot Nothing Then

                If custom.Length > 0 Then
                    For i As Integer = 0 To custom.Length - 1
                        Dim found As Boolean = False
                        If touchPanelDR IsNot Nothing AndAlso touchPanelDR.Length > 0 Then
                            For Each dr As DataRow In touchPanelDR
                                If CInt(dr("Page")) = -2 _
                                    AndAlso CInt(dr("Num")) = i Then
                                    dr("Color") = custom(i)
                                    found = True
                                    Exit For
                                End If
                            Next
                        End If

                        If Not found Then
                            Dim clrDr As DataRow = Nothing
                            If DB.GetTouchPanelNewDR(clrDr) = 0 _
                                AndAlso clrDr IsNot Nothing Then

                                clrDr("Page") = -2
                                clrDr("Num") = i
                                clrDr("Color") = custom(i)
                                If touchPanelDR IsNot Nothing _
                                    AndAlso touchPanelDR.Length > 0 Then

                                    ReDim Preserve touchPanelDR(touchPanelDR.Length)
                                    touchPanelDR(touchPanelDR.Length - 1) = clrDr
                                Else
                                    ReDim touchPanelDR(0)
                                    touchPanelDR(0) = clrDr
                                End If
                            End If
                        End If

                    Next
                End If

            End If

            ' As with pages, the typed name in ButtonTextBox is committed along with the color.
            Dim btnName As String = ButtonTextBox.Text
            Dim clr As Integer = colorDlg.Color.ToArgb()
            Dim xCode As Double = 0
            Dim xCodeType As Integer = 0
            ButtonColorLabel.BackColor = System.Drawing.Color.FromArgb(clr)
            If touchDR IsNot Nothing Then
                If touchDR("Code") IsNot DBNull.Value Then
                    Double.TryParse(touchDR("Code").ToString(), xCode)
                End If
                If touchDR("CodeType") IsNot DBNull.Value Then
                    Integer.TryParse(touchDR("CodeType").ToString(), xCodeType)
                End If
            End If

            SetButton(btnName, clr, xCode, xCodeType)

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the info label from a code and its type. Goods (1) add the code, goods name and
    ''' price when not null, looked up with DB.GetGoodsInfo; sections (2) add the code and
    ''' DB.GetSectionInfo. A code of 0 or less, another type, or a failed goods lookup leaves only
    ''' the heading line.
    ''' </summary>
    Private Sub SetButtonInfo(ByVal code As Double, ByVal codeType As Integer)

        ButtonInfoLabel.Text = "ボタン情報" + vbCrLf
        If code > 0 Then
            If codeType = 1 Then
                Dim gdsInfo As DataRow = Nothing
                If DB.GetGoodsInfo(code.ToString(), True, gdsInfo) = 0 _
                    AndAlso gdsInfo IsNot Nothing Then

                    ' code is a Double; whole numbers print without a decimal part, e.g. 1234.
                    ButtonInfoLabel.Text += code.ToString() + vbCrLf
                    ButtonInfoLabel.Text += gdsInfo("GoodsName").ToString() + vbCrLf

                    If gdsInfo("Price") IsNot DBNull.Value Then
                        ButtonInfoLabel.Text += gdsInfo("Price").ToString() + vbCrLf
                    End If
                End If
            ElseIf codeType = 2 Then
                ButtonInfoLabel.Text += code.ToString() + vbCrLf
                ButtonInfoLabel.Text += DB.GetSectionInfo(CInt(code)) + vbCrLf
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the selected button to the label, name box, info panel and the row with Page = page
    ''' and Num = btnNo in one step. A missing row is created through DB.GetTouchPanelNewDR,
    ''' appended and made touchDR, so later edits of the same button update it instead of adding
    ''' another. If creation fails, only the screen changes.
    ''' </summary>
    Private Sub SetButton(ByVal name As String, ByVal clr As Integer, ByVal code As Double, ByVal codeType As Integer)

        buttonLabels(btnNo - 1).LText = name
        buttonLabels(btnNo - 1).ButtonBackColor = clr

        ButtonTextBox.Text = name

        SetButtonInfo(code, codeType)

        Dim found As Boolean = False
        If touchPanelDR IsNot Nothing AndAlso touchPanelDR.Length > 0 Then
            For Each dr As DataRow In touchPanelDR

                If CInt(dr("Page")) = page _
                    AndAlso CInt(dr("Num")) = btnNo Then

                    dr("Name") = name
                    dr("Color") = clr
                    dr("Code") = code
                    dr("CodeType") = codeType
                    found = True
                    Exit For
                End If
            Next

        End If

        If Not found Then
            Dim btnDr As DataRow = Nothing
            If DB.GetTouchPanelNewDR(btnDr) = 0 _
                AndAlso btnDr IsNot Nothing Then

                btnDr("Page") = page
                btnDr("Num") = btnNo
                btnDr("Name") = name
                btnDr("Color") = clr
                btnDr("Code") = code
                btnDr("CodeType") = codeType
                If touchPanelDR IsNot Nothing _
                    AndAlso touchPanelDR.Length > 0 Then

                    ReDim Preserve touchPanelDR(touchPanelDR.Length)
                    touchPanelDR(touchPanelDR.Length - 1) = btnDr
                Else
                    ReDim touchPanelDR(0)
                    touchPanelDR(0) = btnDr
                End If

                touchDR = btnDr

            End If
        End If
    End Sub

    ''' <summary>
    ''' The confirmation is asked only when there are rows; "はい" is button 2.
    ''' </summary>
    Private Sub ButtonDeleteLabel_Click( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
        ) Handles ButtonDeleteLabel.Click

        If touchPanelDR IsNot Nothing _
            AndAlso touchPanelDR.Length > 0 _
            AndAlso MsgBoxForm.ShowBox( _
            Me, _
            "削除確認", _
            "削除しますか？", _
            "いいえ", "はい", _
            0, _
            0) = 2 Then

            For Each dr As DataRow In touchPanelDR
                If CInt(dr("Page")) = page _
                    AndAlso CInt(dr("Num")) = btnNo Then

                    ' The row is not removed from the array. Moving it to Page 0, Num 0 takes it
                    ' out of every view, since no page button uses Num 0 and no grid page is 0;
                    ' its Name, Color and Code are kept.
                    dr("Page") = 0
                    dr("Num") = 0
                    touchDR = Nothing
                    buttonLabels(btnNo - 1).LText = ""
                    buttonLabels(btnNo - 1).ButtonBackColor = 0
                    ButtonTextBox.Text = ""
                    ' Uses the label's BackColor, not its ButtonBackColor, which was just reset to
                    ' 0.
                    ButtonColorLabel.BackColor = buttonLabels(btnNo - 1).BackColor
                    ButtonInfoLabel.Text = "ボタン情報" + vbCrLf
                    Exit For
                End If
            Next
        End If

    End Sub

End Class
