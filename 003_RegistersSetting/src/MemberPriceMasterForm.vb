' Maintains one member-price record: a header (code, caption, valid period, optional weekday mask
' and daily time window) plus a list of goods, each with six price and point-flag pairs. ListBox1
' is the working store: each row is a fixed-width, pipe-separated string that loading, the Set*
' editors, ChangeAll, saving and printing all build or parse at the same offsets.
' DigitTextBoxC1_PressTab loads a record, PutMemberPriceList (F10) saves it, and the shared
' printLine array feeds F11, which edits disable. LoadInit takes an edit lock keyed by
' versionType, store and terminal, falling back to a read-only mode without F10, and Unload
' releases the lock.
Partial Public Class MemberPriceMasterForm
    Inherits BaseFButtonForm1
    ''' <summary>
    ''' Key passed to every version and edit-lock call in this form (GetVersion,
    ''' SetEditOn/SetEditOff, PutEditStoreCodeRegCode, PutVersion), so all of them address the same
    ''' version slot and the same lock.
    ''' </summary>
    Private Shared ReadOnly versionType As Integer = 8
    ''' <summary>
    ''' Passed to SetEditOnStoreCodeRegCode along with this terminal's store and terminal numbers,
    ''' and echoed in the red read-only status text. Being Shared, the value is common to every
    ''' instance of the form.
    ''' </summary>
    Private Shared editStoreCode As Integer = 0
    ''' <summary>
    ''' Companion of editStoreCode: it goes to the same SetEditOn call and appears after the dash in
    ''' the read-only status text, for example "読取モード - 1-2(0,5)".
    ''' </summary>
    Private Shared editRegCode As Integer = 0

    ''' <summary>
    ''' Lines handed to the printer: index 0 holds the code and caption, 1 the period, 2 a spacer, 3
    ''' the legend, 4 the column header, and 5 onward one line per goods row. It is rebuilt only by
    ''' a completed load or a successful save, and F11 refuses to print while it is Nothing or
    ''' empty.
    ''' </summary>
    Private Shared printLine As String() = Nothing
    ''' <summary>
    ''' Header row of the record, filled by DB.GetMemberPriceInfo; the load handler reads Caption,
    ''' StartPeriod, EndPeriod, DayOfWeek, StartTime and EndTime from it.
    ''' </summary>
    Private Shared memberPriceDR As DataRow = Nothing
    ''' <summary>
    ''' Item rows of the record, one per goods code, filled by the same DB.GetMemberPriceInfo call;
    ''' each supplies GoodsCode plus the six price columns and their point columns.
    ''' </summary>
    Private Shared memberPriceItemDR As DataRow() = Nothing

    ''' <summary>
    ''' Resets the header editors and the list before showing the form, so a reopened form does not
    ''' keep the previous record's goods or time window.
    ''' </summary>
    Public Sub ShowForm(ByVal mainForm As Form)
        Call PutCloseNotify(True)
        Call WriteStatusBar(" ", Color.Black, 1)
        Call WriteStatusBar(" ", Color.Black, 2)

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
        ' The minimum/maximum picker values stand for "no daily time window";
        ' CheckBoxC13_CheckedChanged and the load handler restore the same pair whenever the
        ' window is switched off.
        DateTimePickerC14.Value = DateTimePicker.MinimumDateTime
        DateTimePickerC14.Enabled = False
        DateTimePickerC15.Value = DateTimePicker.MaximumDateTime
        DateTimePickerC15.Enabled = False
        DigitTextBoxC1.Value = ""
        TextBox3.Text = ""
        DigitTextBox12.Value = ""
        MemberPriceBox.Value = ""
        MemberCasePriceBox.Value = ""
        ListBox1.Items.Clear()

        ' With the code box just emptied, the load handler parses 0 and only writes the "enter a
        ' code" status; it does not query the database here.
        Call DigitTextBoxC1_PressTab()

        ' Both Select and ActiveControl are set so the code box has the focus once Show makes the
        ' form visible.
        DigitTextBoxC1.Select()
        Me.ActiveControl = DigitTextBoxC1
        Me.Show()

    End Sub

    ''' <summary>
    ''' Sets up the function-key captions and then tries to take the edit lock. Any exception during
    ''' setup closes the form rather than leaving it half initialised.
    ''' </summary>
    Protected Overrides Sub LoadInit()
        Dim errorFlag As Integer = 0
        Dim dbReturn As Integer
        Dim sendReturn As Integer
        Try

            Call SetInitial(False)

            ' F2 opens the code list, F3 adds goods, F6 opens the bulk change, F10 saves, F11
            ' prints and F12 closes; F11 starts disabled because printLine does not yet match
            ' anything on screen.
            Call PutF2Text("リスト選択")
            Call PutF2Enabled(True)
            Call PutF3Text("商品追加")
            Call PutF3Enabled(True)
            ' F4 (force edit mode) is offered only when the configured connect address equals the
            ' wait address; on other terminals it keeps whatever state the base form gives it.
            If Config.GetConnectAddress() = Config.GetWaitAddress() Then
                Call PutF4Text("編集モード移行")
                Call PutF4Enabled(True)
            End If
            Call PutF6Text("全体変更...")
            Call PutF6Enabled(True)
            Call PutF10Text("登録")
            Call PutF10Enabled(True)
            Call PutF11Text("印刷")
            Call PutF11Enabled(False)
            Call PutF12Text("閉じる")

            Dim dbVersion As Double = 0
            ' -10 marks a step that never ran. Because the lock is only attempted after a
            ' successful version read, a status such as "(3,-10)" means GetVersion returned 3 and
            ' SetEditOn was never called, while "(0,5)" means the version was read but the lock
            ' call returned 5.
            dbReturn = -10
            dbReturn = DB.GetVersion(versionType, dbVersion)
            sendReturn = -10
            If dbReturn = 0 Then
                ' The version just read is passed along with this terminal's store and terminal
                ' numbers; a non-zero return means the lock was not granted.
                sendReturn = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, dbVersion, CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo), editStoreCode, editRegCode)
            End If
            ' Edit mode needs both calls to return 0; only then are the black status, normal title
            ' colour and the F10 save key kept.
            If dbReturn = 0 AndAlso sendReturn = 0 Then
                Call WriteStatusBar("編集モード", Color.Black, 2)
                Me.TitleColor = SystemColors.ControlText
                Call PutF10Enabled(True)
            Else
                ' Read-only mode: the status shows the editStoreCode-editRegCode pair and both
                ' return codes, the title turns red and F10 is disabled, so the record can be
                ' viewed and printed but not saved.
                Call WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & "(" & dbReturn & "," & sendReturn & ")", Color.Red, 2)
                Me.TitleColor = Color.Red
                Call PutF10Enabled(False)
                Call MsgBoxForm.ShowBox(Me, "読み取りモード", "参照などの読み取りはできますが" & vbCrLf & "登録などの更新作業はできません。" & vbCrLf & vbCrLf & "＊サーバにて「編集モード移行 F4」で解除できます。", "了解", 1, 0)
            End If

        Catch ex As Exception
            ' Any exception in the setup above only sets the flag; the form is then closed below
            ' after the Try block has finished.
            errorFlag = 1
        End Try

        If errorFlag <> 0 Then
            Call CloseForm()
        End If

    End Sub

    ''' <summary>
    ''' Releases the edit lock taken in LoadInit or F4 for this store and terminal. The return code
    ''' is read but both branches are empty, so a failed release is not reported.
    ''' </summary>
    Protected Overrides Sub Unload()
        Dim sendReturn As Integer
        sendReturn = SendComEditStoreCodeRegCode.SetEditOffStoreCodeRegCode(versionType, CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo))
        If sendReturn = 0 Then
        Else
        End If

    End Sub


    ''' <summary>
    ''' F1 has no action on this form.
    ''' </summary>
    Protected Overrides Sub F1Button_Click()


    End Sub


    ''' <summary>
    ''' F2: lets the user pick an existing member-price code from SelectMemberPriceCodeForm; a
    ''' return of 0 means a code was chosen and written into retCode.
    ''' </summary>
    Protected Overrides Sub F2Button_Click()
        Dim retCode As Double = 0
        If SelectMemberPriceCodeForm.ShowForm(Me, retCode) = 0 Then
            ' Writing the code and calling the load handler directly does the same as typing the
            ' code and pressing Tab, then the focus moves on to the caption box.
            DigitTextBoxC1.Value = retCode.ToString
            Call DigitTextBoxC1_PressTab()

            TextBoxC2.Focus()
            TextBoxC2.Select()

        End If
    End Sub

    ''' <summary>
    ''' F3 and ButtonLabel5 share AddGoods, so both insert goods after the current selection.
    ''' </summary>
    Protected Overrides Sub F3Button_Click()
        Call AddGoods()
    End Sub

    ''' <summary>
    ''' F4: forces this terminal into edit mode after confirmation. The key is disabled for the
    ''' whole operation so a second press cannot start the sequence again while the dialog is open.
    ''' </summary>
    Protected Overrides Sub F4Button_Click()
        Call PutF4Enabled(False)

        If MsgBoxForm.ShowBox(Me, "編集モード", "編集モードへ移行しますか？", "移行", "取消", 0, 0) = DialogResult.OK Then
            ' Resets the stored lock holder to 0,0 before repeating the same version-read and
            ' SetEditOn sequence as LoadInit below.
            Call DB.PutEditStoreCodeRegCode(versionType, 0, 0)

            Dim dbReturn As Integer
            Dim sendReturn As Integer

            Dim dbVersion As Double = 0
            dbReturn = -10
            dbReturn = DB.GetVersion(versionType, dbVersion)
            sendReturn = -10
            If dbReturn = 0 Then
                sendReturn = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, dbVersion, CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo), editStoreCode, editRegCode)
            End If
            ' Same edit/read-only decision as LoadInit, so F10 follows the outcome of this second
            ' attempt.
            If dbReturn = 0 AndAlso sendReturn = 0 Then
                Call WriteStatusBar("編集モード", Color.Black, 2)
                Me.TitleColor = SystemColors.ControlText
                Call PutF10Enabled(True)
            Else
                Call WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & "(" & dbReturn & "," & sendReturn & ")", Color.Red, 2)
                Me.TitleColor = Color.Red
                Call PutF10Enabled(False)
            End If
            ' The completion box is shown whichever mode results; the red or black status line
            ' tells which one it was.
            Call MsgBoxForm.ShowBox(Me, "編集モード", "完了しました", "了解", 0, 0)
        End If

        Call PutF4Enabled(True)

    End Sub

    ''' <summary>
    ''' F5 has no action on this form.
    ''' </summary>
    Protected Overrides Sub F5Button_Click()
    End Sub

    ''' <summary>
    ''' F6: collects an arithmetic change from SetOperationForm and applies it to every price in the
    ''' list. The initial values are the defaults the dialog starts from.
    ''' </summary>
    Protected Overrides Sub F6Button_Click()

        Dim Operator1 As Integer = JudgeFactorForm.FACTOR_ADD '演算子
        Dim Operand1 As Double = 0 '被演算子
        Dim Round1 As Integer = -1 '端数処理
        Dim Figures1 As Integer = 0 '桁数
        Dim TaxConfig1 As Integer = -2 '外税（内税）設定

        ' SetOperationForm returns 0 when confirmed, leaving the chosen operator, operand,
        ' rounding choice, digit count and tax setting in these variables for ChangeAll.
        If SetOperationForm.ShowForm(Me, Operator1, Operand1, Round1, Figures1, TaxConfig1) = 0 Then
            ChangeAll(Operator1, Operand1, Round1, Figures1, TaxConfig1)
        End If
    End Sub

    ''' <summary>
    ''' Applies one arithmetic step to all six price columns of every row while keeping code, name,
    ''' PLU and point flags. Example: a member price of 1,200 with add 100 and no rounding becomes
    ''' 1,300; blank prices stay blank because ChangeVal skips zero values.
    ''' </summary>
    Private Sub ChangeAll(ByVal operator1 As Integer, ByVal operand1 As Double, ByVal round1 As Integer, ByVal figures1 As Integer, ByVal taxConfig1 As Integer)

        If ListBox1.Items.Count > 0 Then
            Dim MemberPrice As Double = 0
            Dim MemberPointType As Integer = 0
            Dim CasePointType As Integer = 0
            Dim MemberCasePrice As Double = 0
            Dim MailMemberPrice As Double = 0
            Dim MailMemberPointType As Integer = 0
            Dim MailCasePointType As Integer = 0
            Dim MailMemberCasePrice As Double = 0
            Dim ProMemberPrice As Double = 0
            Dim ProMemberPointType As Integer = 0
            Dim ProCasePointType As Integer = 0
            Dim ProMemberCasePrice As Double = 0

            ' Maps the dialog's rounding choice 1, 2 or 3 to the mode numbers 0, 5 and 9 that
            ' MyRound.Round receives; any other choice leaves -1, which makes ChangeVal skip
            ' rounding entirely.
            Dim roundNo As Integer = -1
            If round1 = 1 Then
                roundNo = 0
            ElseIf round1 = 2 Then
                roundNo = 5
            ElseIf round1 = 3 Then
                roundNo = 9
            End If
            ' Works on the ListBox strings directly: each row is parsed, changed and written back
            ' in place at the same index.
            Dim a As Integer = 0
            While a <= ListBox1.Items.Count - 1
                ' Column starts as read by MyString.SubString: prices at 56, 70, 84, 98, 112 and
                ' 126 (11 wide), each followed by its one-character point flag at 68, 82, 96, 110,
                ' 124 and 138. Double.TryParse accepts the thousands commas produced by "#,0"; a
                ' blank field fails and sets the variable to 0, so no value carries over from the
                ' previous row.
                Double.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 56, 11).Replace("\", ""), MemberPrice)
                Integer.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 68, 1), MemberPointType)
                Double.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 70, 11).Replace("\", ""), MemberCasePrice)
                Integer.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 82, 1), CasePointType)
                Double.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 84, 11).Replace("\", ""), MailMemberPrice)
                Integer.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 96, 1), MailMemberPointType)
                Double.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 98, 11).Replace("\", ""), MailMemberCasePrice)
                Integer.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 110, 1), MailCasePointType)
                Double.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 112, 11).Replace("\", ""), ProMemberPrice)
                Integer.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 124, 1), ProMemberPointType)
                Double.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 126, 11).Replace("\", ""), ProMemberCasePrice)
                Integer.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 138, 1), ProCasePointType)


                ' Each price is changed independently with the same operator, operand and
                ' rounding; point flags are not touched.
                Call ChangeVal(MemberPrice, operator1, operand1, roundNo, figures1)
                Call ChangeVal(MemberCasePrice, operator1, operand1, roundNo, figures1)
                Call ChangeVal(MailMemberPrice, operator1, operand1, roundNo, figures1)
                Call ChangeVal(MailMemberCasePrice, operator1, operand1, roundNo, figures1)
                Call ChangeVal(ProMemberPrice, operator1, operand1, roundNo, figures1)
                Call ChangeVal(ProMemberCasePrice, operator1, operand1, roundNo, figures1)

                ' Keeps the first 56 characters (code, name, PLU) and rewrites the six pairs. A
                ' zero price becomes 11 spaces plus "| ", keeping the width so later offsets still
                ' line up; otherwise the price is formatted "#,0" and right-aligned, e.g. 1300
                ' becomes six spaces plus "1,300", then "|" and the point flag. A price that
                ' reaches exactly 0 is therefore shown blank.
                ListBox1.Items(a) = MyString.SubString(ListBox1.Items(a).ToString, 0, 56) & IIf(MemberPrice = 0, " ".PadLeft(11) & "| ", MemberPrice.ToString("#,0").PadLeft(11) & "|" & MemberPointType) & "|" & IIf(MemberCasePrice = 0, " ".PadLeft(11) & "| ", MemberCasePrice.ToString("#,0").PadLeft(11) & "|" & CasePointType) & "|" & IIf(MailMemberPrice = 0, " ".PadLeft(11) & "| ", MailMemberPrice.ToString("#,0").PadLeft(11) & "|" & MailMemberPointType) & "|" & IIf(MailMemberCasePrice = 0, " ".PadLeft(11) & "| ", MailMemberCasePrice.ToString("#,0").PadLeft(11) & "|" & MailCasePointType) & "|" & IIf(ProMemberPrice = 0, " ".PadLeft(11) & "| ", ProMemberPrice.ToString("#,0").PadLeft(11) & "|" & ProMemberPointType) & "|" & IIf(ProMemberCasePrice = 0, " ".PadLeft(11) & "| ", ProMemberCasePrice.ToString("#,0").PadLeft(11) & "|" & ProCasePointType) & "|"

                a += 1
            End While
            ' The rows no longer match printLine, so printing stays off until the next save or
            ' load rebuilds it.
            Call PutF11Enabled(False)
            Call MsgBoxForm.ShowBox(Me, "全体変更", "変更しました", "了解", 0, 0)
        Else
            ' With an empty list nothing is parsed and F11 keeps its current state.
            Call MsgBoxForm.ShowBox(Me, "全体変更", "変更する商品がありません", "了解", 0, 0)
        End If


    End Sub

    ''' <summary>
    ''' Changes value in place by the chosen operator. Nothing happens when the operand or the value
    ''' is 0, which also rules out division by zero and keeps blank prices blank. Example: value
    ''' 980, subtract 30, round2 -1 gives 950; with round2 0, 5 or 9 the result goes through
    ''' MyRound.Round with figures1. An operator outside the four cases leaves value unchanged.
    ''' </summary>
    Private Sub ChangeVal(ByRef value As Double, ByVal operator1 As Integer, ByVal operand1 As Double, ByVal round2 As Integer, ByVal figures1 As Integer)
        If operand1 <> 0 AndAlso value <> 0 Then
            Select Case operator1
                Case JudgeFactorForm.FACTOR_ADD '加算
                    If round2 = -1 Then
                        value += operand1
                    Else
                        value = MyRound.Round((value + operand1), round2, figures1)
                    End If
                Case JudgeFactorForm.FACTOR_SUBTRACT '減算
                    If round2 = -1 Then
                        value -= operand1
                    Else
                        value = MyRound.Round((value - operand1), round2, figures1)
                    End If
                Case JudgeFactorForm.FACTOR_MULTIPLICATION '乗算
                    If round2 = -1 Then
                        value *= operand1
                    Else
                        value = MyRound.Round((value * operand1), round2, figures1)
                    End If
                Case JudgeFactorForm.FACTOR_DIVIDE '除算
                    If round2 = -1 Then
                        value /= operand1
                    Else
                        value = MyRound.Round((value / operand1), round2, figures1)
                    End If
            End Select
        End If


    End Sub

    ''' <summary>
    ''' F7 has no action on this form.
    ''' </summary>
    Protected Overrides Sub F7Button_Click()

    End Sub

    ''' <summary>
    ''' F8 has no action on this form.
    ''' </summary>
    Protected Overrides Sub F8Button_Click()
    End Sub

    ''' <summary>
    ''' F9 has no action on this form.
    ''' </summary>
    Protected Overrides Sub F9Button_Click()
    End Sub

    ''' <summary>
    ''' F10: printing is switched off first; PutMemberPriceList turns it back on only after a
    ''' successful save, when printLine matches what was written.
    ''' </summary>
    Protected Overrides Sub F10Button_Click()
        Call PutF11Enabled(False)
        Call PutMemberPriceList()
    End Sub

    ''' <summary>
    ''' F11: prints printLine, which is only non-empty after a full load or a successful save.
    ''' </summary>
    Protected Overrides Sub F11Button_Click()

        If Not printLine Is Nothing AndAlso printLine.Length > 0 Then
            Dim ret As Integer
            ' Three-button box; only an OK or a Cancel result goes on to print, any other result
            ' does nothing.
            ret = MsgBoxForm.ShowBox(Me, "印刷確認", "印刷しますか", "印刷", "プレビュー", "取消", 0, 0)
            If ret = DialogResult.OK OrElse ret = DialogResult.Cancel Then
                ' An OK result passes 1 and a Cancel result passes 0 as the third argument of
                ' Start6.
                Dim openDrawer As Integer = IIf(ret = DialogResult.OK, 1, 0)
                ' The configured slip printer type "VP880" or "1" selects the VP880 class; every
                ' other value uses Printer2. Both receive the same lines and arguments.
                If Config.GetOutSaleSlipPrinterType = "VP880" OrElse Config.GetOutSaleSlipPrinterType = "1" Then
                    Dim print As New VP880
                    print.Start6(printLine, Me, openDrawer)
                Else
                    Dim print As New Printer2
                    print.Start6(printLine, Me, openDrawer)
                End If
            End If


        Else
            Call MsgBoxForm.ShowBox(Me, "印刷", "印字するものがありません", "了解", 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' F12: asks before closing; answering no keeps the form and its unsaved list open.
    ''' </summary>
    Protected Overrides Sub F12Button_Click()
        If MsgBoxForm.ShowBox(Me, "登録", "閉じますか？", "はい", "いいえ", 0, 0) = DialogResult.OK Then
            CloseForm()
        End If
    End Sub

    ''' <summary>
    ''' Loads the record whose code is in DigitTextBoxC1, bound to both the Tab and the period key
    ''' of that box. Goods rows are rebuilt from the item rows, the header editors from the header
    ''' row, and printLine from both, with a cancellable progress form throughout.
    ''' </summary>
    Private Sub DigitTextBoxC1_PressTab() Handles DigitTextBoxC1.PressPeriod, DigitTextBoxC1.PressTab
        Call WriteStatusBar("コード検索中", Color.Black, 1)

        Dim retCode As Double
        retCode = 0
        ' Empty or non-numeric input leaves retCode at 0, which falls to the "enter a code" branch
        ' without touching the list.
        Double.TryParse(DigitTextBoxC1.Value, retCode)


        If retCode > 0 Then
            Dim cancelFlag As Boolean = False
            ' The progress form stays up for the whole load; DoEvents lets it paint and lets its
            ' cancel flag be set between steps.
            Call CalcForm.ShowForm(Me, "処理中", True)
            Application.DoEvents()
            ' A non-zero return leaves the list and header editors exactly as they were and only
            ' reports the failure in the status bar.
            If DB.GetMemberPriceInfo(retCode, memberPriceDR, memberPriceItemDR) = 0 Then
                Application.DoEvents()
                ' A cancel before any row is built leaves the existing list untouched.
                If CalcForm.GetCancelFlag() = False Then

                    ' The list is hidden while rows are added so it is not redrawn after every
                    ' Add; it is shown again below on every path through this block.
                    ListBox1.Visible = False

                    ListBox1.Items.Clear()
                    ' printLine stays Nothing when the record has no items, so F11 then reports
                    ' that there is nothing to print.
                    printLine = Nothing

                    If memberPriceItemDR IsNot Nothing AndAlso memberPriceItemDR.Length > 0 Then
                        ' Upper bound Length + 4 gives Length + 5 slots: five heading lines plus
                        ' one per item. With 3 items the indices run 0 to 7.
                        ReDim printLine(memberPriceItemDR.Length + 4)
                        ' Legend line printed above the column header; its wording does not change
                        ' how the point flags are stored.
                        printLine(3) = "                                                                                                                                1:ﾎﾟｲﾝﾄ除外"
                        printLine(4) = "商品コード|   商  品  名                 |ＰＬＵコード |   価  格    | ケース価格  | ﾒｰﾙ会員価格 |ﾒｰﾙ会員CS価格|業務会員価格 |業務会員CS価格"

                        Dim goodsDR As DataRow = Nothing

                        Dim a As Integer = 0
                        While a <= memberPriceItemDR.Length - 1
                            ' An item whose goods lookup fails is left out of the list and its
                            ' printLine slot stays Nothing.
                            If DB.GetGoodsInfo(memberPriceItemDR(a)("GoodsCode").ToString, True, goodsDR) = 0 Then
                                Dim plu As Double = 0
                                Dim goodsName As String = ""
                                If Not goodsDR Is Nothing Then
                                    ' JanCode1 is preferred and JanCode2 used only when JanCode1
                                    ' is null; a missing or non-numeric code leaves plu at 0,
                                    ' which prints as a blank PLU column.
                                    If goodsDR("JanCode1") IsNot DBNull.Value Then
                                        Double.TryParse(goodsDR("JanCode1").ToString, plu)
                                    ElseIf goodsDR("JanCode2") IsNot DBNull.Value Then
                                        Double.TryParse(goodsDR("JanCode2").ToString, plu)
                                    End If
                                    If goodsDR("GoodsName") IsNot DBNull.Value Then
                                        goodsName = goodsDR("GoodsName").ToString
                                    End If
                                End If
                                ' A null or zero price keeps 11 spaces and a blank flag, the same
                                ' blank form the other builders write; a non-zero price with a
                                ' null point column gets flag "0".
                                Dim memberPrice As String = " ".PadLeft(11)
                                Dim memberPointType As String = " "
                                If Not memberPriceItemDR(a)("Price") Is DBNull.Value AndAlso CDbl(memberPriceItemDR(a)("Price")) <> 0 Then
                                    Dim dblWork As Double = CDbl(memberPriceItemDR(a)("Price"))
                                    memberPrice = dblWork.ToString("#,0").PadLeft(11)
                                    If memberPriceItemDR(a)("Point") Is DBNull.Value Then
                                        memberPointType = "0"
                                    Else
                                        memberPointType = memberPriceItemDR(a)("Point").ToString
                                    End If
                                End If
                                ' Case price and its point column follow the same null/zero rule
                                ' as the member price above.
                                Dim MemberCasePrice As String = " ".PadLeft(11)
                                Dim casePointType As String = " "
                                If Not memberPriceItemDR(a)("CasePrice") Is DBNull.Value AndAlso CDbl(memberPriceItemDR(a)("CasePrice")) <> 0 Then
                                    Dim dblWork As Double = CDbl(memberPriceItemDR(a)("CasePrice"))
                                    MemberCasePrice = dblWork.ToString("#,0").PadLeft(11)
                                    If memberPriceItemDR(a)("CasePoint") Is DBNull.Value Then
                                        casePointType = "0"
                                    Else
                                        casePointType = memberPriceItemDR(a)("CasePoint").ToString
                                    End If
                                End If
                                ' Mail-member price and its point column follow the same null/zero
                                ' rule.
                                Dim mailMemberPrice As String = " ".PadLeft(11)
                                Dim mailMemberPointType As String = " "
                                If Not memberPriceItemDR(a)("MailPrice") Is DBNull.Value AndAlso CDbl(memberPriceItemDR(a)("MailPrice")) <> 0 Then
                                    Dim dblWork As Double = CDbl(memberPriceItemDR(a)("MailPrice"))
                                    mailMemberPrice = dblWork.ToString("#,0").PadLeft(11)
                                    If memberPriceItemDR(a)("MailPoint") Is DBNull.Value Then
                                        mailMemberPointType = "0"
                                    Else
                                        mailMemberPointType = memberPriceItemDR(a)("MailPoint").ToString
                                    End If
                                End If
                                ' Mail-member case price and its point column follow the same
                                ' null/zero rule.
                                Dim mailMemberCasePrice As String = " ".PadLeft(11)
                                Dim mailCasePointType As String = " "
                                If Not memberPriceItemDR(a)("MailCasePrice") Is DBNull.Value AndAlso CDbl(memberPriceItemDR(a)("MailCasePrice")) <> 0 Then
                                    Dim dblWork As Double = CDbl(memberPriceItemDR(a)("MailCasePrice"))
                                    mailMemberCasePrice = dblWork.ToString("#,0").PadLeft(11)
                                    If memberPriceItemDR(a)("MailCasePoint") Is DBNull.Value Then
                                        mailCasePointType = "0"
                                    Else
                                        mailCasePointType = memberPriceItemDR(a)("MailCasePoint").ToString
                                    End If
                                End If
                                ' Pro-member price and its point column follow the same null/zero
                                ' rule.
                                Dim ProMemberPrice As String = " ".PadLeft(11)
                                Dim ProPointType As String = " "
                                If Not memberPriceItemDR(a)("ProPrice") Is DBNull.Value AndAlso CDbl(memberPriceItemDR(a)("ProPrice")) <> 0 Then
                                    Dim dblWork As Double = CDbl(memberPriceItemDR(a)("ProPrice"))
                                    ProMemberPrice = dblWork.ToString("#,0").PadLeft(11)
                                    If memberPriceItemDR(a)("ProPoint") Is DBNull.Value Then
                                        ProPointType = "0"
                                    Else
                                        ProPointType = memberPriceItemDR(a)("ProPoint").ToString
                                    End If
                                End If
                                ' Pro-member case price and its point column follow the same
                                ' null/zero rule.
                                Dim ProMemberCasePrice As String = " ".PadLeft(11)
                                Dim ProCasePointType As String = " "
                                If Not memberPriceItemDR(a)("ProCasePrice") Is DBNull.Value AndAlso CDbl(memberPriceItemDR(a)("ProCasePrice")) <> 0 Then
                                    Dim dblWork As Double = CDbl(memberPriceItemDR(a)("ProCasePrice"))
                                    ProMemberCasePrice = dblWork.ToString("#,0").PadLeft(11)
                                    If memberPriceItemDR(a)("ProCasePoint") Is DBNull.Value Then
                                        ProCasePointType = "0"
                                    Else
                                        ProCasePointType = memberPriceItemDR(a)("ProCasePoint").ToString
                                    End If
                                End If

                                ' Row layout shared by the whole form: code right-aligned in 10,
                                ' name padded to 30 by MyString.PadRight, PLU right-aligned in 13,
                                ' then six price(11)|flag(1) pairs, each field closed by "|".
                                ' Every SubString offset used elsewhere depends on these widths.
                                ListBox1.Items.Add(memberPriceItemDR(a)("GoodsCode").ToString.PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & CStr(IIf(plu > 0, plu.ToString(), "")).PadLeft(13) & "|" & memberPrice & "|" & memberPointType & "|" & MemberCasePrice & "|" & casePointType & "|" & mailMemberPrice & "|" & mailMemberPointType & "|" & mailMemberCasePrice & "|" & mailCasePointType & "|" & ProMemberPrice & "|" & ProPointType & "|" & ProMemberCasePrice & "|" & ProCasePointType & "|")

                                ' The print line copies the row just added; because rows for
                                ' failed lookups are skipped, ListBox1's last item is used rather
                                ' than index a.
                                printLine(a + 5) = ListBox1.Items(ListBox1.Items.Count - 1).ToString
                            End If
                            ' Progress text such as "4/25", refreshed once per item whether or not
                            ' the goods lookup succeeded.
                            Call CalcForm.SetText(CStr(a + 1) & "/" & CStr(memberPriceItemDR.Length))
                            Application.DoEvents()
                            ' Cancelling mid-load stops the loop; the partly built list is then
                            ' cleared below and the header editors are not refreshed.
                            If CalcForm.GetCancelFlag() = True Then
                                cancelFlag = True
                                Exit While
                            End If
                            a += 1
                        End While
                        ' Header editors and print headings are filled only after every item has
                        ' been processed.
                        If cancelFlag = False Then
                            Dim flag As Boolean = False
                            If memberPriceDR("Disenabled") IsNot DBNull.Value Then
                                flag = CBool(memberPriceDR("Disenabled"))
                            End If
                            TextBoxC2.Text = memberPriceDR("Caption").ToString
                            If TextBoxC2.Text.TrimEnd = "" Then
                                ' Print heading is the code in brackets, with ":" and the trimmed
                                ' caption when one exists; code 12 with caption "A" prints
                                ' "[12:A]".
                                printLine(0) = "[" & retCode & "]"
                            Else
                                printLine(0) = "[" & retCode & ":" & TextBoxC2.Text.TrimEnd & "]"
                            End If

                            ' A null start shows as the picker minimum and prints as blanks before
                            ' "～"; a null end below shows as the picker maximum and prints blanks
                            ' before "]".
                            If memberPriceDR("StartPeriod") Is DBNull.Value Then
                                DateTimePickerC3.Value = DateTimePicker.MinimumDateTime
                                printLine(1) = "[                ～"
                            Else
                                DateTimePickerC3.Value = CDate(memberPriceDR("StartPeriod"))
                                ' Dates print as "yyyy/MM/dd HH:mm", so seconds never appear on
                                ' the printout.
                                printLine(1) = "[" & CDate(memberPriceDR("StartPeriod")).ToString("yyyy/MM/dd HH:mm") & "～"
                            End If
                            If memberPriceDR("EndPeriod") Is DBNull.Value Then
                                DateTimePickerC4.Value = DateTimePicker.MaximumDateTime
                                printLine(1) &= "                ]"
                            Else
                                DateTimePickerC4.Value = CDate(memberPriceDR("EndPeriod"))
                                printLine(1) &= CDate(memberPriceDR("EndPeriod")).ToString("yyyy/MM/dd HH:mm") & "]"
                            End If

                            ' DayOfWeek is a bit mask in which a cleared bit marks a selected day;
                            ' a null column becomes -1, which has every bit set and so means no
                            ' weekday restriction.
                            Dim dayOfWeek As Integer = IIf(memberPriceDR("DayOfWeek") Is DBNull.Value, -1, memberPriceDR("DayOfWeek"))
                            ' The weekday restriction counts as on when at least one of the seven
                            ' day bits is clear.
                            If (dayOfWeek And CircleCalendar.WeekOfDay.Sun) = 0 OrElse _
                                (dayOfWeek And CircleCalendar.WeekOfDay.Mon) = 0 OrElse _
                                (dayOfWeek And CircleCalendar.WeekOfDay.Tue) = 0 OrElse _
                                (dayOfWeek And CircleCalendar.WeekOfDay.Wed) = 0 OrElse _
                                (dayOfWeek And CircleCalendar.WeekOfDay.Thi) = 0 OrElse _
                                (dayOfWeek And CircleCalendar.WeekOfDay.Fri) = 0 OrElse _
                                (dayOfWeek And CircleCalendar.WeekOfDay.Sat) = 0 Then
                                CheckBoxC5.Checked = True
                                CheckBoxC6.Enabled = True
                                CheckBoxC7.Enabled = True
                                CheckBoxC8.Enabled = True
                                CheckBoxC9.Enabled = True
                                CheckBoxC10.Enabled = True
                                CheckBoxC11.Enabled = True
                                CheckBoxC12.Enabled = True

                                ' Each day box is checked when its bit is clear, the inverse of
                                ' the XOR build in PutMemberPriceList, so a save followed by a
                                ' load shows the same boxes.
                                If (dayOfWeek And CircleCalendar.WeekOfDay.Sun) = 0 Then
                                    CheckBoxC6.Checked = True
                                Else
                                    CheckBoxC6.Checked = False
                                End If
                                If (dayOfWeek And CircleCalendar.WeekOfDay.Mon) = 0 Then
                                    CheckBoxC7.Checked = True
                                Else
                                    CheckBoxC7.Checked = False
                                End If
                                If (dayOfWeek And CircleCalendar.WeekOfDay.Tue) = 0 Then
                                    CheckBoxC8.Checked = True
                                Else
                                    CheckBoxC8.Checked = False
                                End If
                                If (dayOfWeek And CircleCalendar.WeekOfDay.Wed) = 0 Then
                                    CheckBoxC9.Checked = True
                                Else
                                    CheckBoxC9.Checked = False
                                End If
                                If (dayOfWeek And CircleCalendar.WeekOfDay.Thi) = 0 Then
                                    CheckBoxC10.Checked = True
                                Else
                                    CheckBoxC10.Checked = False
                                End If
                                If (dayOfWeek And CircleCalendar.WeekOfDay.Fri) = 0 Then
                                    CheckBoxC11.Checked = True
                                Else
                                    CheckBoxC11.Checked = False
                                End If
                                If (dayOfWeek And CircleCalendar.WeekOfDay.Sat) = 0 Then
                                    CheckBoxC12.Checked = True
                                Else
                                    CheckBoxC12.Checked = False
                                End If
                            Else
                                ' No day bit is clear, so the restriction is shown as off with all
                                ' day boxes cleared and disabled.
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
                            ' The daily time window is shown only when both StartTime and EndTime
                            ' are set; one null column alone turns it off.
                            If memberPriceDR("StartTime") IsNot DBNull.Value AndAlso memberPriceDR("EndTime") IsNot DBNull.Value Then
                                CheckBoxC13.Checked = True
                                DateTimePickerC14.Enabled = True
                                DateTimePickerC15.Enabled = True
                                DateTimePickerC14.Value = CDate(memberPriceDR("StartTime"))
                                DateTimePickerC15.Value = CDate(memberPriceDR("EndTime"))
                            Else
                                CheckBoxC13.Checked = False
                                DateTimePickerC14.Value = DateTimePicker.MinimumDateTime
                                DateTimePickerC14.Enabled = False
                                DateTimePickerC15.Value = DateTimePicker.MaximumDateTime
                                DateTimePickerC15.Enabled = False
                            End If

                            ' Selecting the first row makes SelectedIndexChanged fill the price
                            ' editors from it.
                            If ListBox1.Items.Count > 0 Then
                                ListBox1.SelectedIndex = 0
                            End If
                            ' printLine now matches the loaded record, so printing is allowed.
                            Call PutF11Enabled(True)
                        Else
                            ' On cancel the partial list is discarded rather than shown.
                            ListBox1.Items.Clear()
                        End If
                    End If
                    ' The list is made visible again after a successful load, an empty record and
                    ' a cancel alike.
                    ListBox1.Visible = True

                    Call WriteStatusBar("コード検索完了", Color.Black, 1)
                End If
            Else
                Call WriteStatusBar("コード検索失敗", Color.Black, 1)

            End If
            ' The progress form is closed on every path on which it was opened.
            CalcForm.CloseForm()
        Else
            Call WriteStatusBar("コードを入力してください", Color.Black, 1)
        End If
        ' The focus returns to the code box after every attempt, so the next code can be typed
        ' straight away.
        DigitTextBoxC1.Select()
        DigitTextBoxC1.Focus()

    End Sub
    ''' <summary>
    ''' Saves the header editors and every list row as the record for DigitTextBoxC1's code, asking
    ''' before overwriting an existing record. On success it rebuilds printLine from the rows,
    ''' compacts and copies the database, stamps a new version and enables printing.
    ''' </summary>
    Private Sub PutMemberPriceList()

        ' Seconds are dropped from both period ends; a picker value of 10:15:42 is stored as
        ' 10:15:00.
        Dim startTime As DateTime = New DateTime(DateTimePickerC3.Value.Year, DateTimePickerC3.Value.Month, DateTimePickerC3.Value.Day, DateTimePickerC3.Value.Hour, DateTimePickerC3.Value.Minute, 0)
        Dim endTime As DateTime = New DateTime(DateTimePickerC4.Value.Year, DateTimePickerC4.Value.Month, DateTimePickerC4.Value.Day, DateTimePickerC4.Value.Hour, DateTimePickerC4.Value.Minute, 0)
        ' -1 (all bits set) is stored when the weekday restriction is off, the value the load
        ' handler reads as "no restriction".
        Dim dayOfWeek As Integer = -1
        Dim startTime2 As DateTime = Nothing
        Dim endTime2 As DateTime = Nothing

        If CheckBoxC5.Checked = True Then
            ' Starts from WeekOfDay.All and XORs out each checked day, so checked days become
            ' cleared bits. With Sunday and Saturday checked the stored mask is All without those
            ' two bits, and reloading checks exactly CheckBoxC6 and CheckBoxC12.
            dayOfWeek = CircleCalendar.WeekOfDay.All
            If CheckBoxC6.Checked = True Then
                dayOfWeek = dayOfWeek Xor CircleCalendar.WeekOfDay.Sun
            End If
            If CheckBoxC7.Checked = True Then
                dayOfWeek = dayOfWeek Xor CircleCalendar.WeekOfDay.Mon
            End If
            If CheckBoxC8.Checked = True Then
                dayOfWeek = dayOfWeek Xor CircleCalendar.WeekOfDay.Tue
            End If
            If CheckBoxC9.Checked = True Then
                dayOfWeek = dayOfWeek Xor CircleCalendar.WeekOfDay.Wed
            End If
            If CheckBoxC10.Checked = True Then
                dayOfWeek = dayOfWeek Xor CircleCalendar.WeekOfDay.Thi
            End If
            If CheckBoxC11.Checked = True Then
                dayOfWeek = dayOfWeek Xor CircleCalendar.WeekOfDay.Fri
            End If
            If CheckBoxC12.Checked = True Then
                dayOfWeek = dayOfWeek Xor CircleCalendar.WeekOfDay.Sat
            End If

        End If
        ' With the time window off, startTime2 and endTime2 stay Nothing, which for DateTime is
        ' its default value.
        If CheckBoxC13.Checked = True Then
            startTime2 = DateTimePickerC14.Value
            endTime2 = DateTimePickerC15.Value
        End If
        Dim text As String = TextBoxC2.Text.TrimEnd
        Dim GoodsCode() As Double = Nothing
        Dim MemberPrice() As Double = Nothing
        Dim MemberCasePrice() As Double = Nothing
        Dim MailMemberPrice() As Double = Nothing
        Dim ProMemberPrice() As Double = Nothing
        Dim MailMemberCasePrice() As Double = Nothing
        Dim ProMemberCasePrice() As Double = Nothing
        Dim MemberPoint() As Integer = Nothing
        Dim MemberCasePoint() As Integer = Nothing
        Dim MailMemberPoint() As Integer = Nothing
        Dim MailMemberCasePoint() As Integer = Nothing
        Dim ProMemberPoint() As Integer = Nothing
        Dim ProMemberCasePoint() As Integer = Nothing
        Dim captionNo As Double = 0
        ' The record code must parse as a number; otherwise the save stops with a message and
        ' nothing is written.
        If Double.TryParse(DigitTextBoxC1.Value, captionNo) Then
            ' OrElse short-circuits, so a code that does not exist yet is saved without the
            ' overwrite question; for an existing code only a "yes" continues.
            If DB.ExistsMemberPriceInfo(captionNo) = False OrElse MsgBoxForm.ShowBox(Me, "登録", "上書きしますか？", "はい", "いいえ", 0, 0) = DialogResult.OK Then

                ' With an empty list the arrays stay Nothing and printLine keeps its previous
                ' content, but AddMemberPriceInfo below is still called.
                If ListBox1.Items.Count > 0 Then
                    ' printLine is rebuilt from the rows being saved, so after a successful save
                    ' F11 prints exactly what was written.
                    ReDim printLine(ListBox1.Items.Count + 4)
                    printLine(2) = "                                                                                                                                            "

                    printLine(3) = "                                                                                                                                 1:ﾎﾟｲﾝﾄ除外"
                    printLine(4) = "商品コード|   商  品  名                 |ＰＬＵコード |   価  格    | ケース価格  | ﾒｰﾙ会員価格 |ﾒｰﾙ会員CS価格|業務会員価格 |業務会員CS価格"
                    If text = "" Then
                        printLine(0) = "[" & captionNo & "]"
                    Else
                        printLine(0) = "[" & captionNo & ":" & text & "]"
                    End If
                    ' Unlike the load path, the period is always printed as two dates, including
                    ' the picker minimum and maximum.
                    printLine(1) = "[" & startTime.ToString("yyyy/MM/dd HH:mm") & "～" & endTime.ToString("yyyy/MM/dd HH:mm") & "]"
                    ReDim GoodsCode(ListBox1.Items.Count - 1)
                    ReDim MemberPrice(ListBox1.Items.Count - 1)
                    ReDim MemberCasePrice(ListBox1.Items.Count - 1)
                    ReDim MemberPoint(ListBox1.Items.Count - 1)
                    ReDim MemberCasePoint(ListBox1.Items.Count - 1)
                    ReDim MailMemberPrice(ListBox1.Items.Count - 1)
                    ReDim MailMemberCasePrice(ListBox1.Items.Count - 1)
                    ReDim MailMemberPoint(ListBox1.Items.Count - 1)
                    ReDim MailMemberCasePoint(ListBox1.Items.Count - 1)
                    ReDim ProMemberPrice(ListBox1.Items.Count - 1)
                    ReDim ProMemberCasePrice(ListBox1.Items.Count - 1)
                    ReDim ProMemberPoint(ListBox1.Items.Count - 1)
                    ReDim ProMemberCasePoint(ListBox1.Items.Count - 1)
                    Dim a As Integer = 0
                    While a <= ListBox1.Items.Count - 1
                        ' The goods code is read from the first 10 characters with
                        ' String.Substring; a non-numeric code stores 0.
                        Double.TryParse(ListBox1.Items(a).ToString.Substring(0, 10), GoodsCode(a))
                        ' Same offsets as ChangeAll; a blank price or flag stores 0, so empty
                        ' columns are written as zero.
                        Double.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 56, 11).Replace("\", ""), MemberPrice(a))
                        Integer.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 68, 1), MemberPoint(a))
                        Double.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 70, 11).Replace("\", ""), MemberCasePrice(a))
                        Integer.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 82, 1), MemberCasePoint(a))
                        Double.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 84, 11).Replace("\", ""), MailMemberPrice(a))
                        Integer.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 96, 1), MailMemberPoint(a))
                        Double.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 98, 11).Replace("\", ""), MailMemberCasePrice(a))
                        Integer.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 110, 1), MailMemberCasePoint(a))
                        Double.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 112, 11).Replace("\", ""), ProMemberPrice(a))
                        Integer.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 124, 1), ProMemberPoint(a))
                        Double.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 126, 11).Replace("\", ""), ProMemberCasePrice(a))
                        Integer.TryParse(MyString.SubString(ListBox1.Items(a).ToString, 138, 1), ProMemberCasePoint(a))

                        ' Each row is printed exactly as it appears in the list.
                        printLine(a + 5) = ListBox1.Items(a).ToString

                        a += 1
                    End While
                End If
                ' Arrays are index-aligned: element a of every array belongs to list row a, in the
                ' current list order.
                If DB.AddMemberPriceInfo(captionNo, 0, startTime, endTime, dayOfWeek, startTime2, endTime2, text, GoodsCode, MemberPrice, MemberCasePrice, MailMemberPrice, MailMemberCasePrice, ProMemberPrice, ProMemberCasePrice, MemberPoint, MemberCasePoint, MailMemberPoint, MailMemberCasePoint, ProMemberPoint, ProMemberCasePoint) = 0 Then
                    ' Only after a successful write are the database compacted and copied and the
                    ' version stamped; on failure none of these run and F11 stays disabled.
                    Call DB.CompactMdb(DB.memberPath(4))
                    Call DB.copy(DB.memberPath(4))
                    ' The version is the current time as a 14-digit yyyyMMddHHmmss number held in
                    ' a Double, so each save produces a larger value than the one before.
                    Call DB.PutVersion(versionType, CDbl(Now.ToString("yyyyMMddHHmmss")))
                    Call WriteStatusBar("登録完了", Color.Black, 1)
                    Call MsgBoxForm.ShowBox(Me, "登録", "登録完了", "了解", 0, 0)
                    Call PutF11Enabled(True)
                Else
                    Call WriteStatusBar("登録失敗", Color.Black, 1)
                    Call MsgBoxForm.ShowBox(Me, "登録", "登録失敗", "了解", 0, 0)
                End If
            End If
        Else
            Call WriteStatusBar("コードを入力してください", Color.Black, 1)
            Call MsgBoxForm.ShowBox(Me, "登録", "コードを入力してください", "了解", 0, 0)


        End If
    End Sub


    ''' <summary>
    ''' Copies the selected row into the editor boxes so a single price can be changed; when nothing
    ''' is selected (-1) every editor is cleared.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex >= 0 Then
            Dim sel As Integer = ListBox1.SelectedIndex
            Dim goodsCode As Double = 0
            ' The goods code comes from the first 10 characters; if it does not parse, the editors
            ' keep their previous values.
            If Double.TryParse(ListBox1.SelectedItem.ToString.Substring(0, 10), goodsCode) Then
                DigitTextBox11.Value = goodsCode.ToString
                ' The name is trimmed of padding, while the PLU is copied as its raw 13-character
                ' padded field.
                TextBox3.Text = MyString.SubString(ListBox1.SelectedItem.ToString, 11, 30).Trim(" "c)
                DigitTextBox12.Value = MyString.SubString(ListBox1.SelectedItem.ToString, 42, 13)

                Dim memberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 56, 11).Replace("\", ""), memberPrice)
                ' A blank price field parses to 0, so an empty column shows as "0" in its box.
                MemberPriceBox.Value = memberPrice.ToString

                Dim memberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 70, 11).Replace("\", ""), memberCasePrice)
                MemberCasePriceBox.Value = memberCasePrice.ToString

                Dim memberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 68, 1), memberPointType)
                ' Only flag 2 ticks the box; any other digit, including 1 or a blank, leaves it
                ' clear. A later Set* call that changes this price writes the flag as 0 when the
                ' box is still clear.
                If memberPointType = 2 Then
                    PointCheckBox.Checked = True
                Else
                    PointCheckBox.Checked = False
                End If

                Dim casePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 82, 1), casePointType)
                If casePointType = 2 Then
                    CasePointCheckBox.Checked = True
                Else
                    CasePointCheckBox.Checked = False
                End If

                Dim mailMemberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 84, 11).Replace("\", ""), mailMemberPrice)
                MailMemberPriceBox.Value = mailMemberPrice.ToString

                Dim mailMemberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 98, 11).Replace("\", ""), mailMemberCasePrice)
                MailMemberCasePriceBox.Value = mailMemberCasePrice.ToString

                Dim mailMemberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 96, 1), mailMemberPointType)
                If mailMemberPointType = 2 Then
                    MailPointCheckBox.Checked = True
                Else
                    MailPointCheckBox.Checked = False
                End If

                Dim mailCasePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 110, 1), mailCasePointType)
                If mailCasePointType = 2 Then
                    MailCasePointCheckBox.Checked = True
                Else
                    MailCasePointCheckBox.Checked = False
                End If

                Dim proMemberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 112, 11).Replace("\", ""), proMemberPrice)
                ProMemberPriceBox.Value = proMemberPrice.ToString

                Dim proMemberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 126, 11).Replace("\", ""), proMemberCasePrice)
                ProMemberCasePriceBox.Value = proMemberCasePrice.ToString

                Dim proMemberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 124, 1), proMemberPointType)
                If proMemberPointType = 2 Then
                    ProPointCheckBox.Checked = True
                Else
                    ProPointCheckBox.Checked = False
                End If

                Dim proMemberCasePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 138, 1), proMemberCasePointType)
                If proMemberCasePointType = 2 Then
                    ProCasePointCheckBox.Checked = True
                Else
                    ProCasePointCheckBox.Checked = False
                End If
            End If
        Else
            ' Clearing DigitTextBox11 here is what stops the Set* methods from acting when no row
            ' is selected.
            DigitTextBox11.Value = ""
            TextBox3.Text = ""
            DigitTextBox12.Value = ""
            MemberPriceBox.Value = ""
            MemberCasePriceBox.Value = ""
            PointCheckBox.Checked = False
            CasePointCheckBox.Checked = False
            MailMemberPriceBox.Value = ""
            MailMemberCasePriceBox.Value = ""
            MailPointCheckBox.Checked = False
            MailCasePointCheckBox.Checked = False
            ProMemberPriceBox.Value = ""
            ProMemberCasePriceBox.Value = ""
            ProPointCheckBox.Checked = False
            ProCasePointCheckBox.Checked = False
        End If

    End Sub


    ''' <summary>
    ''' Moving a row changes the order printed and saved, so printing is switched off as well.
    ''' </summary>
    Private Sub ButtonLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel1.Click
        Call UpButtonClick()
        Call PutF11Enabled(False)

    End Sub

    ''' <summary>
    ''' Swaps the selected row with the one above and moves the selection with it; selected index 3
    ''' swaps with 2 and ends on 2. Nothing happens for the top row or when nothing is selected.
    ''' </summary>
    Private Sub UpButtonClick()
        Dim SelIndex As Integer = ListBox1.SelectedIndex
        If SelIndex > 0 Then
            Dim temp As Integer = SelIndex - 1
            Dim currentItem As Object = ListBox1.Items(temp)
            ListBox1.Items(temp) = ListBox1.Items(SelIndex)
            ListBox1.Items(SelIndex) = currentItem
            ListBox1.SelectedIndex = temp
        End If
    End Sub

    ''' <summary>
    ''' Same as the up button: the row order changes, so printing is switched off.
    ''' </summary>
    Private Sub ButtonLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel2.Click
        Call DownButtonClick()
        Call PutF11Enabled(False)
    End Sub

    ''' <summary>
    ''' Swaps the selected row with the one below; the last row and "no selection" (-1) are left
    ''' alone.
    ''' </summary>
    Private Sub DownButtonClick()

        Dim SelIndex As Integer = ListBox1.SelectedIndex
        If SelIndex <> -1 AndAlso SelIndex < ListBox1.Items.Count - 1 Then
            Dim temp As Integer = SelIndex + 1
            Dim currentItem As Object = ListBox1.Items(temp)
            ListBox1.Items(temp) = ListBox1.Items(SelIndex)
            ListBox1.Items(SelIndex) = currentItem
            ListBox1.SelectedIndex = temp
        End If

    End Sub

    ''' <summary>
    ''' Applies MemberPriceBox to the selected row.
    ''' </summary>
    Private Sub ButtonLabel4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel4.Click

        Call SetMemberPrice()


    End Sub

    ''' <summary>
    ''' Writes MemberPriceBox and PointCheckBox into the selected row. Like the five other Set*
    ''' methods, it re-parses all twelve fields of the row, replaces only its own pair, rebuilds the
    ''' whole row string and reselects it; the other five differ only in which box, checkbox and
    ''' pair they use.
    ''' </summary>
    Private Sub SetMemberPrice()
        ' DigitTextBox11 is filled only by SelectedIndexChanged, so a non-empty, positive code
        ' here means a row is selected and SelectedItem can be read.
        If DigitTextBox11.Value IsNot Nothing AndAlso DigitTextBox11.Value.Length > 0 Then
            Dim goodsCode As Double = 0
            If Double.TryParse(DigitTextBox11.Value, goodsCode) AndAlso goodsCode > 0 Then
                Dim goodsName As String = TextBox3.Text
                Dim plu As String = DigitTextBox12.Value
                Dim memberPrice As Double = 0
                ' Current values of all six pairs are read back from the row so the rebuilt row
                ' keeps every column this method does not change.
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 56, 11).Replace("\", ""), memberPrice)
                Dim memberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 68, 1), memberPointType)
                Dim memberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 70, 11).Replace("\", ""), memberCasePrice)
                Dim casePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 82, 1), casePointType)
                Dim mailMemberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 84, 11).Replace("\", ""), mailMemberPrice)
                Dim mailMemberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 96, 1), mailMemberPointType)
                Dim mailMemberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 98, 11).Replace("\", ""), mailMemberCasePrice)
                Dim mailCasePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 110, 1), mailCasePointType)
                Dim proMemberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 112, 11).Replace("\", ""), proMemberPrice)
                Dim proMemberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 124, 1), proMemberPointType)
                Dim proMemberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 126, 11).Replace("\", ""), proMemberCasePrice)
                Dim proMemberCasePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 138, 1), proMemberCasePointType)

                ' An empty box, text that does not parse, or 0 leaves the row unchanged, so a
                ' price cannot be cleared by entering 0 here.
                If MemberPriceBox.Value IsNot Nothing AndAlso MemberPriceBox.Value.Length > 0 Then
                    Dim p As Double = 0
                    ' A ticked box stores flag 2, a clear box flag 0.
                    Dim pt As Integer = IIf(PointCheckBox.Checked = True, 2, 0)
                    If Double.TryParse(MemberPriceBox.Value, p) AndAlso p <> 0 Then
                        ' The row is rebuilt only when the price or the flag really differs, so
                        ' pressing Enter on an unchanged value does not disable printing.
                        If p <> memberPrice OrElse pt <> memberPointType Then
                            Call PutF11Enabled(False)
                            memberPrice = p
                            memberPointType = pt
                            Dim selIndex As Integer = ListBox1.SelectedIndex
                            ' Remove and insert at the same index replace the row; setting
                            ' SelectedIndex again makes SelectedIndexChanged refill the editors
                            ' from the rebuilt row.
                            ListBox1.Items.RemoveAt(selIndex)
                            ' Code, name and PLU come from the editor boxes. Example: entering 980
                            ' with the box ticked gives a member pair of eight spaces plus "980",
                            ' then "|2".
                            ListBox1.Items.Insert(selIndex, goodsCode.ToString.PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & plu.PadLeft(13) & "|" & IIf(memberPrice = 0, " ".PadLeft(11) & "| ", memberPrice.ToString("#,0").PadLeft(11) & "|" & memberPointType) & "|" & IIf(memberCasePrice = 0, " ".PadLeft(11) & "| ", memberCasePrice.ToString("#,0").PadLeft(11) & "|" & casePointType) & "|" & IIf(mailMemberPrice = 0, " ".PadLeft(11) & "| ", mailMemberPrice.ToString("#,0").PadLeft(11) & "|" & mailMemberPointType) & "|" & IIf(mailMemberCasePrice = 0, " ".PadLeft(11) & "| ", mailMemberCasePrice.ToString("#,0").PadLeft(11) & "|" & mailCasePointType) & "|" & IIf(proMemberPrice = 0, " ".PadLeft(11) & "| ", proMemberPrice.ToString("#,0").PadLeft(11) & "|" & proMemberPointType) & "|" & IIf(proMemberCasePrice = 0, " ".PadLeft(11) & "| ", proMemberCasePrice.ToString("#,0").PadLeft(11) & "|" & proMemberCasePointType) & "|")
                            ListBox1.SelectedIndex = selIndex


                        End If

                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Applies MemberCasePriceBox to the selected row.
    ''' </summary>
    Private Sub ButtonLabel6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel6.Click
        Call SetMemberCasePrice()
    End Sub


    ''' <summary>
    ''' Same steps as SetMemberPrice, but only the case price and its flag are replaced, taken from
    ''' MemberCasePriceBox and CasePointCheckBox.
    ''' </summary>
    Private Sub SetMemberCasePrice()
        If DigitTextBox11.Value IsNot Nothing AndAlso DigitTextBox11.Value.Length > 0 Then
            Dim goodsCode As Double = 0
            If Double.TryParse(DigitTextBox11.Value, goodsCode) AndAlso goodsCode > 0 Then
                Dim goodsName As String = TextBox3.Text
                Dim plu As String = DigitTextBox12.Value
                Dim memberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 56, 11).Replace("\", ""), memberPrice)
                Dim memberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 68, 1), memberPointType)
                Dim memberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 70, 11).Replace("\", ""), memberCasePrice)
                Dim casePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 82, 1), casePointType)
                Dim mailMemberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 84, 11).Replace("\", ""), mailMemberPrice)
                Dim mailMemberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 96, 1), mailMemberPointType)
                Dim mailMemberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 98, 11).Replace("\", ""), mailMemberCasePrice)
                Dim mailCasePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 110, 1), mailCasePointType)
                Dim proMemberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 112, 11).Replace("\", ""), proMemberPrice)
                Dim proMemberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 124, 1), proMemberPointType)
                Dim proMemberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 126, 11).Replace("\", ""), proMemberCasePrice)
                Dim proMemberCasePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 138, 1), proMemberCasePointType)


                ' Empty, unparsable or zero input leaves the case price as it is.
                If MemberCasePriceBox.Value IsNot Nothing AndAlso MemberCasePriceBox.Value.Length > 0 Then
                    Dim mcp As Double = 0
                    Dim mcpt As Integer = IIf(CasePointCheckBox.Checked = True, 2, 0)
                    If Double.TryParse(MemberCasePriceBox.Value, mcp) AndAlso mcp <> 0 Then
                        ' Rebuilt only when the case price or its flag differs from the row.
                        If mcp <> memberCasePrice OrElse mcpt <> casePointType Then
                            Call PutF11Enabled(False)
                            memberCasePrice = mcp
                            casePointType = mcpt
                            Dim selIndex As Integer = ListBox1.SelectedIndex
                            ListBox1.Items.RemoveAt(selIndex)
                            ListBox1.Items.Insert(selIndex, goodsCode.ToString.PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & plu.PadLeft(13) & "|" & IIf(memberPrice = 0, " ".PadLeft(11) & "| ", memberPrice.ToString("#,0").PadLeft(11) & "|" & memberPointType) & "|" & IIf(memberCasePrice = 0, " ".PadLeft(11) & "| ", memberCasePrice.ToString("#,0").PadLeft(11) & "|" & casePointType) & "|" & IIf(mailMemberPrice = 0, " ".PadLeft(11) & "| ", mailMemberPrice.ToString("#,0").PadLeft(11) & "|" & mailMemberPointType) & "|" & IIf(mailMemberCasePrice = 0, " ".PadLeft(11) & "| ", mailMemberCasePrice.ToString("#,0").PadLeft(11) & "|" & mailCasePointType) & "|" & IIf(proMemberPrice = 0, " ".PadLeft(11) & "| ", proMemberPrice.ToString("#,0").PadLeft(11) & "|" & proMemberPointType) & "|" & IIf(proMemberCasePrice = 0, " ".PadLeft(11) & "| ", proMemberCasePrice.ToString("#,0").PadLeft(11) & "|" & proMemberCasePointType) & "|")
                            ListBox1.SelectedIndex = selIndex
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies MailMemberPriceBox to the selected row.
    ''' </summary>
    Private Sub ButtonLabel7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel7.Click
        Call SetMailMemberPrice()

    End Sub

    ''' <summary>
    ''' Same steps as SetMemberPrice, but only the mail-member price and its flag are replaced,
    ''' taken from MailMemberPriceBox and MailPointCheckBox.
    ''' </summary>
    Private Sub SetMailMemberPrice()
        If DigitTextBox11.Value IsNot Nothing AndAlso DigitTextBox11.Value.Length > 0 Then
            Dim goodsCode As Double = 0
            If Double.TryParse(DigitTextBox11.Value, goodsCode) AndAlso goodsCode > 0 Then
                Dim goodsName As String = TextBox3.Text
                Dim plu As String = DigitTextBox12.Value
                Dim memberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 56, 11).Replace("\", ""), memberPrice)
                Dim memberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 68, 1), memberPointType)
                Dim memberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 70, 11).Replace("\", ""), memberCasePrice)
                Dim casePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 82, 1), casePointType)
                Dim mailMemberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 84, 11).Replace("\", ""), mailMemberPrice)
                Dim mailMemberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 96, 1), mailMemberPointType)
                Dim mailMemberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 98, 11).Replace("\", ""), mailMemberCasePrice)
                Dim mailCasePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 110, 1), mailCasePointType)
                Dim proMemberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 112, 11).Replace("\", ""), proMemberPrice)
                Dim proMemberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 124, 1), proMemberPointType)
                Dim proMemberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 126, 11).Replace("\", ""), proMemberCasePrice)
                Dim proMemberCasePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 138, 1), proMemberCasePointType)

                ' Empty, unparsable or zero input leaves the mail-member price as it is.
                If MailMemberPriceBox.Value IsNot Nothing AndAlso MailMemberPriceBox.Value.Length > 0 Then
                    Dim mmp As Double = 0
                    Dim mmpt As Integer = IIf(MailPointCheckBox.Checked = True, 2, 0)
                    If Double.TryParse(MailMemberPriceBox.Value, mmp) AndAlso mmp <> 0 Then
                        ' Rebuilt only when the mail-member price or its flag differs from the
                        ' row.
                        If mmp <> mailMemberPrice OrElse mmpt <> mailMemberPointType Then
                            Call PutF11Enabled(False)
                            mailMemberPrice = mmp
                            mailMemberPointType = mmpt
                            Dim selIndex As Integer = ListBox1.SelectedIndex
                            ListBox1.Items.RemoveAt(selIndex)
                            ListBox1.Items.Insert(selIndex, goodsCode.ToString.PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & plu.PadLeft(13) & "|" & IIf(memberPrice = 0, " ".PadLeft(11) & "| ", memberPrice.ToString("#,0").PadLeft(11) & "|" & memberPointType) & "|" & IIf(memberCasePrice = 0, " ".PadLeft(11) & "| ", memberCasePrice.ToString("#,0").PadLeft(11) & "|" & casePointType) & "|" & IIf(mailMemberPrice = 0, " ".PadLeft(11) & "| ", mailMemberPrice.ToString("#,0").PadLeft(11) & "|" & mailMemberPointType) & "|" & IIf(mailMemberCasePrice = 0, " ".PadLeft(11) & "| ", mailMemberCasePrice.ToString("#,0").PadLeft(11) & "|" & mailCasePointType) & "|" & IIf(proMemberPrice = 0, " ".PadLeft(11) & "| ", proMemberPrice.ToString("#,0").PadLeft(11) & "|" & proMemberPointType) & "|" & IIf(proMemberCasePrice = 0, " ".PadLeft(11) & "| ", proMemberCasePrice.ToString("#,0").PadLeft(11) & "|" & proMemberCasePointType) & "|")
                            ListBox1.SelectedIndex = selIndex
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies MailMemberCasePriceBox to the selected row.
    ''' </summary>
    Private Sub ButtonLabel8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel8.Click
        Call SetMailMemberCasePrice()
    End Sub
    ''' <summary>
    ''' Same steps as SetMemberPrice, but only the mail-member case price and its flag are replaced,
    ''' taken from MailMemberCasePriceBox and MailCasePointCheckBox.
    ''' </summary>
    Private Sub SetMailMemberCasePrice()
        If DigitTextBox11.Value IsNot Nothing AndAlso DigitTextBox11.Value.Length > 0 Then
            Dim goodsCode As Double = 0
            If Double.TryParse(DigitTextBox11.Value, goodsCode) AndAlso goodsCode > 0 Then
                Dim goodsName As String = TextBox3.Text
                Dim plu As String = DigitTextBox12.Value
                Dim memberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 56, 11).Replace("\", ""), memberPrice)
                Dim memberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 68, 1), memberPointType)
                Dim memberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 70, 11).Replace("\", ""), memberCasePrice)
                Dim casePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 82, 1), casePointType)
                Dim mailMemberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 84, 11).Replace("\", ""), mailMemberPrice)
                Dim mailMemberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 96, 1), mailMemberPointType)
                Dim mailMemberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 98, 11).Replace("\", ""), mailMemberCasePrice)
                Dim mailCasePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 110, 1), mailCasePointType)
                Dim proMemberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 112, 11).Replace("\", ""), proMemberPrice)
                Dim proMemberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 124, 1), proMemberPointType)
                Dim proMemberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 126, 11).Replace("\", ""), proMemberCasePrice)
                Dim proMemberCasePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 138, 1), proMemberCasePointType)

                ' Empty, unparsable or zero input leaves the mail-member case price as it is.
                If MailMemberCasePriceBox.Value IsNot Nothing AndAlso MailMemberCasePriceBox.Value.Length > 0 Then
                    Dim mmcp As Double = 0
                    Dim mmcpt As Integer = IIf(MailCasePointCheckBox.Checked = True, 2, 0)
                    If Double.TryParse(MailMemberCasePriceBox.Value, mmcp) AndAlso mmcp <> 0 Then
                        ' Rebuilt only when the mail-member case price or its flag differs from
                        ' the row.
                        If mmcp <> mailMemberCasePrice OrElse mmcpt <> mailCasePointType Then
                            Call PutF11Enabled(False)
                            mailMemberCasePrice = mmcp
                            mailCasePointType = mmcpt
                            Dim selIndex As Integer = ListBox1.SelectedIndex
                            ListBox1.Items.RemoveAt(selIndex)
                            ListBox1.Items.Insert(selIndex, goodsCode.ToString.PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & plu.PadLeft(13) & "|" & IIf(memberPrice = 0, " ".PadLeft(11) & "| ", memberPrice.ToString("#,0").PadLeft(11) & "|" & memberPointType) & "|" & IIf(memberCasePrice = 0, " ".PadLeft(11) & "| ", memberCasePrice.ToString("#,0").PadLeft(11) & "|" & casePointType) & "|" & IIf(mailMemberPrice = 0, " ".PadLeft(11) & "| ", mailMemberPrice.ToString("#,0").PadLeft(11) & "|" & mailMemberPointType) & "|" & IIf(mailMemberCasePrice = 0, " ".PadLeft(11) & "| ", mailMemberCasePrice.ToString("#,0").PadLeft(11) & "|" & mailCasePointType) & "|" & IIf(proMemberPrice = 0, " ".PadLeft(11) & "| ", proMemberPrice.ToString("#,0").PadLeft(11) & "|" & proMemberPointType) & "|" & IIf(proMemberCasePrice = 0, " ".PadLeft(11) & "| ", proMemberCasePrice.ToString("#,0").PadLeft(11) & "|" & proMemberCasePointType) & "|")
                            ListBox1.SelectedIndex = selIndex
                        End If
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Applies ProMemberPriceBox to the selected row.
    ''' </summary>
    Private Sub ButtonLabel10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel10.Click
        Call SetProMemberPrice()
    End Sub
    ''' <summary>
    ''' Same steps as SetMemberPrice, but only the pro-member price and its flag are replaced, taken
    ''' from ProMemberPriceBox and ProPointCheckBox.
    ''' </summary>
    Private Sub SetProMemberPrice()
        If DigitTextBox11.Value IsNot Nothing AndAlso DigitTextBox11.Value.Length > 0 Then
            Dim goodsCode As Double = 0
            If Double.TryParse(DigitTextBox11.Value, goodsCode) AndAlso goodsCode > 0 Then
                Dim goodsName As String = TextBox3.Text
                Dim plu As String = DigitTextBox12.Value
                Dim memberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 56, 11).Replace("\", ""), memberPrice)
                Dim memberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 68, 1), memberPointType)
                Dim memberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 70, 11).Replace("\", ""), memberCasePrice)
                Dim casePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 82, 1), casePointType)
                Dim mailMemberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 84, 11).Replace("\", ""), mailMemberPrice)
                Dim mailMemberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 96, 1), mailMemberPointType)
                Dim mailMemberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 98, 11).Replace("\", ""), mailMemberCasePrice)
                Dim mailCasePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 110, 1), mailCasePointType)
                Dim proMemberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 112, 11).Replace("\", ""), proMemberPrice)
                Dim proMemberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 124, 1), proMemberPointType)
                Dim proMemberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 126, 11).Replace("\", ""), proMemberCasePrice)
                Dim proMemberCasePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 138, 1), proMemberCasePointType)

                ' Empty, unparsable or zero input leaves the pro-member price as it is.
                If ProMemberPriceBox.Value IsNot Nothing AndAlso ProMemberPriceBox.Value.Length > 0 Then
                    Dim pmp As Double = 0
                    Dim pmpt As Integer = IIf(ProPointCheckBox.Checked = True, 2, 0)
                    If Double.TryParse(ProMemberPriceBox.Value, pmp) AndAlso pmp <> 0 Then
                        ' Rebuilt only when the pro-member price or its flag differs from the row.
                        If pmp <> proMemberPrice OrElse pmpt <> proMemberPointType Then
                            Call PutF11Enabled(False)
                            proMemberPrice = pmp
                            proMemberPointType = pmpt
                            Dim selIndex As Integer = ListBox1.SelectedIndex
                            ListBox1.Items.RemoveAt(selIndex)
                            ListBox1.Items.Insert(selIndex, goodsCode.ToString.PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & plu.PadLeft(13) & "|" & IIf(memberPrice = 0, " ".PadLeft(11) & "| ", memberPrice.ToString("#,0").PadLeft(11) & "|" & memberPointType) & "|" & IIf(memberCasePrice = 0, " ".PadLeft(11) & "| ", memberCasePrice.ToString("#,0").PadLeft(11) & "|" & casePointType) & "|" & IIf(mailMemberPrice = 0, " ".PadLeft(11) & "| ", mailMemberPrice.ToString("#,0").PadLeft(11) & "|" & mailMemberPointType) & "|" & IIf(mailMemberCasePrice = 0, " ".PadLeft(11) & "| ", mailMemberCasePrice.ToString("#,0").PadLeft(11) & "|" & mailCasePointType) & "|" & IIf(proMemberPrice = 0, " ".PadLeft(11) & "| ", proMemberPrice.ToString("#,0").PadLeft(11) & "|" & proMemberPointType) & "|" & IIf(proMemberCasePrice = 0, " ".PadLeft(11) & "| ", proMemberCasePrice.ToString("#,0").PadLeft(11) & "|" & proMemberCasePointType) & "|")
                            ListBox1.SelectedIndex = selIndex
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies ProMemberCasePriceBox to the selected row.
    ''' </summary>
    Private Sub ButtonLabel9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel9.Click
        Call SetProMemberCasePrice()
    End Sub
    ''' <summary>
    ''' Same steps as SetMemberPrice, but only the pro-member case price and its flag are replaced,
    ''' taken from ProMemberCasePriceBox and ProCasePointCheckBox.
    ''' </summary>
    Private Sub SetProMemberCasePrice()
        If DigitTextBox11.Value IsNot Nothing AndAlso DigitTextBox11.Value.Length > 0 Then
            Dim goodsCode As Double = 0
            If Double.TryParse(DigitTextBox11.Value, goodsCode) AndAlso goodsCode > 0 Then
                Dim goodsName As String = TextBox3.Text
                Dim plu As String = DigitTextBox12.Value
                Dim memberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 56, 11).Replace("\", ""), memberPrice)
                Dim memberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 68, 1), memberPointType)
                Dim memberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 70, 11).Replace("\", ""), memberCasePrice)
                Dim casePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 82, 1), casePointType)
                Dim mailMemberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 84, 11).Replace("\", ""), mailMemberPrice)
                Dim mailMemberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 96, 1), mailMemberPointType)
                Dim mailMemberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 98, 11).Replace("\", ""), mailMemberCasePrice)
                Dim mailCasePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 110, 1), mailCasePointType)
                Dim proMemberPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 112, 11).Replace("\", ""), proMemberPrice)
                Dim proMemberPointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 124, 1), proMemberPointType)
                Dim proMemberCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 126, 11).Replace("\", ""), proMemberCasePrice)
                Dim proMemberCasePointType As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 138, 1), proMemberCasePointType)

                ' Empty, unparsable or zero input leaves the pro-member case price as it is.
                If ProMemberCasePriceBox.Value IsNot Nothing AndAlso ProMemberCasePriceBox.Value.Length > 0 Then
                    Dim pmcp As Double = 0
                    Dim pmcpt As Integer = IIf(ProCasePointCheckBox.Checked = True, 2, 0)
                    If Double.TryParse(ProMemberCasePriceBox.Value, pmcp) AndAlso pmcp <> 0 Then
                        ' Rebuilt only when the pro-member case price or its flag differs from the
                        ' row.
                        If pmcp <> proMemberCasePrice OrElse pmcpt <> proMemberCasePointType Then
                            Call PutF11Enabled(False)
                            proMemberCasePrice = pmcp
                            proMemberCasePointType = pmcpt
                            Dim selIndex As Integer = ListBox1.SelectedIndex
                            ListBox1.Items.RemoveAt(selIndex)
                            ListBox1.Items.Insert(selIndex, goodsCode.ToString.PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & plu.PadLeft(13) & "|" & IIf(memberPrice = 0, " ".PadLeft(11) & "| ", memberPrice.ToString("#,0").PadLeft(11) & "|" & memberPointType) & "|" & IIf(memberCasePrice = 0, " ".PadLeft(11) & "| ", memberCasePrice.ToString("#,0").PadLeft(11) & "|" & casePointType) & "|" & IIf(mailMemberPrice = 0, " ".PadLeft(11) & "| ", mailMemberPrice.ToString("#,0").PadLeft(11) & "|" & mailMemberPointType) & "|" & IIf(mailMemberCasePrice = 0, " ".PadLeft(11) & "| ", mailMemberCasePrice.ToString("#,0").PadLeft(11) & "|" & mailCasePointType) & "|" & IIf(proMemberPrice = 0, " ".PadLeft(11) & "| ", proMemberPrice.ToString("#,0").PadLeft(11) & "|" & proMemberPointType) & "|" & IIf(proMemberCasePrice = 0, " ".PadLeft(11) & "| ", proMemberCasePrice.ToString("#,0").PadLeft(11) & "|" & proMemberCasePointType) & "|")
                            ListBox1.SelectedIndex = selIndex
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same action as F3.
    ''' </summary>
    Private Sub ButtonLabel5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel5.Click
        Call AddGoods()
    End Sub


    ''' <summary>
    ''' Lets the user pick several goods in SearchGoodsForm and inserts one row per goods code, all
    ''' prices blank, directly after the current selection.
    ''' </summary>
    Private Sub AddGoods()
        Dim retCode As Double() = Nothing
        ' A return of 0 with a non-empty array means goods were chosen; otherwise only the focus
        ' moves to the list.
        If SearchGoodsForm.ShowForm(Me, retCode, SelectionMode.MultiSimple, -1, -1) = 0 Then
            If Not retCode Is Nothing AndAlso retCode.Length > 0 Then
                Dim goodsDR As DataRow = Nothing
                ' With no selection (-1) the first goods go in at index 0, the top of the list.
                Dim selIndex As Integer = ListBox1.SelectedIndex
                Call PutF11Enabled(False)


                Dim a As Integer = 0
                While a <= retCode.Length - 1
                    ' Codes whose goods lookup fails are skipped and do not move the insert point.
                    If DB.GetGoodsInfo(retCode(a).ToString, True, goodsDR) = 0 Then
                        Dim plu As Double = 0

                        ' Same PLU rule as the load handler: JanCode1 first, then JanCode2, and 0
                        ' prints as a blank column.
                        If goodsDR("JanCode1") IsNot DBNull.Value Then
                            Double.TryParse(goodsDR("JanCode1").ToString, plu)
                        ElseIf goodsDR("JanCode2") IsNot DBNull.Value Then
                            Double.TryParse(goodsDR("JanCode2").ToString, plu)
                        End If

                        ' New row in the shared layout with all six pairs blank (11 spaces, "|", a
                        ' space), so it parses as zero everywhere until a price is set.
                        ListBox1.Items.Insert(selIndex + 1, goodsDR("GoodsCode").ToString.PadLeft(10) & "|" & MyString.PadRight(goodsDR("GoodsName").ToString, 30) & "|" & CStr(IIf(plu > 0, plu.ToString(), "")).PadLeft(13) & "|" & "".PadLeft(11) & "| |" & "".PadLeft(11) & "| |" & "".PadLeft(11) & "| |" & "".PadLeft(11) & "| |" & "".PadLeft(11) & "| |" & "".PadLeft(11) & "| |")
                        ' The insert point advances with each row so the chosen goods keep their
                        ' order: with row 2 selected and goods A and B chosen, A lands at 3 and B
                        ' at 4, and B ends up selected.
                        selIndex += 1
                        ListBox1.SelectedIndex = selIndex

                    End If
                    a += 1
                End While
            End If

        End If
        ListBox1.Select()
        ListBox1.Focus()

    End Sub

    ''' <summary>
    ''' Deletes the selected row. The selection stays at the same index so the next row moves up
    ''' into it; when the last row was removed it moves to the new last row, and an emptied list is
    ''' left with no selection.
    ''' </summary>
    Private Sub ButtonLabel3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel3.Click
        Dim selIndex As Integer = ListBox1.SelectedIndex
        If selIndex >= 0 Then
            ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
            If selIndex >= ListBox1.Items.Count Then
                ListBox1.SelectedIndex = selIndex - 1
            ElseIf ListBox1.Items.Count = 0 Then
            Else
                ListBox1.SelectedIndex = selIndex
            End If
            Call PutF11Enabled(False)
        End If
    End Sub


    ''' <summary>
    ''' Enter in each price box applies that price and moves the focus to the next box, in the order
    ''' member, case, mail, mail case, pro, pro case, then back to the list.
    ''' </summary>
    Private Sub MemberPricePriceBox_PressEnter() Handles MemberPriceBox.PressEnter
        Call SetMemberPrice()
        MemberCasePriceBox.Select()
        MemberCasePriceBox.Focus()
    End Sub

    Private Sub MemberCasePriceBox_PressEnter() Handles MemberCasePriceBox.PressEnter
        Call SetMemberCasePrice()
        MailMemberPriceBox.Select()
        MailMemberPriceBox.Focus()
    End Sub

    Private Sub MailMemberPriceBox_PressEnter() Handles MailMemberPriceBox.PressEnter
        Call SetMailMemberPrice()
        MailMemberCasePriceBox.Select()
        MailMemberCasePriceBox.Focus()
    End Sub

    Private Sub MailMemberCasePriceBox_PressEnter() Handles MailMemberCasePriceBox.PressEnter
        Call SetMailMemberCasePrice()
        ProMemberPriceBox.Select()
        ProMemberPriceBox.Focus()
    End Sub

    Private Sub ProMemberPriceBox_PressEnter() Handles ProMemberPriceBox.PressEnter
        Call SetProMemberPrice()
        ProMemberCasePriceBox.Select()
        ProMemberCasePriceBox.Focus()
    End Sub

    Private Sub ProMemberCasePriceBox_PressEnter() Handles ProMemberCasePriceBox.PressEnter
        Call SetProMemberCasePrice()
        ListBox1.Select()
        ListBox1.Focus()
    End Sub

    ''' <summary>
    ''' Turning the weekday restriction off also unticks every day box, so a later save stores -1
    ''' rather than leftover day bits.
    ''' </summary>
    Private Sub CheckBoxC5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxC5.CheckedChanged
        If CheckBoxC5.Checked = True Then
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
        Call PutF11Enabled(False)

    End Sub

    ''' <summary>
    ''' Turning the time window on starts both pickers at the current time; turning it off restores
    ''' the minimum/maximum pair the load path uses for "no window".
    ''' </summary>
    Private Sub CheckBoxC13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxC13.CheckedChanged
        If CheckBoxC13.Checked = True Then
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
        Call PutF11Enabled(False)
    End Sub

    ''' <summary>
    ''' Enter on the code box loads the record and moves on to the caption; Shift+Enter does nothing
    ''' here.
    ''' </summary>
    Private Sub DigitTextBoxC1_PressEnter() Handles DigitTextBoxC1.PressEnter
        If ShiftKey = False Then
            Call DigitTextBoxC1_PressTab()
            TextBoxC2.Select()
            TextBoxC2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each KeyPress handler passes a fixed position number (1 caption through 15 list) to
    ''' InputBox_KeyPress, which decides where Enter moves the focus.
    ''' </summary>
    Private Sub TextBoxC2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxC2.KeyPress
        Call InputBox_KeyPress(1, e)
    End Sub

    Private Sub DateTimePickerC3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePickerC3.KeyPress
        Call InputBox_KeyPress(2, e)
    End Sub

    Private Sub DateTimePickerC4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePickerC4.KeyPress
        Call InputBox_KeyPress(3, e)
    End Sub

    Private Sub CheckBoxC5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC5.KeyPress
        Call InputBox_KeyPress(4, e)
    End Sub

    Private Sub CheckBoxC6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC6.KeyPress
        Call InputBox_KeyPress(5, e)
    End Sub

    Private Sub CheckBoxC7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC7.KeyPress
        Call InputBox_KeyPress(6, e)
    End Sub

    Private Sub CheckBoxC8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC8.KeyPress
        Call InputBox_KeyPress(7, e)
    End Sub

    Private Sub CheckBoxC9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC9.KeyPress
        Call InputBox_KeyPress(8, e)
    End Sub

    Private Sub CheckBoxC10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC10.KeyPress
        Call InputBox_KeyPress(9, e)
    End Sub

    Private Sub CheckBoxC11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC11.KeyPress
        Call InputBox_KeyPress(10, e)
    End Sub

    Private Sub CheckBoxC12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC12.KeyPress
        Call InputBox_KeyPress(11, e)
    End Sub

    Private Sub CheckBoxC13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBoxC13.KeyPress
        Call InputBox_KeyPress(12, e)
    End Sub

    Private Sub DateTimePickerC14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePickerC14.KeyPress
        Call InputBox_KeyPress(13, e)
    End Sub

    Private Sub DateTimePickerC15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePickerC15.KeyPress
        Call InputBox_KeyPress(14, e)
    End Sub
    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        Call InputBox_KeyPress(15, e)
    End Sub

    ''' <summary>
    ''' Shift+Up and Shift+Down move the selected row like the arrow buttons, but unlike those
    ''' buttons they do not switch printing off.
    ''' </summary>
    Private Sub InputBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Shift = True AndAlso e.KeyCode = Keys.Up Then
            Call UpButtonClick()
        ElseIf e.Shift = True AndAlso e.KeyCode = Keys.Down Then
            Call DownButtonClick()
        End If
    End Sub

    ''' <summary>
    ''' Handles Enter and Escape for the header controls and the list by position number. Both keys
    ''' are marked handled; Escape then does nothing else. Enter moves forward through code,
    ''' caption, start, end, weekday switch, the seven days, time switch, both times and the list,
    ''' and Shift+Enter moves back.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = ControlChars.Cr OrElse e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            If e.KeyChar = ControlChars.Cr Then
                If type = 1 Then
                    If ShiftKey = False Then
                        DateTimePickerC3.Select()
                        DateTimePickerC3.Focus()
                    Else
                        DigitTextBoxC1.Select()
                        DigitTextBoxC1.Focus()
                    End If

                ElseIf type = 2 Then
                    If ShiftKey = False Then
                        DateTimePickerC4.Select()
                        DateTimePickerC4.Focus()
                    Else
                        TextBoxC2.Select()
                        TextBoxC2.Focus()

                    End If
                ElseIf type = 3 Then
                    If ShiftKey = False Then
                        CheckBoxC5.Select()
                        CheckBoxC5.Focus()
                    Else
                        DateTimePickerC3.Select()
                        DateTimePickerC3.Focus()
                    End If
                ElseIf type = 4 Then
                    If ShiftKey = False Then
                        ' Forward from the weekday switch goes to Sunday only when the restriction
                        ' is on; otherwise the disabled day boxes are skipped.
                        If CheckBoxC5.Checked = True Then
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
                ElseIf type = 5 Then
                    '日
                    If ShiftKey = False Then
                        CheckBoxC7.Select()
                        CheckBoxC7.Focus()
                    Else
                        CheckBoxC5.Select()
                        CheckBoxC5.Focus()
                    End If
                ElseIf type = 6 Then
                    '月
                    If ShiftKey = False Then
                        CheckBoxC8.Select()
                        CheckBoxC8.Focus()
                    Else
                        CheckBoxC6.Select()
                        CheckBoxC6.Focus()

                    End If
                ElseIf type = 7 Then
                    '火
                    If ShiftKey = False Then
                        CheckBoxC9.Select()
                        CheckBoxC9.Focus()
                    Else
                        CheckBoxC7.Select()
                        CheckBoxC7.Focus()
                    End If
                ElseIf type = 8 Then
                    '水
                    If ShiftKey = False Then
                        CheckBoxC10.Select()
                        CheckBoxC10.Focus()
                    Else
                        CheckBoxC8.Select()
                        CheckBoxC8.Focus()

                    End If
                ElseIf type = 9 Then
                    '木
                    If ShiftKey = False Then
                        CheckBoxC11.Select()
                        CheckBoxC11.Focus()
                    Else
                        CheckBoxC9.Select()
                        CheckBoxC9.Focus()
                    End If
                ElseIf type = 10 Then
                    '金
                    If ShiftKey = False Then
                        CheckBoxC12.Select()
                        CheckBoxC12.Focus()
                    Else
                        CheckBoxC10.Select()
                        CheckBoxC10.Focus()

                    End If
                ElseIf type = 11 Then
                    '土
                    If ShiftKey = False Then
                        CheckBoxC13.Select()
                        CheckBoxC13.Focus()
                    Else
                        CheckBoxC11.Select()
                        CheckBoxC11.Focus()
                    End If
                ElseIf type = 12 Then
                    '指定
                    If ShiftKey = False Then
                        ' Forward from the time switch enters the pickers only when the window is
                        ' on; otherwise it goes straight to the list.
                        If CheckBoxC13.Checked = True Then
                            DateTimePickerC14.Select()
                            DateTimePickerC14.Focus()
                        Else
                            ListBox1.Select()
                            ListBox1.Focus()
                        End If
                    Else
                        ' Backward from the time switch goes to Saturday only when the weekday
                        ' restriction is on, otherwise to the weekday switch.
                        If CheckBoxC5.Checked = True Then
                            CheckBoxC12.Select()
                            CheckBoxC12.Focus()
                        Else
                            CheckBoxC5.Select()
                            CheckBoxC5.Focus()
                        End If
                    End If
                ElseIf type = 13 Then
                    '開始時間
                    If ShiftKey = False Then
                        DateTimePickerC15.Select()
                        DateTimePickerC15.Focus()
                    Else
                        CheckBoxC13.Select()
                        CheckBoxC13.Focus()
                    End If
                ElseIf type = 14 Then
                    '終了時間
                    If ShiftKey = False Then
                        ListBox1.Select()
                        ListBox1.Focus()
                    Else
                        DateTimePickerC14.Select()
                        DateTimePickerC14.Focus()
                    End If
                ElseIf type = 15 Then

                    ' Enter on the list starts the price-entry chain at the member price box;
                    ' Shift+Enter goes back to the end time or the time switch.
                    If ShiftKey = False Then
                        MemberPriceBox.Select()
                        MemberPriceBox.Focus()
                    Else
                        If CheckBoxC13.Checked = True Then
                            DateTimePickerC15.Select()
                            DateTimePickerC15.Focus()
                        Else
                            CheckBoxC13.Select()
                            CheckBoxC13.Focus()
                        End If
                    End If
                End If

            End If
        End If


    End Sub
    ''' <summary>
    ''' Any change to the period or time pickers switches printing off, since printLine no longer
    ''' matches the editors.
    ''' </summary>
    Private Sub DateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePickerC3.ValueChanged, DateTimePickerC4.ValueChanged, DateTimePickerC14.ValueChanged, DateTimePickerC15.ValueChanged
        Call PutF11Enabled(False)
    End Sub

    ''' <summary>
    ''' A change to any day box switches printing off for the same reason.
    ''' </summary>
    Private Sub CheckBoxC12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxC9.CheckedChanged, CheckBoxC8.CheckedChanged, CheckBoxC7.CheckedChanged, CheckBoxC6.CheckedChanged, CheckBoxC10.CheckedChanged, CheckBoxC11.CheckedChanged, CheckBoxC12.CheckedChanged
        Call PutF11Enabled(False)
    End Sub

    Private Sub TextBoxC2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxC2.TextChanged
        Call PutF11Enabled(False)
    End Sub
    ''' <summary>
    ''' Passes this form and the configured slip printer to PrinterSub.PrnCanSub, which performs the
    ''' print cancel.
    ''' </summary>
    Private Sub PrintCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintCancelButtonLabel.Click
        Call PrinterSub.PrnCanSub(Me, Config.GetOutSaleSlipPrinter())
    End Sub

End Class
