' Edits one mix-match promotion. A code that is typed or picked loads its header fields and goods
' list into the form; the user edits them, and F10 writes them back through DB.AddMmtInfo and
' stamps a new master version. The form takes an edit lock for master type versionType when it
' loads and releases it on unload, and without the lock F10 stays disabled so the form is
' read-only. Loading also fills the shared printLine buffer that F11 prints, and every edit that
' could make that buffer stale disables F11 until the next complete load. Enter and Shift+Enter
' move focus between the inputs in a fixed order through InputBox_KeyPress.
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop

''' <summary>
''' The F1 to F12 click hooks of BaseFButtonForm1 are overridden below. F1 and F5 to F9 do nothing.
''' </summary>
Public Class MmtMasterForm
    Inherits BaseFButtonForm1

    ''' <summary>
    ''' Master type number passed to every version and edit-lock call in this form, so they all
    ''' refer to the same master.
    ''' </summary>
    Private Shared ReadOnly versionType As Integer = 3

    ''' <summary>
    ''' Edit-holder store and register codes. They are handed to SetEditOnStoreCodeRegCode and
    ''' printed in the read-only status text. Being Shared, they are the same for every instance of
    ''' the form.
    ''' </summary>
    Private Shared editStoreCode As Integer = 0
    Private Shared editRegCode As Integer = 0

    ''' <summary>
    ''' Print buffer built by DigitTextBoxC1_PressTab. Slot 0 holds the title, 1 the period, 2
    ''' quantity/price/tax, 3 the column header and 4 stays unused; from 5 onward there is one row
    ''' per goods item. Nothing means there is nothing to print.
    ''' </summary>
    Private Shared printLine() As String = Nothing

    ''' <summary>
    ''' Code of the promotion currently shown, or -1 when none is loaded. DigitTextBoxC1_PressTab
    ''' skips reloading when the typed code equals this, so setting it to -1 forces a reload.
    ''' </summary>
    Private Shared editCode As Double = -1

    ''' <summary>
    ''' Header row and item rows from the last DB.GetMmtInfo call; they are read only inside
    ''' DigitTextBoxC1_PressTab.
    ''' </summary>
    Private Shared mmtDR As DataRow = Nothing
    Private Shared mmtItemDR As DataRow() = Nothing

    ''' <summary>
    ''' Resets the shared state left by any earlier use of the form: the print buffer, the loaded
    ''' code, and the day and time controls. It then fills the store list and loads whatever code is
    ''' in DigitTextBoxC1 before showing the form.
    ''' </summary>
    Public Sub ShowForm(ByVal mainForm As Form)

        PutCloseNotify(True)

        WriteStatusBar(" ", Color.Black, 1)
        WriteStatusBar(" ", Color.Black, 2)

        printLine = Nothing
        editCode = -1

        SetStore()

        CheckBoxC6.Enabled = False
        CheckBoxC7.Enabled = False
        CheckBoxC8.Enabled = False
        CheckBoxC9.Enabled = False
        CheckBoxC10.Enabled = False
        CheckBoxC11.Enabled = False
        CheckBoxC12.Enabled = False

        CheckBoxC6.Checked = False
        CheckBoxC7.Checked = False
        CheckBoxC8.Checked = False
        CheckBoxC9.Checked = False
        CheckBoxC10.Checked = False
        CheckBoxC11.Checked = False
        CheckBoxC12.Checked = False

        ' The time-of-day pickers start disabled at the picker limits. This is the same state
        ' CheckBoxC13_CheckedChanged uses when the time range is off.
        DateTimePickerC14.Value = DateTimePicker.MinimumDateTime
        DateTimePickerC14.Enabled = False
        DateTimePickerC15.Value = DateTimePicker.MaximumDateTime
        DateTimePickerC15.Enabled = False

        ' editCode was just set to -1, so a positive code already in the box is reloaded here. An
        ' empty or zero box only writes the prompt to the status bar.
        DigitTextBoxC1_PressTab()

        DigitTextBoxC1.Select()
        Me.ActiveControl = DigitTextBoxC1

        Show()
    End Sub

    ''' <summary>
    ''' Sets up the function-key captions, then tries to take the edit lock. Any exception along the
    ''' way closes the form.
    ''' </summary>
    Protected Overrides Sub LoadInit()
        Dim ex As Integer = 0
        Try
            SetInitial(False)

            PutF2Text("リスト選択")
            PutF2Enabled(True)
            PutF3Text("商品追加")
            PutF3Enabled(True)

            ' Taking over edit mode with F4 is offered only when the connect address equals the
            ' wait address.
            If Config.GetConnectAddress = Config.GetWaitAddress Then
                PutF4Text("編集モード移行")
                PutF4Enabled(True)
            End If

            PutF10Text("登録")
            PutF10Enabled(True)
            PutF11Text("印刷")
            PutF11Enabled(False)
            PutF12Text("閉じる")

            'マスタのバージョンを取得
            Dim versionNo As Double = 0

            Dim errNumber As Integer = -10

            ' The edit lock is requested only after the version read succeeds; otherwise
            ' errSendCom stays -10.
            errNumber = DB.GetVersion(versionType, versionNo)

            Dim errSendCom As Integer = -10
            If errNumber = 0 Then
                errSendCom = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, versionNo, Config.GetStoreNo, Config.GetTerminalNo, editStoreCode, editRegCode)
            End If
            ' F10 (save) is enabled only when both calls return 0. Otherwise the status shows the
            ' holder codes and both error numbers. For example, a version read returning 5 gives
            ' "(5,-10)", because the lock call was never made.
            If errNumber = 0 AndAlso errSendCom = 0 Then
                WriteStatusBar("編集モード", Color.Black, 2)
                TitleColor = SystemColors.ControlText
                PutF10Enabled(True)
            Else
                WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & "(" & errNumber & "," & errSendCom & ")", Color.Red, 2)
                TitleColor = Color.Red
                PutF10Enabled(False)
                MsgBoxForm.ShowBox(Me, "読み取りモード", "参照などの読み取りはできますが" & vbCrLf & "登録などの更新作業はできません。" & vbCrLf & vbCrLf & _
                                              "＊サーバにて「編集モード移行 F4」で解除できます。", "了解", 1, 0)
            End If
        Catch ex2 As Exception
            ex = 1

        End Try

        If ex <> 0 Then
            CloseForm()
        End If
    End Sub

    ''' <summary>
    ''' Releases the edit lock for this store and terminal when the form unloads; the result is not
    ''' acted on.
    ''' </summary>
    Protected Overrides Sub Unload()
        Dim errSendCom As Integer = SendComEditStoreCodeRegCode.SetEditOffStoreCodeRegCode(versionType, Config.GetStoreNo, Config.GetTerminalNo)
        If errSendCom = 0 Then
        End If
    End Sub

    Protected Overrides Sub F1Button_Click()
    End Sub

    ''' <summary>
    ''' Picks a code from a list form and loads it the same way as typing it. A non-zero return
    ''' leaves the form unchanged.
    ''' </summary>
    Protected Overrides Sub F2Button_Click()
        Dim selectedValue As Double = 0
        Dim errNumber = SelectMmtCodeForm.ShowForm(Me, selectedValue)
        If errNumber = 0 Then
            DigitTextBoxC1.Value = selectedValue.ToString
            DigitTextBoxC1_PressTab()
        End If
    End Sub

    Protected Overrides Sub F3Button_Click()
        AddGoods()
    End Sub

    ''' <summary>
    ''' F4 is disabled while the dialog runs so the key cannot start a second request.
    ''' </summary>
    Protected Overrides Sub F4Button_Click()
        PutF4Enabled(False)
        If (MsgBoxForm.ShowBox(Me, "編集モード", "編集モードへ移行しますか？", "移行", "取消", 0, 0) = 1) Then
            ' Writes 0 and 0 as the stored edit-holder codes for this master type. It then repeats
            ' the lock request from LoadInit and sets status, title colour and F10 to match the
            ' result.
            DB.PutEditStoreCodeRegCode(versionType, 0, 0)

            'マスタのバージョンを取得
            Dim versionNo As Double = 0
            Dim errNumber As Integer = -10
            errNumber = DB.GetVersion(versionType, versionNo)

            Dim errSendCom As Integer = -10
            If errNumber = 0 Then
                errSendCom = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, versionNo, Config.GetStoreNo, Config.GetTerminalNo, editStoreCode, editRegCode)
            End If
            If errNumber = 0 AndAlso errSendCom = 0 Then
                WriteStatusBar("編集モード", Color.Black, 2)
                TitleColor = SystemColors.ControlText
                PutF10Enabled(True)
            Else
                WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & "(" & errNumber & "," & errSendCom & ")", Color.Red, 2)
                TitleColor = Color.Red
                PutF10Enabled(False)
            End If

            ' The completion message appears whether or not the lock was obtained; the status bar
            ' tells which.
            MsgBoxForm.ShowBox(Me, "編集モード", "完了しました", "了解", 0, 0)
        End If

        PutF4Enabled(True)
    End Sub

    Protected Overrides Sub F5Button_Click()
    End Sub

    Protected Overrides Sub F6Button_Click()
    End Sub

    Protected Overrides Sub F7Button_Click()
    End Sub

    Protected Overrides Sub F8Button_Click()
    End Sub

    Protected Overrides Sub F9Button_Click()
    End Sub

    ''' <summary>
    ''' Printing is disabled first. Only the reload after a successful save in PutMmtList can enable
    ''' it again.
    ''' </summary>
    Protected Overrides Sub F10Button_Click()

        PutF11Enabled(False)
        PutMmtList()

    End Sub

    Protected Overrides Sub F11Button_Click()
        ' The buffer exists only after a load; an empty list still leaves it Nothing, which gives
        ' the nothing-to-print message.
        If Not printLine Is Nothing AndAlso printLine.Length > 0 Then
            Dim printFlg As Integer = MsgBoxForm.ShowBox(Me, "印刷確認", "印刷しますか", "印刷", "プレビュー", "取消", 0, 0)
            ' The first and second buttons both print, passing 1 and 0 respectively as the preview
            ' argument to Start4. The third button cancels.
            If printFlg = 1 OrElse printFlg = 2 Then
                Dim preview As Integer = IIf(printFlg = 1, 1, 0)
                ' Printer type "VP880" or "1" selects the VP880 driver; any other value selects
                ' Printer2.
                If Config.GetOutSaleSlipPrinterType = "VP880" OrElse Config.GetOutSaleSlipPrinterType = "1" Then
                    Dim printer As VP880 = New VP880
                    printer.Start4(printLine, Me, preview, Nothing)
                Else
                    Dim printer As Printer2 = New Printer2
                    printer.Start4(printLine, Me, preview, Nothing)
                End If
            End If
        Else
            MsgBoxForm.ShowBox(Me, "印刷", "印字するものがありません", "了解", 0, 0)
        End If
    End Sub

    Protected Overrides Sub F12Button_Click()
        If MsgBoxForm.ShowBox(Me, "ミックスマッチ登録", "閉じますか？", "はい", "いいえ", 0, 0) = 1 Then
            CloseForm()
        End If
    End Sub

    ''' <summary>
    ''' Lists the stores only when there are at least two. Item 0 is the common-price entry, and the
    ''' stores follow in query order, so a store's list index is its position plus one. With zero or
    ''' one store, or a failed query, the box stays cleared, hidden and disabled.
    ''' </summary>
    Private Sub SetStore()
        Dim storeMstDR() As DataRow = Nothing

        If DB.GetStoreName(storeMstDR) = 0 Then
            StoreCodeBox.Items.Clear()
            StoreCodeBox.Enabled = False
            StoreCodeBox.Visible = False
            If Not storeMstDR Is Nothing AndAlso storeMstDR.Length > 1 Then
                StoreCodeBox.Items.Add("共通価格")
                For i As Integer = 0 To storeMstDR.Length - 1
                    StoreCodeBox.Items.Add(storeMstDR(i).Item("StoreName"))
                Next
                StoreCodeBox.Enabled = True
                StoreCodeBox.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps the combo text back to a store code by comparing names. It returns -1 when the store
    ''' query fails or returns no rows. It returns 0 when no store name matches, which covers the
    ''' common-price entry and a hidden box. Otherwise it returns the matching row's StoreCode.
    ''' </summary>
    Private Function GetStoreCodeFromComboBox() As Integer
        Dim storeCode As Integer = -1

        Dim storeMstDR() As DataRow = Nothing
        If DB.GetStoreName(storeMstDR) = 0 Then
            If Not storeMstDR Is Nothing AndAlso storeMstDR.Length > 0 Then
                storeCode = 0
                For i As Integer = 0 To storeMstDR.Length - 1

                    If storeMstDR(i)("StoreName").ToString = StoreCodeBox.Text Then
                        storeCode = CType(storeMstDR(i)("StoreCode"), Integer)
                        Exit For
                    End If
                Next
            End If
        End If
        Return storeCode
    End Function

    ''' <summary>
    ''' Loads the promotion whose code is in DigitTextBoxC1 into the form and rebuilds printLine. It
    ''' runs from Tab and period in the box, from Enter, F2 and ShowForm, and after a save.
    ''' </summary>
    Private Sub DigitTextBoxC1_PressTab() Handles DigitTextBoxC1.PressTab, DigitTextBoxC1.PressPeriod
        WriteStatusBar("ミックスマッチコード検索", Color.Black, 1)

        Dim code As Double = 0
        ' An unparsable box leaves code at 0, which falls through to the prompt branch at the end.
        Double.TryParse(DigitTextBoxC1.Value, code)
        ' Reloads only for a positive code that differs from editCode. With editCode = 12, typing
        ' 12 again does nothing and typing 13 reloads; editCode = -1 lets any positive code
        ' through.
        If code > 0 AndAlso (editCode <= 0 OrElse editCode > 0 AndAlso code <> editCode) Then
            'データ表示エリアをクリアする
            printLine = Nothing
            editCode = -1

            Dim cancelFlg As Boolean = False

            ' The wait form is polled through GetCancelFlag, with DoEvents between steps so its
            ' cancel button is handled while the load runs.
            WaitForm.ShowForm(Me)
            Application.DoEvents()

            ' If the lookup fails, the old list and fields stay on screen, although printLine is
            ' already cleared and editCode is -1.
            If DB.GetMmtInfo(code, mmtDR, mmtItemDR) = 0 Then
                Application.DoEvents()
                If Not WaitForm.GetCancelFlag() Then

                    'リストをクリアする
                    ListBox1.Visible = False
                    ListBox1.Items.Clear()

                    ' With no item rows the header fields are not loaded. printLine stays Nothing
                    ' and editCode stays -1, so printing stays unavailable for this code.
                    If Not mmtItemDR Is Nothing AndAlso mmtItemDR.Length > 0 Then

                        ' Five fixed slots plus one per item. Three items give indexes 0 to 7,
                        ' with the rows at 5, 6 and 7.
                        ReDim printLine(mmtItemDR.Length + 5 - 1)
                        printLine(3) = "  番  号  |商品コード|   商  品  名                 |  ＰＬＵコード |   価  格  "
                        'リストに表示する
                        Dim goodsMstDR As DataRow = Nothing
                        For i As Integer = 0 To mmtItemDR.Length - 1
                            ' An item whose goods lookup fails gets neither a list row nor a print
                            ' row; its printLine slot stays Nothing.
                            If DB.GetGoodsInfo(mmtItemDR(i).Item("GoodsCode").ToString, True, goodsMstDR) = 0 Then
                                Dim price As String = ""
                                Dim goodsName As String = ""
                                Dim janCode As String = ""
                                If Not goodsMstDR Is Nothing Then
                                    If Not goodsMstDR.Item("Price") Is DBNull.Value Then
                                        ' A yen sign plus the price with thousands separators,
                                        ' right-aligned in 11 characters, so 1234 becomes "
                                        ' \1,234". A missing price is 11 blanks, so the column
                                        ' still lines up.
                                        price = ("\" & CType(goodsMstDR.Item("Price"), Double).ToString("#,0")).PadLeft(11)
                                    Else
                                        price = " ".PadLeft(11)
                                    End If
                                    If Not goodsMstDR.Item("GoodsName") Is DBNull.Value Then
                                        goodsName = goodsMstDR.Item("GoodsName").ToString
                                    End If
                                    ' JanCode1 is preferred; JanCode2 is used only when JanCode1
                                    ' is null.
                                    If Not goodsMstDR.Item("JanCode1") Is DBNull.Value Then
                                        janCode = goodsMstDR.Item("JanCode1").ToString
                                    Else
                                        If Not goodsMstDR.Item("JanCode2") Is DBNull.Value Then
                                            janCode = goodsMstDR.Item("JanCode2").ToString
                                        End If
                                    End If
                                End If

                                ' The first 10 characters of each list row are the goods code
                                ' padded left. PutMmtList reads them back with Substring(0, 10),
                                ' so this prefix must keep its width. The print row adds a 1-based
                                ' row number column in front.
                                ListBox1.Items.Add(mmtItemDR(i).Item("GoodsCode").ToString.PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & janCode.PadLeft(15) & "|" & price)
                                printLine(i + 5) = (i + 1).ToString("0").PadLeft(10) & "|" & mmtItemDR(i).Item("GoodsCode").ToString.PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & janCode.PadLeft(15) & "|" & price
                            End If
                            Application.DoEvents()
                            ' A cancel stops the loop. The partly filled list is cleared below and
                            ' editCode stays -1, so printing is not enabled.
                            If WaitForm.GetCancelFlag() Then
                                cancelFlg = True
                                Exit For
                            End If
                        Next

                        If Not cancelFlg Then
                            Dim storeCode As Integer = -1
                            ' StoreCode is used directly as the combo index, matching SetStore's
                            ' layout with the common-price entry at 0. A null store code stays -1,
                            ' which clears the selection; a non-numeric one becomes 0.
                            If Not mmtDR("StoreCode") Is DBNull.Value Then
                                Integer.TryParse(mmtDR("StoreCode").ToString, storeCode)
                            End If
                            If StoreCodeBox.Enabled Then
                                If StoreCodeBox.Items.Count > storeCode Then
                                    StoreCodeBox.SelectedIndex = storeCode
                                End If
                            End If

                            Dim disabledFlg As Boolean = False
                            If Not mmtDR("Disenabled") Is DBNull.Value Then
                                disabledFlg = mmtDR("Disenabled")
                            End If

                            ' printLine(2) is assembled over the next steps. Amount 3, price 1000
                            ' and the selected tax text give "3個 1000円（" followed by that text and
                            ' "）".
                            Dim amount As Integer = 0
                            Integer.TryParse(mmtDR("Amount").ToString, amount)
                            DigitTextBox1.Value = amount.ToString
                            printLine(2) = amount & "個 "
                            Dim price2 As Double = 0
                            Double.TryParse(mmtDR("Price").ToString, price2)
                            DigitTextBox2.Value = price2.ToString
                            printLine(2) &= price2 & "円（"
                            Dim taxConfig As Integer = 0
                            Integer.TryParse(mmtDR("TaxConfig").ToString, taxConfig)
                            ' TaxConfig is stored as the ComboBox4 index, because PutMmtList saves
                            ' SelectedIndex. The combo text is read back after selecting so that
                            ' the printed tax wording matches the screen.
                            ComboBox4.SelectedIndex = taxConfig
                            printLine(2) &= ComboBox4.Text & "）"
                            TextBoxC2.Text = mmtDR("Caption").ToString
                            ' Code 12 with caption "Sale" gives "[12:Sale]"; a blank caption gives
                            ' "[12]".
                            If TextBoxC2.Text.TrimEnd() = "" Then
                                printLine(0) = "[" & code & "]"
                            Else
                                printLine(0) = "[" & code & ":" & TextBoxC2.Text.TrimEnd() & "]"
                            End If

                            ' A null period bound leaves its picker unchecked, which PutMmtList
                            ' reads as no bound. The 16 blanks match the width of "yyyy/MM/dd
                            ' HH:mm", so the print line keeps its layout.
                            If mmtDR("StartPeriod") Is DBNull.Value Then
                                DateTimePickerC3.Value = DateTimePicker.MinimumDateTime
                                DateTimePickerC3.Checked = False
                                printLine(1) = "[                ～"
                            Else
                                DateTimePickerC3.Checked = True
                                DateTimePickerC3.Value = mmtDR("StartPeriod")
                                printLine(1) = "[" & CType(mmtDR("StartPeriod"), Date).ToString("yyyy/MM/dd HH:mm") & "～"
                            End If
                            If mmtDR("EndPeriod") Is DBNull.Value Then
                                DateTimePickerC4.Value = DateTimePicker.MaximumDateTime
                                DateTimePickerC4.Checked = False
                                printLine(1) &= "                ]"
                            Else
                                DateTimePickerC4.Checked = True
                                DateTimePickerC4.Value = mmtDR("EndPeriod")
                                printLine(1) &= CType(mmtDR("EndPeriod"), Date).ToString("yyyy/MM/dd HH:mm") & "]"
                            End If
                            ' A null DayOfWeek becomes -1, which has every bit set. No day test
                            ' below is then zero, so the weekday restriction shows as off.
                            Dim week As Integer = IIf(mmtDR("DayOfWeek") Is DBNull.Value, -1, mmtDR("DayOfWeek"))
                            ' A cleared bit marks a selected day. PutMmtList writes the mask that
                            ' way by flipping each checked day out of WeekOfDay.All. The
                            ' restriction shows as on when at least one day's bit is clear.
                            If (week And CInt(CircleCalendar.WeekOfDay.Sun)) = 0 OrElse _
                                (week And CInt(CircleCalendar.WeekOfDay.Mon)) = 0 OrElse _
                                (week And CInt(CircleCalendar.WeekOfDay.Tue)) = 0 OrElse _
                                (week And CInt(CircleCalendar.WeekOfDay.Wed)) = 0 OrElse _
                                (week And CInt(CircleCalendar.WeekOfDay.Thi)) = 0 OrElse _
                                (week And CInt(CircleCalendar.WeekOfDay.Fri)) = 0 OrElse _
                                (week And CInt(CircleCalendar.WeekOfDay.Sat)) = 0 Then
                                CheckBoxC5.Checked = True

                                CheckBoxC6.Enabled = True
                                CheckBoxC7.Enabled = True
                                CheckBoxC8.Enabled = True
                                CheckBoxC9.Enabled = True
                                CheckBoxC10.Enabled = True
                                CheckBoxC11.Enabled = True
                                CheckBoxC12.Enabled = True

                                ' Each day box mirrors its own bit: a mask with only the Sun bit
                                ' cleared leaves CheckBoxC6 checked and the other six unchecked.
                                If (week And CInt(CircleCalendar.WeekOfDay.Sun)) = 0 Then
                                    CheckBoxC6.Checked = True
                                Else
                                    CheckBoxC6.Checked = False
                                End If
                                If (week And CInt(CircleCalendar.WeekOfDay.Mon)) = 0 Then
                                    CheckBoxC7.Checked = True
                                Else
                                    CheckBoxC7.Checked = False
                                End If
                                If (week And CInt(CircleCalendar.WeekOfDay.Tue)) = 0 Then
                                    CheckBoxC8.Checked = True
                                Else
                                    CheckBoxC8.Checked = False
                                End If
                                If (week And CInt(CircleCalendar.WeekOfDay.Wed)) = 0 Then
                                    CheckBoxC9.Checked = True
                                Else
                                    CheckBoxC9.Checked = False
                                End If
                                If (week And CInt(CircleCalendar.WeekOfDay.Thi)) = 0 Then
                                    CheckBoxC10.Checked = True
                                Else
                                    CheckBoxC10.Checked = False
                                End If
                                If (week And CInt(CircleCalendar.WeekOfDay.Fri)) = 0 Then
                                    CheckBoxC11.Checked = True
                                Else
                                    CheckBoxC11.Checked = False
                                End If
                                If (week And CInt(CircleCalendar.WeekOfDay.Sat)) = 0 Then
                                    CheckBoxC12.Checked = True
                                Else
                                    CheckBoxC12.Checked = False
                                End If
                            Else
                                CheckBoxC5.Checked = False

                                CheckBoxC6.Enabled = False
                                CheckBoxC7.Enabled = False
                                CheckBoxC8.Enabled = False
                                CheckBoxC9.Enabled = False
                                CheckBoxC10.Enabled = False
                                CheckBoxC11.Enabled = False
                                CheckBoxC12.Enabled = False

                                CheckBoxC6.Checked = False
                                CheckBoxC7.Checked = False
                                CheckBoxC8.Checked = False
                                CheckBoxC9.Checked = False
                                CheckBoxC10.Checked = False
                                CheckBoxC11.Checked = False
                                CheckBoxC12.Checked = False
                            End If
                            ' The time-of-day range counts as on only when both ends are stored; a
                            ' single stored end is shown as off.
                            If Not mmtDR("StartTime") Is DBNull.Value AndAlso Not mmtDR("EndTime") Is DBNull.Value Then

                                CheckBoxC13.Checked = True

                                DateTimePickerC14.Enabled = True
                                DateTimePickerC15.Enabled = True

                                DateTimePickerC14.Value = mmtDR("StartTime")
                                DateTimePickerC15.Value = mmtDR("EndTime")
                            Else
                                CheckBoxC13.Checked = False

                                DateTimePickerC14.Value = DateTimePicker.MinimumDateTime
                                DateTimePickerC14.Enabled = False
                                DateTimePickerC15.Value = DateTimePicker.MaximumDateTime
                                DateTimePickerC15.Enabled = False
                            End If

                            ' Selecting the first row gives the move and delete buttons a target.
                            If ListBox1.Items.Count > 0 Then
                                ListBox1.SelectedIndex = 0
                            End If

                            ' Marks the load as complete. The same code will not reload until
                            ' editCode changes, and only now may the buffer be printed.
                            editCode = code
                            PutF11Enabled(True)
                        Else
                            ' After a cancel the list is emptied, so a save then would send no
                            ' goods unless the code is loaded again.
                            ListBox1.Items.Clear()
                        End If
                    End If
                    ListBox1.Visible = True
                    WriteStatusBar("ミックスマッチコード検索完了", Color.Black, 1)

                End If
            Else
                WriteStatusBar("ミックスマッチコード検索失敗", Color.Black, 1)
            End If

            ' Closed on both the found and the not-found paths.
            WaitForm.CloseForm()
        Else
            WriteStatusBar("ミックスマッチコードを入力してください", Color.Black, 1)
        End If
        DigitTextBoxC1.Select()
        DigitTextBoxC1.Focus()
    End Sub

    ''' <summary>
    ''' Reads every input, builds the day mask and goods list, and saves them through DB.AddMmtInfo.
    ''' On success it stamps a new version and reloads the code, so the screen and printLine reflect
    ''' what was stored.
    ''' </summary>
    Private Sub PutMmtList()
        Dim storeCode As Integer = GetStoreCodeFromComboBox()
        Dim amount As Integer = 0
        Integer.TryParse(DigitTextBox1.Value, amount)
        Dim price As Double = 0
        Double.TryParse(DigitTextBox2.Value, price)
        ' Saved as the raw index; DigitTextBoxC1_PressTab restores it the same way.
        Dim taxConfig As Integer = ComboBox4.SelectedIndex
        ' An unchecked picker leaves its bound at the default Date value.
        Dim startTime As Date
        If DateTimePickerC3.Checked Then
            startTime = New Date(DateTimePickerC3.Value.Year, DateTimePickerC3.Value.Month, DateTimePickerC3.Value.Day, _
                              DateTimePickerC3.Value.Hour, DateTimePickerC3.Value.Minute, 0)        '秒を切り捨てる
        End If
        Dim endTime As Date
        If DateTimePickerC4.Checked Then
            endTime = New Date(DateTimePickerC4.Value.Year, DateTimePickerC4.Value.Month, DateTimePickerC4.Value.Day, _
                              DateTimePickerC4.Value.Hour, DateTimePickerC4.Value.Minute, 0)        '秒を切り捨てる
        End If
        ' -1, with every bit set, means no weekday restriction. With CheckBoxC5 on, each checked
        ' day's bit is flipped out of WeekOfDay.All, so checked days end up as cleared bits, the
        ' form the loader expects.
        Dim week As Integer = -1
        Dim startTime2 As Date
        Dim endTime2 As Date
        If CheckBoxC5.Checked Then
            week = CircleCalendar.WeekOfDay.All
            If CheckBoxC6.Checked Then
                week = week Xor CircleCalendar.WeekOfDay.Sun
            End If
            If CheckBoxC7.Checked Then
                week = week Xor CircleCalendar.WeekOfDay.Mon
            End If
            If CheckBoxC8.Checked Then
                week = week Xor CircleCalendar.WeekOfDay.Tue
            End If
            If CheckBoxC9.Checked Then
                week = week Xor CircleCalendar.WeekOfDay.Wed
            End If
            If CheckBoxC10.Checked Then
                week = week Xor CircleCalendar.WeekOfDay.Thi
            End If
            If CheckBoxC11.Checked Then
                week = week Xor CircleCalendar.WeekOfDay.Fri
            End If
            If CheckBoxC12.Checked Then
                week = week Xor CircleCalendar.WeekOfDay.Sat
            End If
        End If
        ' The time-of-day values keep their seconds as picked, unlike the period bounds above.
        ' When unchecked, both stay at the default Date value.
        If CheckBoxC13.Checked Then
            startTime2 = DateTimePickerC14.Value
            endTime2 = DateTimePickerC15.Value
        End If
        Dim caption As String = TextBoxC2.Text

        Dim code As Double
        Dim items() As Double = Nothing
        Dim mixFlag As Integer = 0
        ' A checked PointCheckBox saves mix flag 2; otherwise the flag is 0.
        If PointCheckBox.Checked Then
            mixFlag = 2
        End If
        ' Nothing is saved when the code does not parse.
        If Double.TryParse(DigitTextBoxC1.Value, code) Then
            ' The overwrite question is asked only for an existing code, and answering no saves
            ' nothing.
            If Not DB.ExistsMmtInfo(code) OrElse MsgBoxForm.ShowBox(Me, "ミックスマッチ登録", "上書きしますか？", "はい", "いいえ", 0, 0) = 1 Then
                If ListBox1.Items.Count > 0 Then
                    ' Codes are taken in on-screen list order, so moving rows up or down changes
                    ' the saved order. An empty list passes Nothing.
                    ReDim items(ListBox1.Items.Count - 1)
                    For i As Integer = 0 To ListBox1.Items.Count - 1
                        Double.TryParse(ListBox1.Items(i).ToString.Substring(0, 10), items(i))
                    Next
                End If

                If DB.AddMmtInfo(code, storeCode, amount, price, taxConfig, 0, startTime, endTime, week, startTime2, endTime2, mixFlag, caption, items) = 0 Then

                    ' The version is the current local time written as yyyyMMddHHmmss digits, a
                    ' 14-digit number, stored for versionType after each successful save.
                    Dim versionNo As Double = Now.ToString("yyyyMMddHHmmss")
                    DB.PutVersion(versionType, versionNo)
                    WriteStatusBar("ミックスマッチ登録完了", Color.Black, 1)
                    MsgBoxForm.ShowBox(Me, "ミックスマッチ登録", "ミックスマッチ登録完了", "了解", 0, 0)
                    ' Reloads the saved promotion so the print buffer matches it; a complete load
                    ' enables printing.
                    editCode = -1
                    DigitTextBoxC1_PressTab()
                Else
                    WriteStatusBar("ミックスマッチ登録失敗", Color.Black, 1)
                    MsgBoxForm.ShowBox(Me, "ミックスマッチ登録", "ミックスマッチ登録失敗", "了解", 0, 0)
                End If
            End If
        Else
            WriteStatusBar("ミックスマッチコードを入力してください", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "ミックスマッチ登録", "ミックスマッチコードを入力してください", "了解", 0, 0)
        End If
    End Sub

    Private Sub ButtonLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel1.Click
        UpButtonClick()
    End Sub
    ''' <summary>
    ''' Swaps the selected row with the one above and keeps it selected. Nothing happens for the
    ''' first row or when nothing is selected. Printing is disabled because the list no longer
    ''' matches printLine.
    ''' </summary>
    Private Sub UpButtonClick()
        Dim selectIdx As Integer = ListBox1.SelectedIndex
        If selectIdx > 0 Then

            Dim upIdx As Integer = selectIdx - 1

            Dim buff As Object = ListBox1.Items.Item(upIdx)

            ListBox1.Items.Item(upIdx) = ListBox1.Items.Item(selectIdx)
            ListBox1.Items.Item(selectIdx) = buff

            ListBox1.SelectedIndex = upIdx

            PutF11Enabled(False)
        End If
    End Sub

    Private Sub ButtonLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel2.Click
        DownButtonClick()
    End Sub
    ''' <summary>
    ''' Swaps the selected row with the one below, the reverse of UpButtonClick. Nothing happens for
    ''' the last row or when nothing is selected.
    ''' </summary>
    Private Sub DownButtonClick()
        Dim selectIdx As Integer = ListBox1.SelectedIndex
        If selectIdx <> -1 AndAlso selectIdx < ListBox1.Items.Count - 1 Then

            Dim downIdx As Integer = selectIdx + 1

            Dim buff As Object = ListBox1.Items.Item(downIdx)

            ListBox1.Items.Item(downIdx) = ListBox1.Items.Item(selectIdx)
            ListBox1.Items.Item(selectIdx) = buff

            ListBox1.SelectedIndex = downIdx

            PutF11Enabled(False)
        End If
    End Sub

    Private Sub ButtonLabel5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel5.Click
        AddGoods()
    End Sub
    ''' <summary>
    ''' Lets the user pick several goods and inserts them after the selected row in the order
    ''' returned, or at the top when nothing is selected. With row 2 selected and three goods
    ''' picked, they land at 3, 4 and 5, and row 5 is left selected. Goods whose lookup fails are
    ''' skipped.
    ''' </summary>
    Private Sub AddGoods()
        Dim goodsCode() As Double = Nothing
        If SearchGoodsForm.ShowForm(Me, goodsCode, SelectionMode.MultiSimple, -1, -1) = 0 Then
            If Not goodsCode Is Nothing AndAlso goodsCode.Length > 0 Then
                Dim goodsMstDR As DataRow = Nothing
                Dim key As Integer = ListBox1.SelectedIndex
                PutF11Enabled(False)
                For i As Integer = 0 To goodsCode.Length - 1
                    If DB.GetGoodsInfo(goodsCode(i).ToString, True, goodsMstDR) = 0 Then
                        If Not goodsMstDR Is Nothing Then
                            Dim price As String = ""
                            Dim goodsName As String = ""
                            Dim janCode As String = ""
                            If Not goodsMstDR Is Nothing Then
                                If Not goodsMstDR.Item("Price") Is DBNull.Value Then
                                    price = ("\" & CType(goodsMstDR.Item("Price"), Double).ToString("#,0")).PadLeft(11)
                                Else
                                    price = " ".PadLeft(11)
                                End If
                                If Not goodsMstDR.Item("JanCode1") Is DBNull.Value Then
                                    janCode = goodsMstDR.Item("JanCode1").ToString
                                Else
                                    If Not goodsMstDR.Item("JanCode2") Is DBNull.Value Then
                                        janCode = goodsMstDR.Item("JanCode2").ToString
                                    End If
                                End If
                                If Not goodsMstDR.Item("GoodsName") Is DBNull.Value Then
                                    goodsName = goodsMstDR.Item("GoodsName").ToString
                                End If
                            End If

                            ' The row format must match the one built in DigitTextBoxC1_PressTab,
                            ' since PutMmtList reads the code from the first 10 characters.
                            ListBox1.Items.Insert(key + 1, goodsMstDR.Item("GoodsCode").ToString.PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & janCode.PadLeft(15) & "|" & price)
                            key += 1
                            ListBox1.SelectedIndex = key
                        End If
                    End If
                Next
            End If
        End If
        ListBox1.Select()
        ListBox1.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the selected row and selects whichever row moved into its place. When the last row
    ''' is removed, the new last row is selected instead.
    ''' </summary>
    Private Sub ButtonLabel3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel3.Click

        Dim key As Integer = ListBox1.SelectedIndex
        If key >= 0 Then

            ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)

            If ListBox1.Items.Count <= key Then
                ' With 3 rows and index 2 deleted, the count drops to 2, so index 1 is selected.
                ' Removing the only row sets the index to -1.
                ListBox1.SelectedIndex = key - 1
            ElseIf ListBox1.Items.Count <> 0 Then
                ListBox1.SelectedIndex = key
            End If

            PutF11Enabled(False)
        End If
    End Sub
    ''' <summary>
    ''' Turning the weekday restriction off also clears every day box, so PutMmtList then saves -1.
    ''' </summary>
    Private Sub CheckBoxC5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxC5.CheckedChanged
        If CheckBoxC5.Checked Then
            CheckBoxC6.Enabled = True
            CheckBoxC7.Enabled = True
            CheckBoxC8.Enabled = True
            CheckBoxC9.Enabled = True
            CheckBoxC10.Enabled = True
            CheckBoxC11.Enabled = True
            CheckBoxC12.Enabled = True
        Else
            CheckBoxC6.Enabled = False
            CheckBoxC7.Enabled = False
            CheckBoxC8.Enabled = False
            CheckBoxC9.Enabled = False
            CheckBoxC10.Enabled = False
            CheckBoxC11.Enabled = False
            CheckBoxC12.Enabled = False

            CheckBoxC6.Checked = False
            CheckBoxC7.Checked = False
            CheckBoxC8.Checked = False
            CheckBoxC9.Checked = False
            CheckBoxC10.Checked = False
            CheckBoxC11.Checked = False
            CheckBoxC12.Checked = False
        End If

        PutF11Enabled(False)
    End Sub
    ''' <summary>
    ''' Turning the time range on starts both pickers at the current time. Turning it off parks them
    ''' at the picker limits, the same as ShowForm.
    ''' </summary>
    Private Sub CheckBoxC13_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxC13.CheckedChanged
        If CheckBoxC13.Checked Then
            DateTimePickerC14.Enabled = True
            DateTimePickerC15.Enabled = True
            DateTimePickerC14.Value = Now
            DateTimePickerC15.Value = Now
        Else
            DateTimePickerC14.Value = DateTimePicker.MinimumDateTime
            DateTimePickerC14.Enabled = False
            DateTimePickerC15.Value = DateTimePicker.MaximumDateTime
            DateTimePickerC15.Enabled = False
        End If

        PutF11Enabled(False)
    End Sub

    ''' <summary>
    ''' Each key handler below gives its input a number that InputBox_KeyPress uses to decide where
    ''' focus goes next.
    ''' </summary>
    Private Sub DigitTextBoxC1_PressEnter() Handles DigitTextBoxC1.PressEnter
        InputBox_KeyPress(1)
    End Sub
    Private Sub StoreCodeBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles StoreCodeBox.KeyPress
        InputBox_KeyPress(2, e)
    End Sub
    Private Sub TextBoxC2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxC2.KeyPress
        InputBox_KeyPress(3, e)
    End Sub
    Private Sub DateTimePickerC3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePickerC3.KeyPress
        InputBox_KeyPress(4, e)
    End Sub
    Private Sub DateTimePickerC4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePickerC4.KeyPress
        InputBox_KeyPress(5, e)
    End Sub
    Private Sub CheckBoxC5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC5.KeyPress
        InputBox_KeyPress(6, e)
    End Sub
    Private Sub CheckBoxC6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC6.KeyPress
        InputBox_KeyPress(7, e)
    End Sub
    Private Sub CheckBoxC7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC7.KeyPress
        InputBox_KeyPress(8, e)
    End Sub
    Private Sub CheckBoxC8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC8.KeyPress
        InputBox_KeyPress(9, e)
    End Sub
    Private Sub CheckBoxC9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC9.KeyPress
        InputBox_KeyPress(10, e)
    End Sub
    Private Sub CheckBoxC10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC10.KeyPress
        InputBox_KeyPress(11, e)
    End Sub
    Private Sub CheckBoxC11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC11.KeyPress
        InputBox_KeyPress(12, e)
    End Sub
    Private Sub CheckBoxC12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC12.KeyPress
        InputBox_KeyPress(13, e)
    End Sub
    Private Sub CheckBoxC13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC13.KeyPress
        InputBox_KeyPress(14, e)
    End Sub
    Private Sub DateTimePickerC14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePickerC14.KeyPress
        InputBox_KeyPress(15, e)
    End Sub
    Private Sub DateTimePickerC15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePickerC15.KeyPress
        InputBox_KeyPress(16, e)
    End Sub
    ''' <summary>
    ''' Going back from DigitTextBox1 lands on the last time picker when the time range is on,
    ''' otherwise on CheckBoxC13.
    ''' </summary>
    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter
        If Not ShiftKey Then
            DigitTextBox2.Select()
            DigitTextBox2.Focus()
        Else
            If CheckBoxC13.Checked Then
                DateTimePickerC15.Select()
                DateTimePickerC15.Focus()
            Else
                CheckBoxC13.Select()
                CheckBoxC13.Focus()
            End If
        End If
    End Sub
    Private Sub DigitTextBox2_PressEnter() Handles DigitTextBox2.PressEnter
        If Not ShiftKey Then
            ComboBox4.Select()
            ComboBox4.Focus()
        Else
            DigitTextBox1.Select()
            DigitTextBox1.Focus()
        End If
    End Sub
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        InputBox_KeyPress(17, e)
    End Sub
    Private Sub ComboBox4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.Enter
        ' Entering the tax combo with nothing chosen preselects index 2.
        If ComboBox4.Enabled AndAlso ComboBox4.Items.Count > 0 AndAlso ComboBox4.SelectedIndex = -1 Then
            ComboBox4.SelectedIndex = 2
        End If
    End Sub
    Private Sub PointCheckBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PointCheckBox.KeyPress
        InputBox_KeyPress(18, e)
    End Sub
    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        InputBox_KeyPress(19, e)
    End Sub

    ''' <summary>
    ''' Shift+Up and Shift+Down on the form move the selected goods row, the same as the arrow
    ''' buttons.
    ''' </summary>
    Private Sub InputBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.Shift AndAlso e.KeyCode = Keys.Up Then
            UpButtonClick()
        ElseIf e.Shift AndAlso e.KeyCode = Keys.Down Then
            DownButtonClick()
        End If
    End Sub
    ''' <summary>
    ''' Swallows Enter and Escape so the control does not act on them itself. Enter is then routed
    ''' by control number, while Escape is simply dropped.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Enter) OrElse e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            If e.KeyChar = ChrW(Keys.Enter) Then
                InputBox_KeyPress(type)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves focus by control number: forward without Shift, backward with it. Inactive sections
    ''' are skipped; for example, Enter on an unchecked CheckBoxC5 jumps straight to CheckBoxC13.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)
        If type = 1 Then ' DigitTextBoxC1
            If Not ShiftKey Then
                ' The code is loaded before focus moves on, so the store box and fields already
                ' show the loaded record.
                DigitTextBoxC1_PressTab()
                If StoreCodeBox.Enabled Then
                    StoreCodeBox.Select()
                    StoreCodeBox.Focus()
                Else
                    TextBoxC2.Select()
                    TextBoxC2.Focus()
                End If
            End If
        ElseIf type = 2 Then 'StoreCodeBox
            If Not ShiftKey Then
                TextBoxC2.Select()
                TextBoxC2.Focus()
            Else
                DigitTextBoxC1.Select()
                DigitTextBoxC1.Focus()
            End If
        ElseIf type = 3 Then 'TextBoxC2
            If Not ShiftKey Then
                DateTimePickerC3.Select()
                DateTimePickerC3.Focus()
            Else
                If StoreCodeBox.Enabled Then
                    StoreCodeBox.Select()
                    StoreCodeBox.Focus()
                Else
                    DigitTextBoxC1.Select()
                    DigitTextBoxC1.Focus()
                End If
            End If
        ElseIf type = 4 Then 'DateTimePickerC3
            If Not ShiftKey Then
                DateTimePickerC4.Select()
                DateTimePickerC4.Focus()
            Else
                TextBoxC2.Select()
                TextBoxC2.Focus()
            End If
        ElseIf type = 5 Then 'DateTimePickerC4
            If Not ShiftKey Then
                CheckBoxC5.Select()
                CheckBoxC5.Focus()
            Else
                DateTimePickerC3.Select()
                DateTimePickerC3.Focus()
            End If
        ElseIf type = 6 Then 'CheckBoxC5
            If Not ShiftKey Then
                If CheckBoxC5.Checked Then
                    CheckBoxC6.Select()
                    CheckBoxC6.Focus()
                Else
                    CheckBoxC13.Select()
                    CheckBoxC13.Focus()
                End If
            Else
                DateTimePickerC4.Select()
                DateTimePickerC4.Focus()
            End If
        ElseIf type = 7 Then 'CheckBoxC6
            If Not ShiftKey Then
                CheckBoxC7.Select()
                CheckBoxC7.Focus()
            Else
                CheckBoxC5.Select()
                CheckBoxC5.Focus()
            End If
        ElseIf type = 8 Then 'CheckBoxC7
            If Not ShiftKey Then
                CheckBoxC8.Select()
                CheckBoxC8.Focus()
            Else
                CheckBoxC6.Select()
                CheckBoxC6.Focus()
            End If
        ElseIf type = 9 Then 'CheckBoxC8
            If Not ShiftKey Then
                CheckBoxC9.Select()
                CheckBoxC9.Focus()
            Else
                CheckBoxC7.Select()
                CheckBoxC7.Focus()
            End If
        ElseIf type = 10 Then 'CheckBoxC9
            If Not ShiftKey Then
                CheckBoxC10.Select()
                CheckBoxC10.Focus()
            Else
                CheckBoxC8.Select()
                CheckBoxC8.Focus()
            End If
        ElseIf type = 11 Then 'CheckBoxC10
            If Not ShiftKey Then
                CheckBoxC11.Select()
                CheckBoxC11.Focus()
            Else
                CheckBoxC9.Select()
                CheckBoxC9.Focus()
            End If
        ElseIf type = 12 Then 'CheckBoxC11
            If Not ShiftKey Then
                CheckBoxC12.Select()
                CheckBoxC12.Focus()
            Else
                CheckBoxC10.Select()
                CheckBoxC10.Focus()
            End If
        ElseIf type = 13 Then 'CheckBoxC12
            If Not ShiftKey Then
                CheckBoxC13.Select()
                CheckBoxC13.Focus()
            Else
                CheckBoxC11.Select()
                CheckBoxC11.Focus()
            End If
        ElseIf type = 14 Then 'CheckBoxC13
            ' Enter on an unchecked CheckBoxC13 skips both time pickers and goes to DigitTextBox1.
            If Not ShiftKey Then
                If CheckBoxC13.Checked Then
                    DateTimePickerC14.Select()
                    DateTimePickerC14.Focus()
                Else
                    DigitTextBox1.Select()
                    DigitTextBox1.Focus()
                End If
            Else
                If CheckBoxC5.Checked Then
                    CheckBoxC12.Select()
                    CheckBoxC12.Focus()
                Else
                    CheckBoxC5.Select()
                    CheckBoxC5.Focus()
                End If
            End If
        ElseIf type = 15 Then 'DateTimePickerC14
            If Not ShiftKey Then
                DateTimePickerC15.Select()
                DateTimePickerC15.Focus()
            Else
                CheckBoxC13.Select()
                CheckBoxC13.Focus()
            End If
        ElseIf type = 16 Then 'DateTimePickerC15
            If Not ShiftKey Then
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
            Else
                DateTimePickerC14.Select()
                DateTimePickerC14.Focus()
            End If
        ElseIf type = 17 Then 'ComboBox4
            If Not ShiftKey Then
                If PointCheckBox.Enabled Then
                    PointCheckBox.Select()
                    PointCheckBox.Focus()
                Else
                    ListBox1.Select()
                    ListBox1.Focus()
                End If
            Else
                DigitTextBox2.Select()
                DigitTextBox2.Focus()
            End If
        ElseIf type = 18 Then 'PointCheckBox
            If Not ShiftKey Then
                ListBox1.Select()
                ListBox1.Focus()
            Else
                ComboBox4.Select()
                ComboBox4.Focus()
            End If
        ElseIf type = 19 Then 'ListBox1
            ' Plain Enter in the list does nothing. Shift+Enter goes back to PointCheckBox when it
            ' is checked, otherwise to the tax combo, whereas moving forward from the combo
            ' depends on PointCheckBox being enabled.
            If Not ShiftKey Then

            Else
                If PointCheckBox.Checked Then
                    PointCheckBox.Select()
                    PointCheckBox.Focus()
                Else
                    ComboBox4.Select()
                    ComboBox4.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any change to the period or time pickers disables printing until the next complete load.
    ''' </summary>
    Private Sub DateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePickerC3.ValueChanged, DateTimePickerC4.ValueChanged, DateTimePickerC14.ValueChanged, DateTimePickerC15.ValueChanged
        PutF11Enabled(False)
    End Sub
    ''' <summary>
    ''' Handles all seven day boxes, CheckBoxC6 to CheckBoxC12.
    ''' </summary>
    Private Sub CheckBoxC12_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxC6.CheckedChanged, CheckBoxC7.CheckedChanged, CheckBoxC8.CheckedChanged, CheckBoxC9.CheckedChanged, CheckBoxC10.CheckedChanged, CheckBoxC11.CheckedChanged, CheckBoxC12.CheckedChanged
        PutF11Enabled(False)
    End Sub
    Private Sub TextBoxC2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxC2.TextChanged
        PutF11Enabled(False)
    End Sub

    Private Sub PrintCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintCancelButtonLabel.Click
        ' Cancels through PrinterSub using the configured slip printer.
        PrinterSub.PrnCanSub(Me, Config.GetOutSaleSlipPrinter)
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        PutF11Enabled(False)
    End Sub
    Private Sub PointCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PointCheckBox.CheckedChanged
        PutF11Enabled(False)
    End Sub

    ''' <summary>
    ''' Values captured on Enter, so that Leave disables printing only when the number actually
    ''' changed. Leaving 3 as 3 keeps F11 as it was.
    ''' </summary>
    Private preVal1 As Double = 0
    Private preVal2 As Double = 0
    Private Sub DigitTextBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DigitTextBox1.Enter
        Double.TryParse(DigitTextBox1.Value, preVal1)
    End Sub
    Private Sub DigitTextBox1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DigitTextBox1.Leave
        Dim val As Double = 0
        Double.TryParse(DigitTextBox1.Value, val)
        If preVal1 <> val Then
            PutF11Enabled(False)
        End If
    End Sub
    Private Sub DigitTextBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DigitTextBox2.Enter
        Double.TryParse(DigitTextBox2.Value, preVal2)
    End Sub
    Private Sub DigitTextBox2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DigitTextBox2.Leave
        Dim val As Double = 0
        Double.TryParse(DigitTextBox2.Value, val)
        If preVal2 <> val Then
            PutF11Enabled(False)
        End If
    End Sub
End Class
