' Edits one campaign record at a time: a campaign code entered in DigitTextBoxC1 (typed, or picked
' with F2) is loaded from DB into header controls and into ListBox1 as fixed-width item rows, and
' F10 writes the header and every row back through DB.AddCampaignInfo. ListBox1's row strings hold
' the item data, so every editor, bulk change, reorder and save reads and writes them at fixed
' character offsets. LoadInit takes an edit lock keyed by versionType and Unload releases it;
' without the lock the form stays read-only with F10 disabled. The print buffer printLine is built
' only while loading, and any later edit disables F11 so a stale buffer is never printed.
Imports Utility

Public Class CampaignMasterForm
    Inherits BaseFButtonForm1

    ''' <summary>
    ''' The same key is passed to GetVersion, PutVersion, PutEditStoreCodeRegCode and both edit-lock
    ''' calls, so all of them address one slot; changing it here changes it for all five at once.
    ''' </summary>
    Private Shared ReadOnly versionType As Integer = 2

    ''' <summary>
    ''' Passed to SetEditOnStoreCodeRegCode by LoadInit and F4, and printed as "store-reg" in the
    ''' read-only status text when the lock is not obtained.
    ''' </summary>
    Private Shared editStoreCode As Integer = 0
    Private Shared editRegCode As Integer = 0

    ''' <summary>
    ''' Print buffer built only by DigitTextBoxC1_PressTab: index 0 holds the code and caption, 1
    ''' the period, 3 the column header, and 4 onward one line per item; index 2 is never assigned.
    ''' Nothing means there is nothing to print, which F11 checks.
    ''' </summary>
    Private Shared printLine As String() = Nothing

    ''' <summary>
    ''' Resets the shared state, fills the store combo, puts the weekday and time-window controls
    ''' into their "not restricted" state, then runs the load routine once so a code already in
    ''' DigitTextBoxC1 is shown again or the user is prompted for one.
    ''' </summary>
    Public Sub ShowForm(ByVal mainForm As System.Windows.Forms.Form)

        '閉じる確認する
        PutCloseNotify(True)

        WriteStatusBar(" ", Color.Black, 1)
        WriteStatusBar(" ", Color.Black, 2)

        ' Clearing printLine and setting editCode to 0 forces the following
        ' DigitTextBoxC1_PressTab to reload even if the box still holds the code loaded the last
        ' time the form was shown.
        printLine = Nothing
        editCode = 0

        ' Must run before the load so that the store index chosen from the campaign row lands on a
        ' populated combo.
        SetStore()

        ' The seven day boxes stay disabled and unchecked until CheckBoxC5 is checked, matching
        ' what CheckBoxC5_CheckedChanged enforces later.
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


        ' The picker minimum and maximum act as the "no daily time window" sentinels; the load
        ' routine and CheckBoxC13_CheckedChanged use the same pair.
        DateTimePickerC14.Value = DateTimePicker.MinimumDateTime
        DateTimePickerC14.Enabled = False
        DateTimePickerC15.Value = DateTimePicker.MaximumDateTime
        DateTimePickerC15.Enabled = False

        ' With editCode at 0, any code greater than zero in the box is loaded; otherwise the
        ' status bar only asks for a code.
        DigitTextBoxC1_PressTab()

        DigitTextBoxC1.Select()
        Me.ActiveControl = DigitTextBoxC1

        Me.Show()

    End Sub

    ''' <summary>
    ''' Campaign code currently shown: 0 means nothing loaded or a reload is required, -1 means a
    ''' load started but did not finish (failed, cancelled or had no item rows), and a positive
    ''' value means that code loaded completely. The load routine skips a reload only when the typed
    ''' code equals a positive editCode.
    ''' </summary>
    Private Shared editCode As Double = 0
    ''' <summary>
    ''' Filled by DB.GetCampaignInfo: campaignDR is the header row read for caption, store, period,
    ''' weekday mask and time window, and campaignItemDR the item rows turned into ListBox1 lines.
    ''' </summary>
    Private Shared campaignDR As DataRow = Nothing
    Private Shared campaignItemDR As DataRow() = Nothing

    ''' <summary>
    ''' 起動時最初に1回実行する処理（編集モード、読み取り専用モード切り替えなど）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub LoadInit()
        ' Stays 0 unless an exception is caught; any other value closes the form after the Try
        ' block, so a failure during setup never leaves a half-initialised editor open.
        Dim resultPlace As Integer = 0
        Try
            SetInitial(False)

            'POSメニュー
            PutF2Text("リスト選択")
            PutF2Enabled(True)

            PutF3Text("商品追加")
            PutF3Enabled(True)

            '編集モード
            If Config.GetConnectAddress() = Config.GetWaitAddress() Then
                ' The edit-mode takeover button is offered only when the configured connect
                ' address equals the wait address; on other machines F4 keeps whatever state the
                ' base form gives it.
                PutF4Text("編集モード移行")
                PutF4Enabled(True)
            End If

            PutF6Text("全体変更...")
            PutF6Enabled(True)

            PutF10Text("登録")
            PutF10Enabled(True)

            PutF11Text("印刷")
            PutF11Enabled(False)

            PutF12Text("閉じる")

            'ステータス・タイトルバー
            Dim version As Double = 0
            Dim result00 As Integer = -10
            Dim result01 As Integer = -10

            ' The lock is requested only when the version could be read, because the version is
            ' passed into SetEditOnStoreCodeRegCode; result01 stays -10 when GetVersion fails, so
            ' the status text shows which of the two steps failed.
            result00 = DB.GetVersion(versionType, version)

            result01 = -10
            If result00 = 0 Then
                result01 = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, version, CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo), editStoreCode, editRegCode)
            End If

            ' Edit mode needs both calls to return 0; any other combination falls into read-only
            ' mode, where F10 is disabled and browsing and printing still work.
            If result00 = 0 AndAlso result01 = 0 Then
                WriteStatusBar("編集モード", Color.Black, 2)
                TitleColor = SystemColors.ControlText
                PutF10Enabled(True)
            Else
                ' The status text shows the codes passed to the lock call and both result codes,
                ' for example "(0,-10)" when the version was read but the lock call did not return
                ' 0.
                WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & "(" & result00 & "," & result01 & ")", Color.Red, 2)
                TitleColor = Color.Red
                PutF10Enabled(False)
                MsgBoxForm.ShowBox(Me, "読み取りモード", _
                 "参照などの読み取りはできますが" & vbCrLf & "登録などの更新作業はできません。" & vbCrLf & vbCrLf & _
                 "＊サーバにて「編集モード移行 F4」で解除できます。", "了解", 1, 0)
            End If
        Catch ex As System.Exception
            ' Any exception during setup, including from the DB or lock calls, is only recorded
            ' here; the form is then closed below.
            resultPlace = 1
        End Try

        If Not resultPlace = 0 Then
            CloseForm()
        End If

    End Sub
    ''' <summary>
    ''' フォームクローズ時の処理（編集モード、読み取り専用モード切り替え解除など）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Unload()
        ' Releases the lock for this store and terminal when the form unloads; a non-zero result
        ' is ignored, so closing always proceeds.
        Dim result01 As Integer = SendComEditStoreCodeRegCode.SetEditOffStoreCodeRegCode(versionType, CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo))
        If Not result01 = 0 Then
        End If
    End Sub
    ''' <summary>
    ''' F1ボタン押下時に呼ばれるイベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F1Button_Click()

    End Sub
    ''' <summary>
    ''' F2ボタン押下時に呼ばれるイベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F2Button_Click()
        ' SelectCampaignCodeForm returns 0 when a code was chosen; the code is then written into
        ' the box and loaded exactly as if it had been typed and confirmed.
        Dim retCode As Double = 0
        If SelectCampaignCodeForm.ShowForm(Me, retCode) = 0 Then
            DigitTextBoxC1.Value = retCode.ToString
            DigitTextBoxC1_PressTab()
        End If
    End Sub
    ''' <summary>
    ''' F3ボタン押下時に呼ばれるイベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F3Button_Click()
        AddGoods()
    End Sub
    ''' <summary>
    ''' F4ボタン押下時に呼ばれるイベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F4Button_Click()
        'ボタン再開禁止
        PutF4Enabled(False)

        ' F4 is disabled first so a second press cannot start another takeover while the
        ' confirmation box or DB calls are running; it is enabled again at the end on every path.
        Dim nRet As Integer = MsgBoxForm.ShowBox(Me, "編集モード", "編集モードへ移行しますか？", "移行", "取消", 0, 0)
        If nRet = 1 Then
            ' Writes 0,0 into the lock slot for versionType, then repeats the same version read
            ' and lock request as LoadInit, so the outcome is judged by the same rules.
            DB.PutEditStoreCodeRegCode(versionType, 0, 0)
            Dim result00 As Integer = -10
            Dim result01 As Integer = -10
            Dim version As Double = 0

            result00 = DB.GetVersion(versionType, version)

            result01 = -10
            If result00 = 0 Then
                result01 = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, version, CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo), editStoreCode, editRegCode)
            End If
            If result00 = 0 AndAlso result01 = 0 Then
                WriteStatusBar("編集モード", Color.Black, 2)
                TitleColor = SystemColors.ControlText
                PutF10Enabled(True)
            Else
                WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & "(" & result00 & "," & result01 & ")", Color.Red, 2)
                TitleColor = Color.Red
                PutF10Enabled(False)
            End If
            ' The completion box is shown whether or not the lock was obtained; the status bar and
            ' title colour set just above tell which mode the form ended in.
            MsgBoxForm.ShowBox(Me, "編集モード", "完了しました", "了解", 0, 0)

        End If

        'ボタン再開許可
        PutF4Enabled(True)
    End Sub
    ''' <summary>
    ''' F5ボタン押下時に呼ばれるイベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F5Button_Click()

    End Sub
    ''' <summary>
    ''' F6ボタン押下時に呼ばれるイベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F6Button_Click()

        ' Defaults handed to SetOperationForm, which may overwrite them; with round1 left at -1,
        ' ChangeAll applies the arithmetic without rounding.
        Dim operator1 As Integer = JudgeFactorForm.FACTOR_ADD
        Dim operand1 As Double = 0
        Dim round1 As Integer = -1
        Dim figures1 As Integer = 0
        Dim taxConfig1 As Integer = -2

        ' ChangeAll runs only when the dialog returns 0; taxConfig1 is passed along with the other
        ' settings.
        If SetOperationForm.ShowForm(Me, operator1, operand1, round1, figures1, taxConfig1) = 0 Then

            ChangeAll(operator1, operand1, round1, figures1, taxConfig1)

        End If


    End Sub

    ''' <summary>
    ''' F7ボタン押下時に呼ばれるイベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F7Button_Click()

    End Sub

    ''' <summary>
    ''' 選択された商品について演算
    ''' </summary>
    ''' <param name="operator1"></param>
    ''' <param name="operand1"></param>
    ''' <param name="round1"></param>
    ''' <param name="figures1"></param>
    ''' <param name="taxConfig1"></param>
    ''' <remarks></remarks>
    Private Sub ChangeAll(ByVal operator1 As Integer, ByVal operand1 As Double, ByVal round1 As Integer, ByVal figures1 As Integer, ByVal taxConfig1 As Integer)
        ' Applies one arithmetic operation to both price columns of every row in ListBox1, then
        ' rebuilds each row with the same column widths so the fixed offsets still line up.
        If ListBox1.Items.Count > 0 Then
            Dim caseP1 As Double = 0
            Dim prn1 As Double = 0
            Dim p1 As Integer = 0
            Dim cp1 As Integer = 0
            Dim round2 As Integer = -1
            ' Maps the dialog's rounding choice to the value passed to MyRound.Round: 1 becomes 0,
            ' 2 becomes 5, 3 becomes 9, and anything else stays -1, which ChangeVal treats as no
            ' rounding.
            If round1 = 1 Then
                round2 = 0

            ElseIf round1 = 2 Then
                round2 = 5

            ElseIf round1 = 3 Then
                round2 = 9
            End If

            For i As Integer = 0 To ListBox1.Items.Count - 1
                ' Offsets 58 and 70 are the two 11-character price columns and 82 and 84 the
                ' one-character point flags; the "\" prefix is stripped and Double.TryParse
                ' accepts the padding and thousands separators, so "     \1,200" reads as 1200. A
                ' failed parse sets the value to 0 and does not carry over from the previous row.
                Double.TryParse(MyString.SubString(ListBox1.Items.Item(i).ToString(), 58, 11).Replace("\", ""), caseP1)
                Integer.TryParse(MyString.SubString(ListBox1.Items.Item(i).ToString(), 82, 1), p1)

                Double.TryParse(MyString.SubString(ListBox1.Items.Item(i).ToString(), 70, 11).Replace("\", ""), prn1)
                Integer.TryParse(MyString.SubString(ListBox1.Items.Item(i).ToString(), 84, 1), cp1)

                ' Both price columns get the same operation; for example subtracting 80 from 1,280
                ' with no rounding gives 1,200, while a column that parsed as 0 is left at 0 by
                ' ChangeVal.
                ChangeVal(caseP1, operator1, operand1, round2, figures1)
                ChangeVal(prn1, operator1, operand1, round2, figures1)
                ' Keeps the first 58 characters (code, name, JAN) and rewrites the rest; a zero
                ' price becomes 11 blanks, and other prices are written as "#,0" padded to 11
                ' without the "\" prefix, which the parsers above still accept.
                ListBox1.Items.Item(i) = MyString.SubString(ListBox1.Items.Item(i).ToString(), 0, 58) & _
                    IIf(caseP1 = 0, " ".PadLeft(11), caseP1.ToString("#,0").PadLeft(11)) & "|" & _
                    IIf(prn1 = 0, " ".PadLeft(11), prn1.ToString("#,0").PadLeft(11)) & "|" & _
                    p1 & "|" & _
                    cp1
            Next
            ' The print buffer holds the prices from load time, so printing is disabled until the
            ' campaign is reloaded.
            PutF11Enabled(False)
            MsgBoxForm.ShowBox(Me, "全体変更", "変更しました", "了解", 0, 0)

        Else
            MsgBoxForm.ShowBox(Me, "全体変更", "変更する商品がありません", "了解", 0, 0)
        End If
    End Sub
    ''' <summary>
    ''' 値段の変更
    ''' </summary>
    ''' <param name="price"></param>
    ''' <param name="operator1"></param>
    ''' <param name="operand1"></param>
    ''' <param name="round2"></param>
    ''' <param name="figures"></param>
    ''' <remarks></remarks>
    Private Sub ChangeVal(ByRef price As Double, ByVal operator1 As Integer, ByVal operand1 As Double, ByVal round2 As Integer, ByVal figures As Integer)
        ' Skips the change when operand1 is 0 or the price is 0, so a blank price stays blank and
        ' division never uses a zero operand. An operator value matching none of the four cases
        ' leaves the price unchanged.
        If operand1 <> 0 AndAlso price <> 0 Then
            Select Case operator1
                Case JudgeFactorForm.FACTOR_ADD
                    ' A round2 of -1 keeps the raw result, for example 1,000 * 0.9 = 900; any
                    ' other round2 is passed with figures to MyRound.Round.
                    If round2 = -1 Then
                        price = price + operand1
                    Else
                        price = MyRound.Round(price + operand1, round2, figures)
                    End If
                Case JudgeFactorForm.FACTOR_SUBTRACT
                    If round2 = -1 Then
                        price = price - operand1
                    Else
                        price = MyRound.Round(price - operand1, round2, figures)
                    End If
                Case JudgeFactorForm.FACTOR_MULTIPLICATION
                    If round2 = -1 Then
                        price = price * operand1
                    Else
                        price = MyRound.Round(price * operand1, round2, figures)
                    End If
                Case JudgeFactorForm.FACTOR_DIVIDE
                    If round2 = -1 Then
                        price = price / operand1
                    Else
                        price = MyRound.Round(price / operand1, round2, figures)
                    End If
            End Select
        End If
    End Sub
    ''' <summary>
    ''' F8ボタン押下時に呼ばれるイベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F8Button_Click()

    End Sub
    ''' <summary>
    ''' F9ボタン押下時に呼ばれるイベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F9Button_Click()

    End Sub
    ''' <summary>
    ''' F10ボタン押下時に呼ばれるイベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F10Button_Click()

        ' Printing is disabled before saving; after a successful save the reload re-enables it
        ' with a freshly built buffer, while a failed or declined save leaves it off.
        PutF11Enabled(False)
        PutCampaignList()

    End Sub
    ''' <summary>
    ''' F11ボタン押下時に呼ばれるイベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F11Button_Click()
        ' printLine is Nothing until a campaign has loaded completely, and DigitTextBoxC1_PressTab
        ' clears it at the start of every load, so only a finished load can be printed.
        If Not printLine Is Nothing AndAlso printLine.Length > 0 Then
            Dim nRet As Integer = MsgBoxForm.ShowBox(Me, "印刷確認", "印刷しますか", "印刷", "プレビュー", "取消", 0, 0)
            If nRet = 1 OrElse nRet = 2 Then
                ' Button 1 prints (type 1), button 2 previews (type 0); the third button or any
                ' other result does nothing.
                Dim nType As Integer = CInt(IIf(nRet = 1, 1, 0))
                ' The printer class is chosen by the configured slip printer type: "VP880" or "1"
                ' uses VP880, any other value uses Printer2; both receive the same lines and print
                ' type.
                If Config.GetOutSaleSlipPrinterType = "VP880" OrElse Config.GetOutSaleSlipPrinterType = "1" Then
                    Dim vp1 As New VP880
                    vp1.Start4(printLine, Me, nType, Nothing)
                Else
                    Dim p1 As New Printer2
                    p1.Start4(printLine, Me, nType, Nothing)
                End If

            End If
        Else
            MsgBoxForm.ShowBox(Me, "印刷", "印字するものがありません", "了解", 0, 0)
        End If
    End Sub
    ''' <summary>
    ''' F12ボタン押下時に呼ばれるイベント
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F12Button_Click()
        ' Closing needs an explicit "はい"; the edit lock is released later by Unload.
        Dim nRet As Integer = MsgBoxForm.ShowBox(Me, "キャンペーン登録", "閉じますか？", "はい", "いいえ", 0, 0)
        If nRet = 1 Then
            CloseForm()
        End If
    End Sub

    ''' <summary>
    ''' 店舗名コンボボックスに変更
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetStore()
        ' Fills StoreCodeBox from DB.GetStoreName. On a DB failure the combo is left untouched; on
        ' success it is cleared and kept hidden and disabled unless more than one store exists.
        Dim storeDR As DataRow() = Nothing

        Dim result00 As Integer = DB.GetStoreName(storeDR)
        If result00 = 0 Then
            StoreCodeBox.Items.Clear()
            StoreCodeBox.Enabled = False
            StoreCodeBox.Visible = False
            ' With exactly one store the combo stays hidden, and GetStoreCodeFromComboBox then
            ' finds no matching name and returns 0.
            If Not storeDR Is Nothing AndAlso storeDR.Length > 1 Then
                ' The common-price entry always sits at index 0, so store i in storeDR ends up at
                ' combo index i + 1.
                StoreCodeBox.Items.Add("共通価格")
                For i As Integer = 0 To storeDR.Length - 1
                    StoreCodeBox.Items.Add(storeDR(i).Item("StoreName"))
                Next
                StoreCodeBox.Enabled = True
                StoreCodeBox.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' 店舗コードコンボボックスから値を読み込み
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetStoreCodeFromComboBox() As Integer
        ' Returns -1 when the store list cannot be read or is empty, 0 when the combo text matches
        ' no store name (the common-price entry or a hidden, empty combo), and otherwise the
        ' StoreCode of the first store whose name equals the text, so duplicate names resolve to
        ' the first one.
        Dim retCode As Integer = -1

        Dim storeDR As DataRow() = Nothing
        Dim result00 As Integer = DB.GetStoreName(storeDR)
        If result00 = 0 AndAlso Not storeDR Is Nothing AndAlso storeDR.Length > 0 Then
            retCode = 0
            For i As Integer = 0 To storeDR.Length - 1
                If storeDR(i).Item("StoreName").ToString = StoreCodeBox.Text Then
                    retCode = CInt(storeDR(i).Item("StoreCode"))
                    Exit For
                End If
            Next
        End If
        Return retCode
    End Function


    ''' <summary>
    ''' キャンペーン情報を入力し、タブキーで入れ終わったイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DigitTextBoxC1_PressTab() Handles DigitTextBoxC1.PressPeriod, DigitTextBoxC1.PressTab
        ' Handles both Tab and Period from DigitTextBoxC1 and is also called directly by ShowForm,
        ' F2, Enter and after a successful save. It loads the campaign into the header controls,
        ' ListBox1 and printLine, showing a cancellable progress form while the rows are built.
        WriteStatusBar("キャンペーンコード検索中", Color.Black, 1)
        Dim retCampaignCode As Double = 0

        Double.TryParse(DigitTextBoxC1.Value, retCampaignCode)
        ' Reloads when the code is positive and nothing complete is loaded (editCode 0 or -1) or a
        ' different code is typed. Retyping the code already loaded, say 1001 with editCode 1001,
        ' skips the reload and only shows the "enter a code" status.
        If retCampaignCode > 0 AndAlso (editCode <= 0 OrElse (editCode > 0 AndAlso Not retCampaignCode = editCode)) Then
            printLine = Nothing
            ' Marks the load as unfinished; it only becomes the real code after every step
            ' succeeds, so a failed or cancelled load is retried on the next attempt.
            editCode = -1
            Dim isCancel As Boolean = False
            ' Application.DoEvents lets the progress form paint and register a cancel click; the
            ' cancel flag is checked after the DB read and after each row.
            CalcForm.ShowForm(Me, "処理中", True)
            Application.DoEvents()

            If DB.GetCampaignInfo(retCampaignCode, campaignDR, campaignItemDR) = 0 Then
                Application.DoEvents()
                If Not CalcForm.GetCancelFlag Then
                    ' The list is hidden while it is refilled and shown again below once the load
                    ' finishes or is cancelled.
                    ListBox1.Visible = False
                    ListBox1.Items.Clear()

                    If Not campaignItemDR Is Nothing Then
                        ' ReDim with an upper bound of item count + 3 gives indexes 0 to count +
                        ' 3: four header slots followed by one slot per item at i + 4.
                        ReDim printLine(campaignItemDR.Length + 3)
                        printLine(3) = "  番  号  |商品コード|   商  品  名                 |  ＰＬＵコード |   価  格  | ケース価格|ポイント"
                        Dim goodsDR As DataRow = Nothing
                        For i As Integer = 0 To campaignItemDR.Length - 1
                            ' Items whose goods record cannot be read are left out of both the
                            ' list and printLine, so their printLine slot stays Nothing and the
                            ' list can be shorter than campaignItemDR.
                            If DB.GetGoodsInfo(campaignItemDR(i).Item("GoodsCode").ToString, True, goodsDR) = 0 Then
                                Dim caseP As String = ""
                                ' A missing case price becomes 11 blanks instead of "\0", and
                                ' missing point flags become "0", so every row keeps the same
                                ' column positions.
                                If campaignItemDR(i).Item("CasePrice") Is DBNull.Value Then
                                    caseP = " ".PadLeft(11)
                                Else
                                    caseP = ("\" & CDbl(campaignItemDR(i).Item("CasePrice")).ToString("#,0")).PadLeft(11)
                                End If
                                Dim p As String = ""
                                If campaignItemDR(i).Item("Point") Is DBNull.Value Then
                                    p = "0"
                                Else
                                    p = campaignItemDR(i).Item("Point").ToString
                                End If
                                Dim cp As String = ""
                                If campaignItemDR(i).Item("CasePoint") Is DBNull.Value Then
                                    cp = "0"
                                Else
                                    cp = campaignItemDR(i).Item("CasePoint").ToString
                                End If

                                Dim goodsName As String = ""
                                Dim jan As String = ""
                                ' The JAN shown is JanCode1, falling back to JanCode2, or empty
                                ' when both are missing or no goods row came back.
                                If Not goodsDR Is Nothing Then
                                    If Not goodsDR.Item("GoodsName") Is DBNull.Value Then
                                        goodsName = goodsDR.Item("GoodsName").ToString
                                    End If

                                    If Not goodsDR.Item("JanCode1") Is DBNull.Value Then
                                        jan = goodsDR.Item("JanCode1").ToString
                                    Else
                                        If Not goodsDR.Item("JanCode2") Is DBNull.Value Then
                                            jan = goodsDR.Item("JanCode2").ToString
                                        End If

                                    End If

                                End If

                                ' Row layout every parser in this class relies on: code padded to
                                ' 10 (0-9), "|", name padded to 30 by MyString.PadRight (11-40),
                                ' "|", JAN padded to 15 (42-56), "|", price padded to 11 (58-68),
                                ' "|", case price (70-80), "|", point flag at 82, "|", case point
                                ' flag at 84. The point flags must be one character for the
                                ' offsets to hold.
                                ListBox1.Items.Add(campaignItemDR(i).Item("GoodsCode").ToString.PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & jan.PadLeft(15) & "|" & _
                                            ("\" & CDbl(campaignItemDR(i).Item("Price")).ToString("#,0")).PadLeft(11) & "|" & _
                                              caseP & "|" & p & "|" & cp)
                                ' The printed line is the list row with a 10-wide sequence number
                                ' in front, numbered by position in campaignItemDR, so skipped
                                ' items leave gaps in the numbering.
                                printLine(i + 4) = (i + 1).ToString("0").PadLeft(10) & "|" & campaignItemDR(i).Item("GoodsCode").ToString.PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & jan.PadLeft(15) & "|" & _
                                         ("\" & CDbl(campaignItemDR(i).Item("Price")).ToString("#,0")).PadLeft(11) & "|" & caseP & "|" & p & "|" & cp

                            End If
                            ' Shows progress as "done/total", for example "3/12", and yields so a
                            ' cancel click is seen before the next row is read.
                            CalcForm.SetText((i + 1) & "/" & campaignItemDR.Length)
                            Application.DoEvents()
                            If CalcForm.GetCancelFlag Then
                                isCancel = True
                                Exit For
                            End If

                        Next

                        ' The header controls are filled only after every row is done; a cancel
                        ' skips this block, clears the list and leaves editCode at -1.
                        If Not isCancel Then

                            'キャンペーンコード一覧表示
                            Dim storeCode As Integer = -1
                            ' A null StoreCode stays -1, which clears the combo selection;
                            ' otherwise the stored code is used directly as the combo index, with
                            ' 0 selecting the common-price entry.
                            If Not campaignDR("StoreCode") Is DBNull.Value Then
                                Integer.TryParse(campaignDR("StoreCode").ToString, storeCode)
                            End If
                            If StoreCodeBox.Visible Then
                                StoreCodeBox.SelectedIndex = storeCode
                            End If

                            If Not campaignDR("Disenabled") Is DBNull.Value Then
                                Dim disenabled As Boolean = CBool(campaignDR("Disenabled"))
                            End If

                            TextBoxC2.Text = campaignDR("Caption").ToString


                            If TextBoxC2.Text.TrimEnd() = "" Then
                                printLine(0) = "[" & retCampaignCode & "]"
                            Else
                                printLine(0) = "[" & retCampaignCode & ":" & TextBoxC2.Text.TrimEnd() & "]"
                            End If

                            If campaignDR("StartPeriod") Is DBNull.Value Then
                                DateTimePickerC3.Value = DateTimePicker.MinimumDateTime
                                printLine(1) = "[                ～"
                            Else
                                DateTimePickerC3.Value = CDate(campaignDR("StartPeriod"))
                                printLine(1) = "[" & CDate(campaignDR("StartPeriod")).ToString("yyyy/MM/dd HH:mm") & "～"
                            End If

                            If campaignDR("EndPeriod") Is DBNull.Value Then
                                DateTimePickerC4.Value = DateTimePicker.MaximumDateTime
                                printLine(1) += "                ]"
                            Else
                                DateTimePickerC4.Value = CDate(campaignDR("EndPeriod"))
                                printLine(1) += CDate(campaignDR("EndPeriod")).ToString("yyyy/MM/dd HH:mm") & "]"
                            End If


                            ' In the DayOfWeek mask a cleared bit means the day is selected, the
                            ' inverse of PutCampaignList's XOR against WeekOfDay.All. A null mask
                            ' becomes -1, with every bit set, so no day counts as selected and the
                            ' weekday restriction is shown as off.
                            Dim dayOfWeek As Integer = CInt(IIf(campaignDR("DayOfWeek") Is DBNull.Value, -1, campaignDR("DayOfWeek")))
                            If (dayOfWeek And CircleCalendar.WeekOfDay.Sun) = 0 OrElse (dayOfWeek And CircleCalendar.WeekOfDay.Mon) = 0 OrElse (dayOfWeek And CircleCalendar.WeekOfDay.Tue) = 0 OrElse (dayOfWeek And CircleCalendar.WeekOfDay.Wed) = 0 OrElse (dayOfWeek And CircleCalendar.WeekOfDay.Thi) = 0 OrElse (dayOfWeek And CircleCalendar.WeekOfDay.Fri) = 0 OrElse (dayOfWeek And CircleCalendar.WeekOfDay.Sat) = 0 Then
                                CheckBoxC5.Checked = True
                                CheckBoxC6.Enabled = True
                                CheckBoxC7.Enabled = True
                                CheckBoxC8.Enabled = True
                                CheckBoxC9.Enabled = True
                                CheckBoxC10.Enabled = True
                                CheckBoxC11.Enabled = True
                                CheckBoxC12.Enabled = True

                                ' Each day box mirrors its own bit: checked when that day's bit is
                                ' 0 in the mask.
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

                            ' The daily time window counts as set only when both StartTime and
                            ' EndTime are present; otherwise the pickers go back to the min/max
                            ' sentinels and are disabled.
                            If Not campaignDR("StartTime") Is DBNull.Value AndAlso Not campaignDR("EndTime") Is DBNull.Value Then
                                CheckBoxC13.Checked = True
                                DateTimePickerC14.Enabled = True
                                DateTimePickerC15.Enabled = True
                                DateTimePickerC14.Value = CDate(campaignDR("StartTime"))
                                DateTimePickerC15.Value = CDate(campaignDR("EndTime"))
                            Else
                                CheckBoxC13.Checked = False
                                DateTimePickerC14.Value = DateTimePicker.MinimumDateTime
                                DateTimePickerC14.Enabled = False
                                DateTimePickerC15.Value = DateTimePicker.MaximumDateTime
                                DateTimePickerC15.Enabled = False

                            End If


                            ' Selecting the first row fires ListBox1_SelectedIndexChanged, which
                            ' fills the item editors from that row.
                            If ListBox1.Items.Count > 0 Then
                                ListBox1.SelectedIndex = 0
                            End If

                            ' Setting editCode and enabling F11 must come last: filling the
                            ' controls above raises the change handlers that disable F11, and only
                            ' a complete load may mark the code as loaded.
                            editCode = retCampaignCode
                            PutF11Enabled(True)
                        Else
                            ' A cancelled load leaves the list empty, and printLine only partly
                            ' filled.
                            ListBox1.Items.Clear()
                        End If
                    End If
                    ListBox1.Visible = True
                    WriteStatusBar("キャンペーンコード検索完了", Color.Black, 1)
                End If

            Else
                ' A DB failure leaves editCode at -1 and the previous list contents untouched.
                WriteStatusBar("キャンペーンコード検索失敗", Color.Black, 1)
            End If
            CalcForm.CloseForm()
        Else
            WriteStatusBar("キャンペーンコードを入力してください", Color.Black, 1)
        End If

        ' Focus goes back to the code box on every path so the next code can be typed at once.
        DigitTextBoxC1.Select()
        DigitTextBoxC1.Focus()

    End Sub


    ''' <summary>
    ''' キャンペーン情報を登録
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PutCampaignList()
        ' Gathers the header from the controls and one entry per ListBox1 row, in display order,
        ' and saves them through DB.AddCampaignInfo; the five arrays stay Nothing when the list is
        ' empty.
        Dim caseCodeList As Double() = Nothing
        Dim censOpeList As Integer() = Nothing
        Dim casePriceList As Double() = Nothing
        Dim cultureOpeList As Integer() = Nothing
        Dim picturePriceList As Double() = Nothing

        Dim retCampaignCode As Double = 0

        ' -1, 0 or a real store code as described in GetStoreCodeFromComboBox.
        Dim retStoreCode As Integer = GetStoreCodeFromComboBox()

        'キャンペーンコード一覧項目
        Dim startPeriod As New DateTime(DateTimePickerC3.Value.Year, DateTimePickerC3.Value.Month, DateTimePickerC3.Value.Day, DateTimePickerC3.Value.Hour, DateTimePickerC3.Value.Minute, 0)
        Dim endPeriod As New DateTime(DateTimePickerC4.Value.Year, DateTimePickerC4.Value.Month, DateTimePickerC4.Value.Day, DateTimePickerC4.Value.Hour, DateTimePickerC4.Value.Minute, 0)
        ' -1 means no weekday restriction and is kept when CheckBoxC5 is unchecked; the load
        ' routine reads -1 back as "restriction off".
        Dim weekDay As Integer = -1
        Dim startTime As New DateTime
        Dim endTime As New DateTime

        ' Starts from WeekOfDay.All and XORs out each checked day, so a checked day becomes a 0
        ' bit, which is how the load routine recognises it; checking only Monday stores All Xor
        ' Mon.
        If CheckBoxC5.Checked Then
            weekDay = CircleCalendar.WeekOfDay.All
            If CheckBoxC6.Checked Then
                weekDay = weekDay Xor CircleCalendar.WeekOfDay.Sun
            End If
            If CheckBoxC7.Checked Then
                weekDay = weekDay Xor CircleCalendar.WeekOfDay.Mon
            End If
            If CheckBoxC8.Checked Then
                weekDay = weekDay Xor CircleCalendar.WeekOfDay.Tue
            End If
            If CheckBoxC9.Checked Then
                weekDay = weekDay Xor CircleCalendar.WeekOfDay.Wed
            End If
            If CheckBoxC10.Checked Then
                weekDay = weekDay Xor CircleCalendar.WeekOfDay.Thi
            End If
            If CheckBoxC11.Checked Then
                weekDay = weekDay Xor CircleCalendar.WeekOfDay.Fri
            End If
            If CheckBoxC12.Checked Then
                weekDay = weekDay Xor CircleCalendar.WeekOfDay.Sat

            End If
        End If

        ' With the time window off, both times keep the default DateTime value instead of the
        ' picker sentinels.
        If CheckBoxC13.Checked Then
            startTime = DateTimePickerC14.Value
            endTime = DateTimePickerC15.Value
        End If

        Dim comment As String = TextBoxC2.Text

        ' The code must parse as a number; an empty or non-numeric box only shows the prompt.
        If Double.TryParse(DigitTextBoxC1.Value, retCampaignCode) Then
            ' An existing campaign is replaced only after the user confirms; a new code is saved
            ' without asking.
            If Not DB.ExistsCampaignInfo(retCampaignCode) OrElse MsgBoxForm.ShowBox(Me, "キャンペーン登録", "上書きしますか？", "はい", "いいえ", 0, 0) = 1 Then

                'キャンペーンコード明細一覧項目
                If ListBox1.Items.Count > 0 Then
                    ' The arrays are sized to the row count so that index i always matches row i.
                    ReDim caseCodeList(ListBox1.Items.Count - 1)
                    ReDim casePriceList(ListBox1.Items.Count - 1)
                    ReDim picturePriceList(ListBox1.Items.Count - 1)
                    ReDim cultureOpeList(ListBox1.Items.Count - 1)
                    ReDim censOpeList(ListBox1.Items.Count - 1)

                    For i As Integer = 0 To ListBox1.Items.Count - 1
                        ' Each array takes one column of the row: the first 10 characters (goods
                        ' code) into caseCodeList, offset 58 (price) into casePriceList, offset 70
                        ' (case price) into picturePriceList, offset 82 into cultureOpeList and
                        ' offset 84 into censOpeList. A blank price column parses as 0.
                        Double.TryParse(ListBox1.Items.Item(i).ToString.Substring(0, 10), caseCodeList(i))
                        Double.TryParse(MyString.SubString(ListBox1.Items.Item(i).ToString(), 58, 11).Replace("\", ""), casePriceList(i))
                        Double.TryParse(MyString.SubString(ListBox1.Items.Item(i).ToString(), 70, 11).Replace("\", ""), picturePriceList(i))
                        Integer.TryParse(MyString.SubString(ListBox1.Items.Item(i).ToString(), 82, 1), cultureOpeList(i))
                        Integer.TryParse(MyString.SubString(ListBox1.Items.Item(i).ToString(), 84, 1), censOpeList(i))
                    Next
                End If

                ' 0 means the save succeeded; anything else keeps the form as it is with a failure
                ' message.
                If DB.AddCampaignInfo(retCampaignCode, retStoreCode, startPeriod, endPeriod, weekDay, startTime, endTime, comment, _
                                       caseCodeList, casePriceList, picturePriceList, cultureOpeList, censOpeList) = 0 Then
                    ' Stores a new version after a save, a 14-digit number from the current local
                    ' time in yyyyMMddHHmmss form, converted to Double.
                    DB.PutVersion(versionType, CDbl(Now.ToString("yyyyMMddHHmmss")))
                    WriteStatusBar("キャンペーン登録完了", Color.Black, 1)
                    MsgBoxForm.ShowBox(Me, "キャンペーン登録", "キャンペーン登録完了", "了解", 0, 0)
                    ' editCode is reset to 0 so the reload below runs even though the code has not
                    ' changed, showing what was stored and rebuilding the print buffer.
                    editCode = 0
                    DigitTextBoxC1_PressTab()
                Else
                    WriteStatusBar("キャンペーン登録失敗", Color.Black, 1)
                    MsgBoxForm.ShowBox(Me, "キャンペーン登録", "キャンペーン登録失敗", "了解", 0, 0)
                End If

            End If
        Else
            WriteStatusBar("キャンペーンコードを入力してください", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "キャンペーン登録", "キャンペーンコードを入力してください", "了解", 0, 0)
        End If
    End Sub
    ''' <summary>
    ''' ListBox1でカーソルが動いた時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        ' Copies the selected row into the item editors, or clears them when nothing is selected,
        ' so SetCampaignPrice and SetCampaignCasePrice always work on the row currently selected.
        If Not ListBox1.SelectedIndex < 0 Then

            Dim ind As Integer = ListBox1.SelectedIndex

            Dim dCode As Double = 0

            ' The editors are filled only when the first 10 characters parse as a code; otherwise
            ' they keep their previous contents.
            If Double.TryParse(ListBox1.SelectedItem.ToString.Substring(0, 10), dCode) Then
                DigitTextBox11.Value = dCode.ToString

                TextBox3.Text = MyString.SubString(ListBox1.SelectedItem.ToString(), 11, 30).Trim(" "c)

                DigitTextBox12.Value = MyString.SubString(ListBox1.SelectedItem.ToString(), 42, 15)

                Dim caspr As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 58, 11).Replace("\", ""), caspr)
                CampaignPriceBox.Value = caspr.ToString

                Dim ca_pr As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 70, 11).Replace("\", ""), ca_pr)
                CampaignCasePriceBox.Value = ca_pr.ToString

                Dim cp As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 82, 1), cp)
                ' A flag of 2 checks the box and any other digit clears it; SetCampaignPrice and
                ' SetCampaignCasePrice write back 2 or 0, so other flag values are turned into 0
                ' once a row is edited.
                If cp = 2 Then
                    PointCheckBox.Checked = True
                Else
                    PointCheckBox.Checked = False
                End If

                Dim cp2 As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 84, 1), cp2)
                If cp2 = 2 Then
                    CasePointCheckBox.Checked = True
                Else
                    CasePointCheckBox.Checked = False
                End If
            End If
        Else
            ' Cleared editors also stop SetCampaignPrice and SetCampaignCasePrice, which need a
            ' code in DigitTextBox11.
            DigitTextBox11.Value = ""
            TextBox3.Text = ""
            DigitTextBox12.Value = ""
            CampaignPriceBox.Value = ""
            CampaignCasePriceBox.Value = ""
            PointCheckBox.Checked = False
            CasePointCheckBox.Checked = False

        End If
    End Sub
    Private Sub ButtonLabel1_Click(sender As Object, e As System.EventArgs) Handles ButtonLabel1.Click
        UpButtonClick()

    End Sub
    ''' <summary>
    ''' Swaps the selected row with the one above and keeps it selected; the first row or no
    ''' selection does nothing. The new order is the order PutCampaignList saves.
    ''' </summary>
    Private Sub UpButtonClick()
        Dim ind As Integer = ListBox1.SelectedIndex

        If ind > 0 Then
            Dim chgInd As Integer = ind - 1
            Dim v As Object = ListBox1.Items.Item(chgInd)
            ListBox1.Items.Item(chgInd) = ListBox1.Items.Item(ind)
            ListBox1.Items.Item(ind) = v

            ListBox1.SelectedIndex = chgInd

            PutF11Enabled(False)
        End If

    End Sub
    Private Sub ButtonLabel2_Click(sender As Object, e As System.EventArgs) Handles ButtonLabel2.Click
        DownButtonClick()
    End Sub
    ''' <summary>
    ''' Swaps the selected row with the one below and keeps it selected; row order changes what is
    ''' saved, so printing is disabled.
    ''' </summary>
    Private Sub DownButtonClick()
        Dim ind As Integer = ListBox1.SelectedIndex

        ' Does nothing when nothing is selected or the last row is selected.
        If ind <> -1 AndAlso ind < ListBox1.Items.Count - 1 Then
            Dim chgInd As Integer = ind + 1

            Dim v As Object = ListBox1.Items.Item(chgInd)
            ListBox1.Items.Item(chgInd) = ListBox1.Items.Item(ind)
            ListBox1.Items.Item(ind) = v

            ListBox1.SelectedIndex = chgInd

            PutF11Enabled(False)
        End If

    End Sub

    Private Sub ButtonLabel4_Click(sender As Object, e As System.EventArgs) Handles ButtonLabel4.Click
        SetCampaignPrice()

    End Sub

    ''' <summary>
    ''' Rewrites the selected row with the price from CampaignPriceBox and both point flags from the
    ''' check boxes. Requires a selected row, which a non-empty DigitTextBox11 implies because the
    ''' selection handler clears it otherwise.
    ''' </summary>
    Private Sub SetCampaignPrice()
        If Not DigitTextBox11.Value Is Nothing AndAlso DigitTextBox11.Value.Length > 0 Then

            Dim caseCode As Double = 0
            If Double.TryParse(DigitTextBox11.Value, caseCode) AndAlso caseCode > 0 Then
                Dim name As String = TextBox3.Text
                Dim janCode As String = DigitTextBox12.Value
                Dim price As Double = 0
                ' The current price and case price are read from the row itself, not from the
                ' editors, so the case price is written back unchanged.
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 58, 11).Replace("\", ""), price)
                Dim caseP As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 70, 11).Replace("\", ""), caseP)
                Dim p1 As Integer = 0
                If PointCheckBox.Checked Then
                    p1 = 2
                End If
                Dim cp1 As Integer = 0
                If CasePointCheckBox.Checked Then
                    cp1 = 2
                End If
                Dim oldP1 As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 82, 1), oldP1)

                If Not CampaignPriceBox.Value Is Nothing AndAlso CampaignPriceBox.Value.Length > 0 Then
                    Dim campaignPrice As Double = 0
                    ' Leaves without change when the price box does not parse or holds the row's
                    ' current price and the point flag is unchanged. Changing 1,200 to 1,100
                    ' rewrites the row; leaving 1,200 but ticking PointCheckBox rewrites it too,
                    ' and if the box does not parse in that case the price is written as 0.
                    If Not (Double.TryParse(CampaignPriceBox.Value, campaignPrice) AndAlso Not price = campaignPrice) AndAlso p1 = oldP1 Then
                        Exit Sub
                    End If
                    PutF11Enabled(False)
                    price = campaignPrice
                    Dim ind As Integer = ListBox1.SelectedIndex
                    ' The row is replaced by removing and inserting at the same index, then
                    ' reselected, which refreshes the editors from the new row.
                    ListBox1.Items.RemoveAt(ind)

                    ListBox1.Items.Insert(ind, _
                                          caseCode.ToString.PadLeft(10) & "|" & MyString.PadRight(name, 30) & "|" & janCode.PadLeft(15) & "|" & ("\" & price.ToString("#,0")).PadLeft(11) & "|" & _
                                          ("\" & caseP.ToString("#,0")).PadLeft(11) & "|" & p1 & "|" & cp1)

                    ListBox1.SelectedIndex = ind
                End If

            End If
        End If
    End Sub
    Private Sub ButtonLabel6_Click(sender As System.Object, e As System.EventArgs) Handles ButtonLabel6.Click
        SetCampaignCasePrice()
    End Sub
    ''' <summary>
    ''' Same procedure as SetCampaignPrice but for the case-price column: the row's price is kept,
    ''' the case price comes from CampaignCasePriceBox, and the early exit compares against the case
    ''' point flag at offset 84.
    ''' </summary>
    Private Sub SetCampaignCasePrice()
        If Not DigitTextBox11.Value Is Nothing AndAlso DigitTextBox11.Value.Length > 0 Then

            Dim caseCode As Double = 0
            If Double.TryParse(DigitTextBox11.Value, caseCode) AndAlso caseCode > 0 Then
                Dim name As String = TextBox3.Text
                Dim janCode As String = DigitTextBox12.Value
                Dim price As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 58, 11).Replace("\", ""), price)
                Dim caseP As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 70, 11).Replace("\", ""), caseP)
                Dim p1 As Integer = 0
                If PointCheckBox.Checked Then
                    p1 = 2
                End If
                Dim cp1 As Integer = 0
                If CasePointCheckBox.Checked Then
                    cp1 = 2
                End If

                Dim oldCP1 As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 84, 1), oldCP1)

                If Not CampaignCasePriceBox.Value Is Nothing AndAlso CampaignCasePriceBox.Value.Length > 0 Then
                    Dim campaignCasePrice As Double = 0
                    ' Leaves without change unless the case price box parses to a different value
                    ' or the case point flag changed; a changed flag with an unparseable box
                    ' writes a case price of 0.
                    If Not (Double.TryParse(CampaignCasePriceBox.Value, campaignCasePrice) AndAlso Not caseP = campaignCasePrice) AndAlso cp1 = oldCP1 Then
                        Exit Sub
                    End If
                    PutF11Enabled(False)
                    caseP = campaignCasePrice
                    Dim ind As Integer = ListBox1.SelectedIndex
                    ListBox1.Items.RemoveAt(ind)

                    ListBox1.Items.Insert(ind, _
                                          caseCode.ToString.PadLeft(10) & "|" & MyString.PadRight(name, 30) & "|" & janCode.PadLeft(15) & "|" & ("\" & price.ToString("#,0")).PadLeft(11) & "|" & _
                                          ("\" & caseP.ToString("#,0")).PadLeft(11) & "|" & p1 & "|" & cp1)

                    ListBox1.SelectedIndex = ind
                End If

            End If
        End If
    End Sub
    Private Sub ButtonLabel5_Click(sender As Object, e As System.EventArgs) Handles ButtonLabel5.Click

        AddGoods()
    End Sub

    ''' <summary>
    ''' Lets the user pick several goods from SearchGoodsForm and inserts them, in the returned
    ''' order, directly below the selected row, or at the top when nothing is selected, using the
    ''' goods master's current prices and point value.
    ''' </summary>
    Private Sub AddGoods()
        Dim goodsCode As Double() = Nothing
        If SearchGoodsForm.ShowForm(Me, goodsCode, Windows.Forms.SelectionMode.MultiSimple, -1, -1) = 0 Then
            If Not goodsCode Is Nothing AndAlso goodsCode.Length > 0 Then
                Dim goodsDR As DataRow = Nothing
                ' With the selection at index 2 and three codes picked, rows go to 3, 4 and 5, and
                ' the selection ends on 5.
                Dim ind As Integer = ListBox1.SelectedIndex
                PutF11Enabled(False)
                For i As Integer = 0 To goodsCode.Length - 1
                    If DB.GetGoodsInfo(goodsCode(i).ToString, True, goodsDR) = 0 Then
                        ' A null CasePrice is set to 0 in the returned goods row before
                        ' formatting, so a new row shows "\0" where a loaded row would show
                        ' blanks.
                        If goodsDR.Item("CasePrice") Is DBNull.Value Then
                            goodsDR.Item("CasePrice") = 0
                        End If
                        ' Built in the same layout as the load routine, except that only JanCode1
                        ' is used and both point flags take the goods' Point value, "0" when null.
                        ListBox1.Items.Insert(ind + 1 + i, goodsDR.Item("GoodsCode").ToString.PadLeft(10) & "|" & MyString.PadRight(goodsDR.Item("GoodsName").ToString, 30) & "|" & goodsDR.Item("JanCode1").ToString.PadLeft(15) & "|" & _
                                       ("\" & CDbl(goodsDR.Item("Price")).ToString("#,0")).PadLeft(11) & "|" & ("\" & CDbl(goodsDR.Item("CasePrice")).ToString("#,0")).PadLeft(11) & "|" & _
                         IIf(goodsDR.Item("Point") Is DBNull.Value, "0", goodsDR.Item("Point")).ToString & "|" & IIf(goodsDR.Item("Point") Is DBNull.Value, "0", goodsDR.Item("Point")).ToString)
                        ListBox1.SelectedIndex = ind + 1 + i
                    End If

                Next
            End If

        End If
        ListBox1.Select()
        ListBox1.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the selected row and selects the row now at the same index, or the previous row when
    ''' the last one was removed; removing 4 from 5 rows selects 3, and removing the only row sets
    ''' -1, which clears the editors.
    ''' </summary>
    Private Sub ButtonLabel3_Click(sender As Object, e As System.EventArgs) Handles ButtonLabel3.Click
        Dim ind As Integer = ListBox1.SelectedIndex

        If ind >= 0 Then
            ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
            If ind >= ListBox1.Items.Count Then
                '最後の行を削除するとき
                ListBox1.SelectedIndex = ind - 1
            Else
                If Not ListBox1.Items.Count = 0 Then
                    ListBox1.SelectedIndex = ind

                End If
            End If
            PutF11Enabled(False)
        End If

    End Sub


    ''' <summary>
    ''' Enter in the price box applies the price and moves on to the case-price box.
    ''' </summary>
    Private Sub CampaignPriceBox_PressEnter() Handles CampaignPriceBox.PressEnter
        SetCampaignPrice()
        CampaignCasePriceBox.Select()
        CampaignCasePriceBox.Focus()
    End Sub

    ''' <summary>
    ''' Enter in the case-price box applies it and returns to the list for the next row.
    ''' </summary>
    Private Sub CampaignCasePriceBox_PressEnter() Handles CampaignCasePriceBox.PressEnter
        SetCampaignCasePrice()
        ListBox1.Select()
        ListBox1.Focus()
    End Sub

    ''' <summary>
    ''' Checking CheckBoxC5 enables the seven day boxes; unchecking disables and clears them, which
    ''' PutCampaignList saves as -1.
    ''' </summary>
    Private Sub CheckBoxC5_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBoxC5.CheckedChanged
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
    ''' Turning the time window on starts both pickers at the current time; turning it off restores
    ''' the min/max sentinels.
    ''' </summary>
    Private Sub CheckBoxC13_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBoxC13.CheckedChanged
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
    ''' Enter in the code box goes straight to the navigation step with type 1, which loads the
    ''' campaign and moves focus on.
    ''' </summary>
    Private Sub DigitTextBoxC1_PressEnter() Handles DigitTextBoxC1.PressEnter
        InputBox_KeyPress(1)

    End Sub

    ''' <summary>
    ''' Each key handler passes the position of its control in the Enter-key order, 1 to 17, to
    ''' InputBox_KeyPress.
    ''' </summary>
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

    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        InputBox_KeyPress(17, e)
    End Sub

    ''' <summary>
    ''' Shift+Up and Shift+Down move the selected row up or down like the arrow buttons.
    ''' </summary>
    Private Sub InputBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.Shift AndAlso e.KeyCode = Keys.Up Then
            UpButtonClick()
        ElseIf e.Shift AndAlso e.KeyCode = Keys.Down Then
            DownButtonClick()
        End If
    End Sub

    ''' <summary>
    ''' Enter and Escape are marked handled so the control does not process them itself;
    ''' ChrW(Keys.Enter) is the carriage-return character. Only Enter moves focus, Escape is simply
    ''' swallowed.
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
    ''' Moves focus from the control numbered type to the next one, or to the previous one when
    ''' ShiftKey is set: code, store (if enabled), caption, start, end, weekday switch, the seven
    ''' days (if enabled), time switch, both times (if enabled), list, then the price box.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)
        ' For the code box Enter first loads the campaign; with ShiftKey set nothing happens
        ' because there is no earlier field.
        If type = 1 Then
            If Not ShiftKey Then
                DigitTextBoxC1_PressTab()

                If StoreCodeBox.Enabled Then
                    StoreCodeBox.Select()
                    StoreCodeBox.Focus()
                Else
                    TextBoxC2.Select()
                    TextBoxC2.Focus()

                End If
            End If
        ElseIf type = 2 Then
            If Not ShiftKey Then

                TextBoxC2.Select()
                TextBoxC2.Focus()


            Else
                DigitTextBoxC1.Select()
                DigitTextBoxC1.Focus()
            End If
        ElseIf type = 3 Then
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
        ElseIf type = 4 Then
            If Not ShiftKey Then
                DateTimePickerC4.Select()
                DateTimePickerC4.Focus()
            Else
                TextBoxC2.Select()
                TextBoxC2.Focus()
            End If
        ElseIf type = 5 Then
            If Not ShiftKey Then
                CheckBoxC5.Select()
                CheckBoxC5.Focus()
            Else
                DateTimePickerC3.Select()
                DateTimePickerC3.Focus()
            End If
        ElseIf type = 6 Then
            ' Going forward from the weekday switch skips the day boxes when they are disabled and
            ' goes straight to the time-window switch.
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
        ElseIf type = 7 Then
            If Not ShiftKey Then

                CheckBoxC7.Select()
                CheckBoxC7.Focus()

            Else
                CheckBoxC5.Select()
                CheckBoxC5.Focus()
            End If
        ElseIf type = 8 Then
            If Not ShiftKey Then
                CheckBoxC8.Select()
                CheckBoxC8.Focus()
            Else
                CheckBoxC6.Select()
                CheckBoxC6.Focus()
            End If
        ElseIf type = 9 Then
            If Not ShiftKey Then

                CheckBoxC9.Select()
                CheckBoxC9.Focus()

            Else
                CheckBoxC7.Select()
                CheckBoxC7.Focus()
            End If
        ElseIf type = 10 Then
            If Not ShiftKey Then
                CheckBoxC10.Select()
                CheckBoxC10.Focus()

            Else
                CheckBoxC8.Select()
                CheckBoxC8.Focus()
            End If
        ElseIf type = 11 Then
            If Not ShiftKey Then
                CheckBoxC11.Select()
                CheckBoxC11.Focus()
            Else
                CheckBoxC9.Select()
                CheckBoxC9.Focus()
            End If
        ElseIf type = 12 Then
            If Not ShiftKey Then

                CheckBoxC12.Select()
                CheckBoxC12.Focus()

            Else
                CheckBoxC10.Select()
                CheckBoxC10.Focus()
            End If
        ElseIf type = 13 Then
            If Not ShiftKey Then
                CheckBoxC13.Select()
                CheckBoxC13.Focus()

            Else
                CheckBoxC11.Select()
                CheckBoxC11.Focus()
            End If
        ElseIf type = 14 Then
            ' Forward goes to the start time only when the window is on, otherwise to the list;
            ' backward returns to Saturday or, with the day boxes disabled, to the weekday switch.
            If Not ShiftKey Then
                If CheckBoxC13.Checked Then
                    DateTimePickerC14.Select()
                    DateTimePickerC14.Focus()
                Else
                    ListBox1.Select()
                    ListBox1.Focus()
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
        ElseIf type = 15 Then
            If Not ShiftKey Then

                DateTimePickerC15.Select()
                DateTimePickerC15.Focus()

            Else
                CheckBoxC13.Select()
                CheckBoxC13.Focus()
            End If

        ElseIf type = 16 Then

            If Not ShiftKey Then
                ListBox1.Select()
                ListBox1.Focus()
            Else
                DateTimePickerC14.Select()
                DateTimePickerC14.Focus()
            End If
        ElseIf type = 17 Then

            ' Enter on the list moves to the price box so the selected row can be edited; backward
            ' lands on the end time or the time switch.
            If Not ShiftKey Then
                CampaignPriceBox.Select()
                CampaignPriceBox.Focus()

            Else
                If CheckBoxC13.Checked Then
                    DateTimePickerC15.Select()
                    DateTimePickerC15.Focus()
                Else
                    CheckBoxC13.Select()
                    CheckBoxC13.Focus()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Any period or time change makes the print buffer stale, so printing stays off until the next
    ''' complete load.
    ''' </summary>
    Private Sub DateTimePicker_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DateTimePickerC3.ValueChanged, DateTimePickerC4.ValueChanged, DateTimePickerC14.ValueChanged, DateTimePickerC15.ValueChanged
        PutF11Enabled(False)
    End Sub

    ''' <summary>
    ''' Any single day change also disables printing, for the same reason as the date pickers.
    ''' </summary>
    Private Sub CheckBoxC12_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBoxC6.CheckedChanged, CheckBoxC7.CheckedChanged, CheckBoxC8.CheckedChanged, CheckBoxC9.CheckedChanged, CheckBoxC10.CheckedChanged, CheckBoxC11.CheckedChanged, CheckBoxC12.CheckedChanged
        PutF11Enabled(False)
    End Sub

    Private Sub TextBoxC2_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBoxC2.TextChanged
        PutF11Enabled(False)
    End Sub

    ''' <summary>
    ''' Cancels printing on the configured sale-slip printer through PrinterSub.PrnCanSub.
    ''' </summary>
    Private Sub PrintCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintCancelButtonLabel.Click
        PrinterSub.PrnCanSub(Me, Config.GetOutSaleSlipPrinter)

    End Sub
End Class
