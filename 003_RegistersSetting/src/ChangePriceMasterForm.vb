' Edits a campaign price-change record: a numeric code, an optional store, a caption, a start date
' and time, and a list of goods. Each goods row holds a campaign price, a case price,
' point-exclusion marks, a tax type and a delete mark. Entering a code loads the record from DB
' into ListBox1 as fixed-width text rows and into printLine for printing. Every later edit (add,
' remove, reorder, per-row changes, bulk arithmetic) rewrites those text rows, and
' PutChangePriceList parses them back by column position and saves them through
' DB.AddChangePriceInfo. LoadInit reads the version for versionType and calls
' SetEditOnStoreCodeRegCode; only when both return 0 is F10 registration enabled, otherwise the
' form runs in read mode. Saves, deletes and clearing the executed date stamp a new version, and
' row, caption and date edits disable F11 so that only a freshly loaded or saved record is
' printed.
Option Explicit On

Public Class ChangePriceMasterForm

#Region " 定数・変数"

    ''' <summary>
    ''' Version key used by GetVersion, PutVersion and the edit-mode calls; every successful save,
    ''' delete and action-day clear stamps a new yyyyMMddHHmmss value under it. All fields here are
    ''' Shared, so they keep their values between showings of the form.
    ''' </summary>
    Private Shared ReadOnly versionType As Integer = 12

    ''' <summary>
    ''' Passed to SetEditOnStoreCodeRegCode together with editRegCode, and shown in the read-mode
    ''' status text as store-reg followed by both return codes, e.g. "読取モード - 3-2(0,1)".
    ''' </summary>
    Private Shared editStoreCode As Integer = 0
    Private Shared editRegCode As Integer = 0

    ''' <summary>印字する行を表す配列</summary>
    ''' <remarks></remarks>
    Private Shared printLine() As String = Nothing
    '出力していないコード
    Private Shared editCode As Double = 0.0#

    ''キャンペーン変更価格情報
    Private Shared changePriceDR As DataRow = Nothing
    ''キャンペーン変更価格情報（商品）
    Private Shared changePriceItemDR As DataRow() = Nothing


#End Region

#Region " フォームの開閉"

    ''' <summary>
    ''' フォームを表示します
    ''' </summary>
    ''' <param name="mainForm">親フォーム</param>
    ''' <remarks></remarks>
    Public Sub ShowForm(ByVal mainForm As System.Windows.Forms.Form)

        '通常のすべてのフォームの表示の時
        PutCloseNotify(True)

        ''ステータスバー
        WriteStatusBar(" ", System.Drawing.Color.Black, 1)
        WriteStatusBar(" ", System.Drawing.Color.Black, 2)

        ''印刷
        printLine = Nothing
        ' editCode holds the code whose rows are currently loaded. Resetting it to 0 here means
        ' the PressTab call below reloads the record if the code box still holds a positive code
        ' from an earlier showing.
        editCode = 0.0#
        ' Rebuilds the store combo before any load, because the load writes a store index into it.
        SetStore()
        ' Changing the date raises DateTimePicker_ValueChanged, which disables F11; the load below
        ' re-enables it only if a record is loaded.
        DateTimePickerC3.Value = Now
        ListBox1.Items.Clear()

        Label3.Text = ""

        Label2.Text = ""
        ToolTip1.SetToolTip(Label2, Nothing)

        ' Loads the record for the code box's current value, or only prompts for a code when the
        ' value is empty or not positive.
        DigitTextBoxC1_PressTab()
        DigitTextBoxC1.Select()
        Me.ActiveControl = DigitTextBoxC1

        Me.Show()

    End Sub

    ''' <summary>
    ''' ロード動作を行います
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub LoadInit()
        Dim ret As Integer = 0
        Try

            Call SetInitial(False)

            ' F2 opens the code picker, F3 adds goods, F6 applies bulk arithmetic, F9 deletes and
            ' F10 registers; F11 printing starts disabled until a record has been loaded.
            PutF2Text("リスト選択")
            PutF2Enabled(True)

            PutF3Text("商品追加")
            PutF3Enabled(True)

            '店舗サーバのみ有効
            If Config.GetConnectAddress() = Config.GetWaitAddress() Then
                ' F4 is labelled and enabled only when the connect address equals the wait
                ' address, so taking over edit mode is offered on that machine alone.
                PutF4Text("編集モード移行")
                PutF4Enabled(True)
            End If

            PutF6Text("全体変更...")
            PutF6Enabled(True)

            PutF9Text("削除")
            PutF9Enabled(True)

            PutF10Text("登録")
            PutF10Enabled(True)

            PutF11Text("印刷")
            PutF11Enabled(False)

            PutF12Text("閉じる")

            ' verget and ComEditRegCode start at -10, so a skipped call still reads as non-zero
            ' and leads to read mode.
            Dim newVersion As Double = 0.0#
            Dim verget As Integer = -10
            ''サーバでない場合
            verget = DB.GetVersion(versionType, newVersion)

            Dim ComEditRegCode As Integer = -10
            If verget = 0 Then
                ' Called only when the version read succeeded; the store and terminal numbers from
                ' Config identify this terminal.
                ComEditRegCode = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, newVersion, CInt(Config.GetStoreNo()), CInt(Config.GetTerminalNo()), editStoreCode, editRegCode)
            End If

            ''編集モードへ移行
            If verget = 0 AndAlso ComEditRegCode = 0 Then
                ' Edit mode needs both calls to return 0. Any other pair, e.g. (0,1), turns the
                ' title red, disables F10 and explains that only reading is possible.
                Me.WriteStatusBar("編集モード", System.Drawing.Color.Black, 2)
                Me.TitleColor = System.Drawing.SystemColors.ControlText
                Me.PutF10Enabled(True)
            Else
                Me.WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & "(" & verget & "," & ComEditRegCode & ")", System.Drawing.Color.Red, 2)
                Me.TitleColor = System.Drawing.Color.Red
                Me.PutF10Enabled(False)
                MsgBoxForm.ShowBox(Me, "読み取りモード", "参照などの読み取りはできますが" & vbCrLf & "登録などの更新作業はできません。" & vbCrLf & vbCrLf & "＊サーバにて「編集モード移行 F4」で解除できます。", "了解", MsgBoxIcon.Information, MsgBoxDefaultButton.Button1)
            End If

        Catch ex As Exception
            ' Any exception during setup marks failure, and the form closes itself after the Try
            ' block.
            ret = 1
        End Try

        If ret <> 0 Then
            Me.CloseForm()
        End If
    End Sub

    ''' <summary>
    ''' Calls SetEditOffStoreCodeRegCode for versionType with this terminal's store and terminal
    ''' numbers; its return value is not acted on.
    ''' </summary>
    Protected Overrides Sub Unload()
        'サーバのみ１回発行
        If SendComEditStoreCodeRegCode.SetEditOffStoreCodeRegCode(versionType, CInt(Config.GetStoreNo()), CInt(Config.GetTerminalNo())) = 0 Then
        End If
    End Sub

#End Region

#Region " ボタン制御"

    Protected Overrides Sub F1Button_Click()

    End Sub

    Protected Overrides Sub F2Button_Click()

        Dim changePriceCode As Double = 0
        ' SelectChangePriceCodeForm returns 0 when a code was picked. The code is written into the
        ' code box and loaded as if Tab had been pressed.
        If SelectChangePriceCodeForm.ShowForm(Me, changePriceCode) = 0 Then
            DigitTextBoxC1.Value = changePriceCode.ToString()
            DigitTextBoxC1_PressTab()
        End If

    End Sub

    Protected Overrides Sub F3Button_Click()
        AddGoods()

    End Sub

    Protected Overrides Sub F4Button_Click()

        ' F4 stays disabled while the dialog and DB calls run, and is re-enabled at the end
        ' whatever the answer.
        PutF4Enabled(False)
        If MsgBoxForm.ShowBox(Me, "編集モード", "編集モードへ移行しますか？", "移行", "取消", MsgBoxIcon.None, MsgBoxDefaultButton.Button1) = MsgBoxResult.Yes Then

            ' Resets the stored edit holder for versionType to 0/0 before repeating the same
            ' version read and SetEditOnStoreCodeRegCode sequence as LoadInit, which lets this
            ' terminal pass the edit-mode check.
            DB.PutEditStoreCodeRegCode(versionType, 0, 0)

            Dim newVersion As Double = 0.0#

            Dim verget As Integer = -10
            ''サーバでない場合
            verget = DB.GetVersion(versionType, newVersion)

            Dim ComEditRegCode As Integer = -10
            If verget = 0 Then
                ComEditRegCode = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, newVersion, CInt(Config.GetStoreNo()), CInt(Config.GetTerminalNo()), editStoreCode, editRegCode)
            End If

            ''編集モードへ移行
            If verget = 0 AndAlso ComEditRegCode = 0 Then
                Me.WriteStatusBar("編集モード", System.Drawing.Color.Black, 2)
                Me.TitleColor = System.Drawing.SystemColors.ControlText
                Me.PutF10Enabled(True)
            Else
                Me.WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & "(" & verget & "," & ComEditRegCode & ")", System.Drawing.Color.Red, 2)
                Me.TitleColor = System.Drawing.Color.Red
                Me.PutF10Enabled(False)
            End If
            ' The completion box is shown whether edit or read mode resulted; the status bar and
            ' title colour tell which.
            MsgBoxForm.ShowBox(Me, "編集モード", "完了しました", "了解", MsgBoxIcon.None, MsgBoxDefaultButton.Button1)

        End If
        PutF4Enabled(True)

    End Sub


    Protected Overrides Sub F5Button_Click()


    End Sub

    ''' <summary>
    ''' F6ボタンをクリックされた時の動作を行います
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F6Button_Click()

        ' Defaults passed to SetOperationForm are add, operand 0, round -1 and tax -1. After the
        ' dialog returns 0 they hold the user's choice, and ChangeAll applies it to every row.
        Dim operator1 As Integer = JudgeFactorForm.FACTOR_ADD
        Dim operand1 As Double = 0.0#
        Dim round1 As Integer = -1
        Dim figures1 As Integer = 0
        Dim taxConfig1 As Integer = -1
        If SetOperationForm.ShowForm(Me, operator1, operand1, round1, figures1, taxConfig1) = 0 Then
            ChangeAll(operator1, operand1, round1, figures1, taxConfig1)
        End If

    End Sub

    ''' <summary>
    ''' 一括変更を行います
    ''' </summary>
    ''' <param name="operator1">「JudgeFactorForm.FACTOR_XXXX」</param>
    ''' <param name="operand1">被演算値</param>
    ''' <param name="round1">コンボボックス「RoundSelect」で選択されたインデックス値（切り上げ0、四捨五入１、切り捨て２）</param>
    ''' <param name="figures1">1の位へ（０）,5で丸める（５）,10で丸める（9）</param>
    ''' <remarks></remarks>
    Private Sub ChangeAll(ByVal operator1 As Integer, _
                          ByVal operand1 As Double, _
                          ByVal round1 As Integer, _
                          ByVal figures1 As Integer, _
                          ByVal taxConfig1 As Integer)

        ' Works only on the rows currently in ListBox1; nothing reaches DB until F10.
        If ListBox1.Items.Count > 0 Then

            ''価格番号他、戻し用変数
            Dim backupPoint As String = ""
            Dim backupCasePoint As String = ""

            ''データ変更前変数
            Dim price As Double = 0
            Dim casePrice As Double = 0

            ''データ変更後変数
            Dim afterTaxConfig As String = ""

            ' roundVal -1 means plain arithmetic in ChangeVal. round1 values 1, 2 and 3 map to 0,
            ' 5 and 9 for MyRound.Round, and any other value leaves -1.
            Dim roundVal As Integer = -1
            Dim strAfterData As New System.Text.StringBuilder

            ''roundVal設定
            If round1 = 1 Then
                '四捨五入の時
                roundVal = 0
            ElseIf round1 = 2 Then
                '切上げの時
                roundVal = 5
            ElseIf round1 = 3 Then
                '切り捨ての時
                roundVal = 9
            End If

            ''税区分設定
            If taxConfig1 = 0 Then
                ' An empty afterTaxConfig (taxConfig1 not 0, 1 or 2) keeps each row's own tax
                ' column.
                afterTaxConfig = "非"
            ElseIf taxConfig1 = 1 Then
                afterTaxConfig = "外"
            ElseIf taxConfig1 = 2 Then
                afterTaxConfig = "内"
            End If

            ' Each row is fixed-width text: goods code 0-9, name from 11, PLU from 42, price at 56
            ' for 10, point mark at 66 for 2, case price at 69 for 10, case point at 79 for 2, tax
            ' at 82 for 2 and delete mark at 84 for 4. These offsets must match every place that
            ' builds or reads a row.
            For lptr As Integer = 0 To ListBox1.Items.Count - 1

                ' Backslashes are removed before parsing, and Double.TryParse accepts the
                ' thousands separators of the "#,0" format. A blank price cell fails to parse,
                ' stays 0, is left unchanged by ChangeVal and is written back as "0".
                Double.TryParse(MyString.SubString(ListBox1.Items(lptr).ToString(), 56, 10).Replace("\", ""), price)
                '価格変更
                Call ChangeVal(price, operator1, operand1, roundVal, figures1)
                backupPoint = MyString.SubString(ListBox1.Items(lptr).ToString(), 66, 2)
                Double.TryParse(MyString.SubString(ListBox1.Items(lptr).ToString(), 69, 10).Replace("\", ""), casePrice)
                '価格変更
                Call ChangeVal(casePrice, operator1, operand1, roundVal, figures1)
                backupCasePoint = MyString.SubString(ListBox1.Items(lptr).ToString(), 79, 2)
                Dim rowTaxConfig As String = afterTaxConfig
                If rowTaxConfig = "" Then
                    rowTaxConfig = MyString.SubString(ListBox1.Items(lptr).ToString(), 82, 2)
                End If
                ''データ再設定
                ListBox1.Items(lptr) = MyString.SubString(ListBox1.Items(lptr).ToString(), 0, 56) & _
                                     price.ToString("#,0").PadLeft(10) & backupPoint & "|" & _
                                     casePrice.ToString("#,0").PadLeft(10) & backupCasePoint & "|" & _
                                     rowTaxConfig & MyString.SubString(ListBox1.Items(lptr).ToString(), 84, 4)

            Next

            ' The rows no longer match printLine, so printing is disabled until the next save or
            ' load.
            PutF11Enabled(False)

            MsgBoxForm.ShowBox(Me, "全体変更", "変更しました", "了解", MsgBoxIcon.None, MsgBoxDefaultButton.Button1)

        Else
            MsgBoxForm.ShowBox(Me, "全体変更", "変更する商品がありません", "了解", MsgBoxIcon.None, MsgBoxDefaultButton.Button1)
        End If

    End Sub

    ''' <summary>
    ''' 価格変更を行います
    ''' </summary>
    ''' <param name="price">元価格</param>
    ''' <param name="operator1">「JudgeFactorForm.FACTOR_XXXX」</param>
    ''' <param name="operand1">被演算値</param>
    ''' <param name="round2">コンボボックス「RoundSelect」で選択されたインデックス値を-1から補正</param>
    ''' <param name="figures">1の位へ（０）,5で丸める（５）,10で丸める（9）</param>
    ''' <remarks></remarks>
    Private Sub ChangeVal(ByRef price As Double, _
                          ByVal operator1 As Integer, _
                          ByVal operand1 As Double, _
                          ByVal round2 As Integer, _
                          ByVal figures As Integer)

        '' 数値のチェック

        If operand1 = 0 OrElse price = 0 Then
            ' A zero operand or a zero price leaves the price untouched, which also keeps division
            ' by zero out of the arithmetic.
            Exit Sub
        End If

        ' round2 -1 applies the operator directly; any other value passes the raw result, the
        ' round2 mode and figures to MyRound.Round. Example: price 980, subtract 30, round2 -1
        ' gives 950. An operator other than the four listed leaves price unchanged.
        Select Case operator1
            Case JudgeFactorForm.FACTOR_ADD
                If round2 = -1 Then
                    price += operand1
                Else
                    price = MyRound.Round(price + operand1, round2, figures)
                End If
            Case JudgeFactorForm.FACTOR_SUBTRACT
                If round2 = -1 Then
                    price -= operand1
                Else
                    price = MyRound.Round(price - operand1, round2, figures)
                End If
            Case JudgeFactorForm.FACTOR_MULTIPLICATION
                If round2 = -1 Then
                    price *= operand1
                Else
                    price = MyRound.Round(price * operand1, round2, figures)
                End If
            Case JudgeFactorForm.FACTOR_DIVIDE
                If round2 = -1 Then
                    price /= operand1
                Else
                    price = MyRound.Round(price / operand1, round2, figures)
                End If
        End Select
    End Sub
    Protected Overrides Sub F7Button_Click()


    End Sub

    Protected Overrides Sub F8Button_Click()

    End Sub

    Protected Overrides Sub F9Button_Click()

        Dim changePriceCode As Double = 0
        ' Deletes only when the code box parses to a positive code that DB.ExistsChangePriceInfo
        ' finds.
        If Double.TryParse(DigitTextBoxC1.Value, changePriceCode) Then
            If changePriceCode > 0 AndAlso DB.ExistsChangePriceInfo(changePriceCode) Then

                ' Button1 is 取消 and the default; MsgBoxResult.No stands for the second button, 削除,
                ' so only that choice deletes.
                If MsgBoxForm.ShowBox(Me, "削除", "削除しますか？", "取消", "削除", MsgBoxIcon.None, MsgBoxDefaultButton.Button1) = MsgBoxResult.No Then
                    If DB.DeleteChangePriceInfo(changePriceCode) = 0 Then
                        ' Stamps a new version for versionType after a successful delete, the same
                        ' step taken after registering.
                        Call DB.PutVersion(versionType, Now.ToString("yyyyMMddHHmmss"))
                        WriteStatusBar("削除完了", System.Drawing.Color.Black, 1)
                        MsgBoxForm.ShowBox(Me, "削除", "削除完了", "了解", MsgBoxIcon.None, MsgBoxDefaultButton.Button1)
                        ' editCode -1 forces the following PressTab to query DB again even though
                        ' the code box still holds the same code.
                        editCode = -1.0#
                        DigitTextBoxC1_PressTab()
                    End If
                End If
            End If
        End If

    End Sub

    Protected Overrides Sub F10Button_Click()

        ' Printing is disabled before saving; PutChangePriceList re-enables it after a successful
        ' registration.
        PutF11Enabled(False)

        PutChangePriceList()

    End Sub

    Protected Overrides Sub F11Button_Click()


        '印字
        If Not printLine Is Nothing AndAlso printLine.Length > 0 Then

            Dim ret = MsgBoxForm.ShowBox(Me, "印刷確認", "印刷しますか", "印刷", "プレビュー", "取消", MsgBoxIcon.None, MsgBoxDefaultButton.Button1)

            ' The third button (取消) does nothing. Yes passes preview 1 and No passes preview 0 to
            ' Start4.
            If ret = MsgBoxResult.Yes OrElse ret = MsgBoxResult.No Then
                Dim preview As Integer = CInt(IIf(ret = MsgBoxResult.Yes, 1, 0))

                ' Slip printer type "VP880" or "1" selects VP880; any other type uses Printer2.
                ' Both receive the same printLine array.
                If Config.GetOutSaleSlipPrinterType() = "VP880" OrElse _
                    Config.GetOutSaleSlipPrinterType() = "1" Then
                    Dim printer As New VP880()
                    Call printer.Start4(printLine, Me, preview, Nothing)
                Else
                    Dim printer As New Printer2()
                    Call printer.Start4(printLine, Me, preview, Nothing)
                End If
            End If
        Else
            MsgBoxForm.ShowBox(Me, "印刷", "印字するものがありません", "了解", MsgBoxIcon.None, MsgBoxDefaultButton.Button1)
        End If

    End Sub

    Protected Overrides Sub F12Button_Click()

        If MsgBoxForm.ShowBox(Me, Me.Title, "閉じますか？", "はい", "いいえ", MsgBoxIcon.None, MsgBoxDefaultButton.Button1) = MsgBoxResult.Yes Then
            CloseForm()
        End If

    End Sub

#End Region

    ''' <summary>
    ''' 店舗名称一覧
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetStore()
        Dim storeRs As DataRow() = Nothing
        ' The combo and ButtonLabel7 start hidden and disabled and are shown only when DB returns
        ' more than one store. With a single store the combo stays hidden, and
        ' GetStoreCodeFromComboBox finds no matching name and returns 0.
        If DB.GetStoreName(storeRs) = 0 Then
            StoreCodeBox.Items.Clear()
            StoreCodeBox.Enabled = False
            StoreCodeBox.Visible = False
            ButtonLabel7.Enabled = False
            ButtonLabel7.Visible = False
            If Not storeRs Is Nothing AndAlso storeRs.Length > 1 Then
                ' Index 0 is 共通価格 and store names follow in DB order. The load step writes the
                ' stored store code straight into SelectedIndex.
                StoreCodeBox.Items.Add("共通価格")
                For lp As Integer = 0 To storeRs.Length - 1
                    StoreCodeBox.Items.Add(storeRs(lp)("StoreName"))
                Next
                StoreCodeBox.Enabled = True
                StoreCodeBox.Visible = True
                ButtonLabel7.Enabled = True
                ButtonLabel7.Visible = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' コンボボックスから店舗コードを取得します
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetStoreCodeFromComboBox() As Integer
        ' Returns -1 when the store list cannot be read or is empty, and 0 when the combo text
        ' matches no store name (for example 共通価格 or an empty hidden combo). Otherwise it returns
        ' the StoreCode of the first store whose name equals the text; e.g. a name on a row with
        ' StoreCode 12 gives 12.
        Dim ret As Integer = -1

        Dim storeRs As DataRow() = Nothing
        If DB.GetStoreName(storeRs) = 0 AndAlso Not storeRs Is Nothing AndAlso storeRs.Length > 0 Then
            ret = 0
            For lp As Integer = 0 To storeRs.Length - 1
                If storeRs(lp)("StoreName").ToString() = StoreCodeBox.Text() Then
                    ret = CInt(storeRs(lp)("StoreCode"))
                    Exit For
                End If
            Next
        End If

        Return ret
    End Function

    ''' <summary>
    ''' コード検索
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DigitTextBoxC1_PressTab() Handles DigitTextBoxC1.PressPeriod, DigitTextBoxC1.PressTab

        WriteStatusBar("コード検索中", System.Drawing.Color.Black, 1)
        Dim changePriceCode As Double = 0.0#
        ' A value that does not parse leaves the code at 0, which falls through to the prompt at
        ' the end.
        Double.TryParse(DigitTextBoxC1.Value, changePriceCode)
        ''同じコードの出力はなし
        If changePriceCode > 0 AndAlso _
            (editCode <= 0 OrElse (editCode > 0 AndAlso changePriceCode <> editCode)) Then
            ' A reload happens for a positive code unless it equals editCode, the code already
            ' loaded. printLine and editCode are reset first, so a failed fetch leaves nothing
            ' printable and editCode stays -1 unless the load completes.
            printLine = Nothing

            editCode = -1.0#
            Dim cancelFlag As Boolean = False

            ' CalcForm is a progress box with a cancel flag; DoEvents lets it paint and take the
            ' click while the DB calls run on this thread.
            CalcForm.ShowForm(Me, "処理中", True)
            Application.DoEvents()

            ''キャンペーン変更価格情報（商品）
            If DB.GetChangePriceInfo(changePriceCode, changePriceDR, changePriceItemDR) = 0 Then

                Application.DoEvents()
                ' A cancel noticed right after the fetch skips all display work, leaving the list,
                ' the header fields and ListBox1's visibility as they were.
                If CalcForm.GetCancelFlag() = True Then
                Else

                    ' The list is hidden and disabled while rows are added, so
                    ' SelectedIndexChanged does not copy rows into the edit fields mid-load; it is
                    ' re-enabled below.
                    ListBox1.Visible = False
                    ListBox1.Enabled = False

                    ''リストボックスをクリア
                    Me.ListBox1.Items.Clear()

                    Label3.Text = ""

                    If Not changePriceItemDR Is Nothing Then

                        ''印字
                        ReDim printLine(changePriceItemDR.Length + 3)

                        ' printLine has item count + 4 slots: 0 holds the code and caption, 1 the
                        ' start period, 2 stays empty, 3 is this column header, and rows go from 4
                        ' onward. For example, 2 items give slots 0-5 with rows at 4 and 5.
                        printLine(3) = "  番  号  |商品コード|   商  品  名                 |  ＰＬＵコード |   価  格   | ケース価格 |税種"

                        Dim GoodsDR As DataRow = Nothing
                        Dim Price As String = ""
                        Dim CasePrice As String = ""
                        Dim Point As String = ""
                        Dim CasePoint As String = ""
                        Dim intParam As Integer
                        Dim TaxConfig As String = ""
                        '商品名
                        Dim GoodsName As String = ""
                        'PLUコード
                        Dim PluCode As String = ""
                        Dim dblParam As Double = 0
                        For lp2 As Integer = 0 To changePriceItemDR.Length - 1
                            ''商品マスタ情報
                            If DB.GetGoodsInfo(changePriceItemDR(lp2)("GoodsCode").ToString(), True, GoodsDR) = 0 Then
                                ' A row whose goods code DB.GetGoodsInfo does not return is left
                                ' out of the list and leaves its printLine slot empty.
                                Price = ""
                                If changePriceItemDR(lp2)("Price") Is DBNull.Value Then
                                    ' A null price is shown as 10 spaces so the fixed columns stay
                                    ' aligned.
                                    Price = " ".PadLeft(10)
                                Else
                                    dblParam = CDbl(changePriceItemDR(lp2)("Price"))
                                    Price = dblParam.ToString("#,0").PadLeft(10)
                                End If

                                CasePrice = ""
                                If changePriceItemDR(lp2)("CasePrice") Is DBNull.Value Then
                                    CasePrice = " ".PadLeft(10)
                                Else
                                    dblParam = CDbl(changePriceItemDR(lp2)("CasePrice"))
                                    CasePrice = dblParam.ToString("#,0").PadLeft(10)
                                End If

                                ' Point marks use two positions: 除 when the stored value is 2,
                                ' otherwise two spaces. PutChangePriceList maps them back to 2 and
                                ' 1.
                                Point = "  "
                                intParam = 0
                                If changePriceItemDR(lp2)("Point") Is DBNull.Value Then
                                Else
                                    If Int32.TryParse(changePriceItemDR(lp2)("Point").ToString(), intParam) Then
                                        If intParam = 2 Then
                                            Point = "除"
                                        End If
                                    End If
                                End If


                                CasePoint = "  "
                                intParam = 0
                                If Not (changePriceItemDR(lp2)("CasePoint") Is DBNull.Value) Then
                                    If Int32.TryParse(changePriceItemDR(lp2)("CasePoint").ToString(), intParam) Then
                                        If intParam = 2 Then
                                            CasePoint = "除"
                                        End If
                                    End If
                                End If

                                ' Tax codes 0, 1 and 2 become 非, 外 and 内; a null, code 3 or any
                                ' other value ends as 内.
                                TaxConfig = ""
                                If changePriceItemDR(lp2)("TaxConfig") Is DBNull.Value Then
                                    TaxConfig = "内"
                                Else
                                    Select Case changePriceItemDR(lp2)("TaxConfig").ToString()
                                        Case "0"
                                            TaxConfig = "非"
                                        Case "1"
                                            TaxConfig = "外"
                                        Case "2"
                                            TaxConfig = "内"
                                        Case "3"
                                            TaxConfig = "共"
                                            TaxConfig = "内"
                                        Case Else
                                            TaxConfig = "内"
                                    End Select
                                End If
                                ''値クリア
                                GoodsName = ""
                                ' The PLU column uses JanCode1, falls back to JanCode2 when
                                ' JanCode1 is null, and stays empty when both are null.
                                PluCode = ""
                                If Not GoodsDR Is Nothing Then
                                    If Not GoodsDR("GoodsName") Is DBNull.Value Then
                                        GoodsName = GoodsDR("GoodsName").ToString()
                                    End If
                                    'JanCode1
                                    If GoodsDR("JanCode1") Is DBNull.Value Then
                                        'JanCode2 
                                        If Not GoodsDR("JanCode2") Is DBNull.Value Then
                                            PluCode = GoodsDR("JanCode2").ToString()
                                        End If
                                    Else
                                        PluCode = GoodsDR("JanCode1").ToString()
                                    End If
                                End If
                                ''印字用
                                ListBox1.Items.Add(changePriceItemDR(lp2)("GoodsCode").ToString().PadLeft(10) & _
                                             "|" & MyString.PadRight(GoodsName, 30) & _
                                             "|" & PluCode.PadLeft(13) & _
                                             "|" & Price & Point & _
                                             "|" & CasePrice & CasePoint & _
                                             "|" & TaxConfig & IIf(changePriceItemDR(lp2)("Del") IsNot DBNull.Value AndAlso CBool(changePriceItemDR(lp2)("Del")), "削除", ""))

                                ' The printed row puts a 1-based sequence number in front and
                                ' omits the 削除 mark that the list row carries after the tax column
                                ' when Del is true.
                                printLine(lp2 + 4) = (lp2 + 1).ToString("0").PadLeft(10) & _
                                                         "|" & changePriceItemDR(lp2)("GoodsCode").ToString().PadLeft(10) & _
                                                         "|" & MyString.PadRight(GoodsName, 30) & _
                                                         "|" & PluCode.PadLeft(13) & _
                                                     "|" & Price & Point & _
                                                     "|" & CasePrice & CasePoint & _
                                                     "|" & TaxConfig

                            End If


                            ' Progress text reads e.g. 3/40. A cancel during the loop stops adding
                            ' rows, and the list is cleared below.
                            CalcForm.SetText(CStr(lp2 + 1) & "/" & CStr(changePriceItemDR.Length))
                            Application.DoEvents()

                            If CalcForm.GetCancelFlag() = True Then
                                cancelFlag = True
                                Exit For
                            End If

                        Next


                        If cancelFlag = False Then

                            ' StoreCode is used directly as the combo index, so 0 selects 共通価格 and
                            ' a null leaves -1, no selection. This is done only while the combo is
                            ' shown.
                            Dim changePriceStoreCode As Integer = -1

                            If Not changePriceDR("StoreCode") Is DBNull.Value Then
                                Int32.TryParse(changePriceDR("StoreCode").ToString(), changePriceStoreCode)
                            End If
                            If StoreCodeBox.Visible Then
                                StoreCodeBox.SelectedIndex = changePriceStoreCode
                            End If
                            If Not changePriceDR("Disenabled") Is DBNull.Value Then
                                Dim disenabled As Boolean = CBool(changePriceDR("Disenabled"))
                            End If
                            ' The caption goes into printLine(0) as [code] or [code:caption], e.g.
                            ' [15:Summer] for code 15.
                            TextBoxC2.Text = changePriceDR("Caption").ToString()
                            If TextBoxC2.Text.TrimEnd() = "" Then
                                printLine(0) = "[" & changePriceCode & "]"
                            Else
                                printLine(0) = "[" & changePriceCode & ":" & TextBoxC2.Text.TrimEnd() & "]"
                            End If

                            ' A null start period sets the picker to its minimum date and prints a
                            ' blank bracket as wide as a yyyy/MM/dd HH:mm value.
                            If changePriceDR("StartPeriod") Is DBNull.Value Then
                                DateTimePickerC3.Value = DateTimePicker.MinimumDateTime
                                printLine(1) = "[                ]"
                            Else
                                DateTimePickerC3.Value = CDate(changePriceDR("StartPeriod"))
                                printLine(1) = "[" & CDate(changePriceDR("StartPeriod")).ToString("yyyy/MM/dd HH:mm") & "]"
                            End If

                            Label2.Text = ""
                            ToolTip1.SetToolTip(Label2, Nothing)
                            ' ActionDay holds when the record was executed. The label shows that
                            ' time, and double-clicking it runs Label2_DoubleClick to clear it.
                            If Not changePriceDR("ActionDay") Is DBNull.Value Then
                                Label2.Text = CDate(changePriceDR("ActionDay")).ToString("yyyy年MM月dd日(ddd) HH時mm分 実施済")
                                ToolTip1.SetToolTip(Label2, "ダブルクリックで削除")
                            End If

                            If ListBox1.Items.Count > 0 Then
                                ListBox1.SelectedIndex = 0
                            End If

                            ' editCode is set only after a complete load, which is also the point
                            ' where printing is re-enabled.
                            editCode = changePriceCode

                            PutF11Enabled(True)
                            Label3.Text = CStr((ListBox1.SelectedIndex + 1)) & "/" & CStr(ListBox1.Items.Count)
                        Else
                            ' A cancel during the row loop clears the partial list; editCode stays
                            ' -1, so entering the same code again reloads it.
                            ListBox1.Items.Clear()
                            Label3.Text = ""
                        End If

                    End If

                    ListBox1.Enabled = True
                    ListBox1.Visible = True

                    WriteStatusBar("コード検索完了", System.Drawing.Color.Black, 1)
                End If

            Else
                WriteStatusBar("コード検索失敗", System.Drawing.Color.Black, 1)
            End If

            ' The progress box is closed once the fetch and display steps finish, whether they
            ' succeeded, failed or were cancelled.
            CalcForm.CloseForm()
        Else
            WriteStatusBar("コードを入力してください", System.Drawing.Color.Black, 1)
        End If

        ' Focus returns to the code box whatever the result.
        DigitTextBoxC1.Select()
        DigitTextBoxC1.Focus()

    End Sub

    ''' <summary>
    ''' 変更する価格設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PutChangePriceList()
        Dim changePriceCode As Double = 0.0#

        ' Store code from the combo is -1, 0 for the common price, or a store code; it is passed
        ' unchanged to DB.AddChangePriceInfo.
        Dim storeCode As Integer = GetStoreCodeFromComboBox()
        Dim startPeriod As Date
        ' Seconds are zeroed so the saved start is a whole minute, e.g. 10:15:42 becomes 10:15:00.
        With DateTimePickerC3.Value
            startPeriod = New Date(.Year, DateTimePickerC3.Value.Month, DateTimePickerC3.Value.Day, DateTimePickerC3.Value.Hour, DateTimePickerC3.Value.Minute, 0)
        End With
        Dim caption As String = TextBoxC2.Text
        Dim goodsCode() As Double = Nothing
        Dim Price() As Double = Nothing
        Dim CasePrice() As Double = Nothing
        Dim Point() As Integer = Nothing
        Dim CasePoint() As Integer = Nothing
        Dim TaxConfig() As Integer = Nothing
        Dim DelFlag() As Boolean = Nothing

        If Double.TryParse(DigitTextBoxC1.Value, changePriceCode) Then

            ' A start that is not after now needs confirmation, since it means immediate
            ' execution. MsgBoxResult.No is the second button, 設定, while 取消 is the default.
            If startPeriod > Now OrElse _
                MsgBoxForm.ShowBox(Me, "登録", "実施予定日の設定について" & vbCrLf & "すぐ実施することになりますが、よろしいですか？", "取消", "設定", MsgBoxIcon.None, MsgBoxDefaultButton.Button1) = MsgBoxResult.No Then

                ' An existing code is overwritten only after Yes.
                If Not DB.ExistsChangePriceInfo(changePriceCode) OrElse _
                    MsgBoxForm.ShowBox(Me, "登録", "上書きしますか？", "はい", "いいえ", MsgBoxIcon.None, MsgBoxDefaultButton.Button1) = MsgBoxResult.Yes Then

                    ' With an empty list the arrays stay Nothing and are passed as such.
                    If ListBox1.Items.Count > 0 Then
                        ReDim goodsCode(ListBox1.Items.Count - 1)
                        ReDim Price(ListBox1.Items.Count - 1)
                        ReDim CasePrice(ListBox1.Items.Count - 1)
                        ReDim Point(ListBox1.Items.Count - 1)
                        ReDim CasePoint(ListBox1.Items.Count - 1)
                        ReDim TaxConfig(ListBox1.Items.Count - 1)
                        ReDim DelFlag(ListBox1.Items.Count - 1)

                        For lp As Integer = 0 To ListBox1.Items.Count - 1
                            ' The goods code comes from columns 0-9 of the row; a failed parse
                            ' leaves 0 in that slot.
                            Double.TryParse(ListBox1.Items(lp).ToString().Substring(0, 10), goodsCode(lp))
                            Double.TryParse(MyString.SubString(ListBox1.Items(lp).ToString(), 56, 10).Replace("\", ""), Price(lp))
                            Double.TryParse(MyString.SubString(ListBox1.Items(lp).ToString(), 69, 10).Replace("\", ""), CasePrice(lp))

                            ' 除 maps to 2 and anything else to 1, the reverse of the load step,
                            ' which shows 除 only for 2.
                            Dim point1 As String = MyString.SubString(ListBox1.Items(lp).ToString(), 66, 2)
                            If point1 = "除" Then
                                Point(lp) = 2
                            Else
                                Point(lp) = 1
                            End If
                            Dim casePoint1 As String = MyString.SubString(ListBox1.Items(lp).ToString(), 79, 2)
                            If casePoint1 = "除" Then
                                CasePoint(lp) = 2
                            Else
                                CasePoint(lp) = 1
                            End If
                            Dim taxConfig1 As String = MyString.SubString(ListBox1.Items(lp).ToString(), 82, 2)
                            ' 共 and any unrecognised tax text are saved as 2, the same as 内.
                            Select Case taxConfig1
                                Case "非"
                                    ''非課税
                                    TaxConfig(lp) = 0
                                Case "外"
                                    ''外税
                                    TaxConfig(lp) = 1
                                Case "内"
                                    ''内税
                                    TaxConfig(lp) = 2
                                Case "共"
                                    ''共通
                                    TaxConfig(lp) = 2
                                Case Else
                                    ''マスター参照
                                    TaxConfig(lp) = 2
                            End Select
                            Dim delFlag1 As String = MyString.SubString(ListBox1.Items(lp).ToString(), 84, 4)
                            ' A row gets "削除" through the store price delete button or from the Del
                            ' of a loaded item, and that mark becomes the delete flag for that goods code.
                            If delFlag1 = "削除" Then
                                DelFlag(lp) = True
                            Else
                                DelFlag(lp) = False
                            End If

                        Next

                    End If


                    ' All seven arrays are index-aligned with the list, so the row order in
                    ' ListBox1 is the order passed to DB.
                    If DB.AddChangePriceInfo(changePriceCode, storeCode, startPeriod, caption, goodsCode, Price, CasePrice, Point, CasePoint, TaxConfig, DelFlag) = 0 Then
                        ' On success the version is stamped, editCode is reset to -1 and the code
                        ' is reloaded, so the list and printLine now show what DB returns.
                        Call DB.PutVersion(versionType, Now.ToString("yyyyMMddHHmmss"))

                        WriteStatusBar("登録完了", System.Drawing.Color.Black, 1)
                        MsgBoxForm.ShowBox(Me, "登録", "登録完了", "了解", MsgBoxIcon.None, MsgBoxDefaultButton.Button1)

                        editCode = -1.0#
                        DigitTextBoxC1_PressTab()

                        PutF11Enabled(True)
                    Else
                        WriteStatusBar("登録失敗", System.Drawing.Color.Black, 1)
                        MsgBoxForm.ShowBox(Me, "登録", "登録失敗", "了解", MsgBoxIcon.None, MsgBoxDefaultButton.Button1)
                    End If
                End If
            End If

        Else
            WriteStatusBar("コードを入力してください", System.Drawing.Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "登録", "コードを入力してください", "了解", MsgBoxIcon.None, MsgBoxDefaultButton.Button1)
        End If

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Copies the selected row's columns into the edit controls; with no selection those
        ' controls are cleared.
        If ListBox1.SelectedIndex >= 0 Then
            Dim selctIndex As Integer = ListBox1.SelectedIndex
            ' While the list is disabled during a load or add, nothing is copied and the counter
            ' is not updated.
            If ListBox1.Enabled Then
                '商品
                Dim goodsCode As Double = 0.0#
                If Double.TryParse(ListBox1.SelectedItem.ToString().Substring(0, 10), goodsCode) Then
                    DigitTextBox11.Value = goodsCode.ToString()
                    ' The name is read from 11 for 30 and the PLU from 42 for 13, the same offsets
                    ' used when rows are built.
                    TextBox3.Text = MyString.SubString(ListBox1.SelectedItem.ToString(), 11, 30).Trim(" "c)
                    DigitTextBox12.Value = MyString.SubString(ListBox1.SelectedItem.ToString(), 42, 13)

                    Dim price1 As Double = 0.0#
                    Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 56, 10).Replace("\", ""), price1)
                    CampaignPriceBox.Value = price1.ToString()

                    Dim casePrice1 As Double = 0.0#
                    Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 69, 10).Replace("\", ""), casePrice1)
                    CampaignCasePriceBox.Value = casePrice1.ToString()

                    Dim point1 As String = MyString.SubString(ListBox1.SelectedItem.ToString(), 66, 2)
                    If point1 = "除" Then
                        PointCheckBox.Checked = True
                    Else
                        PointCheckBox.Checked = False
                    End If

                    Dim casePoint1 As String = MyString.SubString(ListBox1.SelectedItem.ToString(), 79, 2)
                    If casePoint1 = "除" Then
                        CasePointCheckBox.Checked = True
                    Else
                        CasePointCheckBox.Checked = False
                    End If

                    Dim taxConfig As String = MyString.SubString(ListBox1.SelectedItem.ToString(), 82, 2)
                    ' ComboBox3 index order is 非 0, 外 1, 内 2, matching the Select Case in
                    ' SetChangePrice and its siblings; 共 or other text leaves no selection.
                    If taxConfig = "共" Then
                        ComboBox3.SelectedIndex = -1
                    ElseIf taxConfig = "非" Then
                        ComboBox3.SelectedIndex = 0
                    ElseIf taxConfig = "内" Then
                        ComboBox3.SelectedIndex = 2
                    ElseIf taxConfig = "外" Then
                        ComboBox3.SelectedIndex = 1
                    Else
                        ComboBox3.SelectedIndex = -1
                    End If

                End If

                Label3.Text = CStr((selctIndex + 1)) & "/" & CStr(ListBox1.Items.Count)
            End If
        Else
            DigitTextBox11.Value = ""
            TextBox3.Text = ""
            DigitTextBox12.Value = ""
            CampaignPriceBox.Value = ""
            CampaignCasePriceBox.Value = ""
            PointCheckBox.Checked = False
            CasePointCheckBox.Checked = False
            ComboBox3.SelectedIndex = -1

            Label3.Text = ""
        End If

    End Sub

    Private Sub ButtonLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel1.Click
        Call UpButtonClick()
    End Sub

    Private Sub UpButtonClick()
        Dim index1 As Integer = ListBox1.SelectedIndex

        ' Swaps the selected row with the one above and keeps it selected; the top row or no
        ' selection does nothing. Reordering disables printing because the list no longer matches
        ' printLine.
        If index1 > 0 Then
            Dim preitem As Object = ListBox1.Items(index1 - 1)
            ListBox1.Items(index1 - 1) = ListBox1.Items(index1)
            ListBox1.Items(index1) = preitem
            ListBox1.SelectedIndex = (index1 - 1)
            PutF11Enabled(False)
        End If


    End Sub

    Private Sub ButtonLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel2.Click
        Call DownButtonClick()
    End Sub

    Private Sub DownButtonClick()
        Dim index1 As Integer = ListBox1.SelectedIndex

        ' Needs a selection that is not the last row; e.g. with 5 rows, index 4 cannot move down.
        If index1 <> -1 AndAlso index1 < ListBox1.Items.Count - 1 Then
            Dim preitem As Object = ListBox1.Items(index1 + 1)
            ListBox1.Items(index1 + 1) = ListBox1.Items(index1)
            ListBox1.Items(index1) = preitem
            ListBox1.SelectedIndex = (index1 + 1)
            PutF11Enabled(False)
        End If

    End Sub

    Private Sub ButtonLabel4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel4.Click
        Call SetChangePrice()
    End Sub

    Private Sub SetChangePrice()

        ' Rebuilds the selected row when the price box parses to a different value or the point
        ' checkbox differs from the row's mark. The case price comes from the row, while the
        ' point, case point and tax come from the controls.
        If Not DigitTextBox11.Value Is Nothing AndAlso DigitTextBox11.Value.Length > 0 Then
            'C1.損益分岐点
            Dim goodsCode As Double = 0.0#
            If Double.TryParse(DigitTextBox11.Value, goodsCode) AndAlso goodsCode > 0 Then
                '非表示項目があるが　非表示項目
                Dim goodsName As String = TextBox3.Text
                Dim jan_eanCode As String = DigitTextBox12.Value
                Dim casePoint As String
                Dim point As String
                Dim price As Double = 0.0#
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 56, 10).Replace("\", ""), price)
                Dim casePrice As Double = 0.0#
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 69, 10).Replace("\", ""), casePrice)
                point = "  "
                If PointCheckBox.Checked Then
                    point = "除"
                End If
                casePoint = "  "
                If CasePointCheckBox.Checked Then
                    casePoint = "除"
                End If
                ' With no tax selection the tax column becomes two spaces, which
                ' PutChangePriceList later saves as 2.
                Dim taxConfig As String = "  "
                Select Case ComboBox3.SelectedIndex
                    Case 0
                        ''非課税
                        taxConfig = "非"
                    Case 1
                        ''外税
                        taxConfig = "外"
                    Case 2
                        ''内税
                        taxConfig = "内"
                End Select
                Dim point1 As String = MyString.SubString(ListBox1.SelectedItem.ToString(), 66, 2)

                If Not CampaignPriceBox.Value Is Nothing AndAlso CampaignPriceBox.Value.Length > 0 Then
                    Dim price1 As Double = 0.0#
                    ' Example: row price 1,000 and box 980 differ, so the row is rebuilt with 980;
                    ' box 1000 with an unchanged point mark leaves the row as it is.
                    If (Double.TryParse(CampaignPriceBox.Value, price1) AndAlso price <> price1) OrElse _
                        point <> point1 Then
                        ''編集中
                        PutF11Enabled(False)
                        price = price1
                        Dim selIndex As Integer = ListBox1.SelectedIndex
                        ListBox1.Items.RemoveAt(selIndex)
                        ' The rebuilt row ends at the tax column, so a 削除 mark on the row is not
                        ' carried over. RemoveAt followed by Insert at the same index keeps the
                        ' row's position.
                        ListBox1.Items.Insert(selIndex, goodsCode.ToString().PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & jan_eanCode.PadLeft(13) & "|" & price.ToString("#,0").PadLeft(10) & point & "|" & casePrice.ToString("#,0").PadLeft(10) & casePoint & "|" & taxConfig)
                        ListBox1.SelectedIndex = selIndex
                    End If
                End If

            End If
        End If

    End Sub

    Private Sub ButtonLabel6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel6.Click
        Call SetChangeCasePrice()
    End Sub

    Private Sub SetChangeCasePrice()

        ' Mirror of SetChangePrice for the case price. The row is rebuilt when the case price box
        ' parses to a different value or the case point checkbox differs, and the price keeps the
        ' row's own value.
        If Not DigitTextBox11.Value Is Nothing AndAlso DigitTextBox11.Value.Length > 0 Then
            'C1.損益分岐点
            Dim goodsCode As Double = 0.0#
            If Double.TryParse(DigitTextBox11.Value, goodsCode) AndAlso goodsCode > 0 Then
                '非表示項目があるが　非表示項目
                Dim goodsName As String = TextBox3.Text
                Dim jan_eanCode As String = DigitTextBox12.Value
                Dim casePoint As String
                Dim point As String
                Dim price As Double = 0.0#
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 56, 10).Replace("\", ""), price)
                Dim casePrice As Double = 0.0#
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 69, 10).Replace("\", ""), casePrice)
                point = "  "
                If PointCheckBox.Checked Then
                    point = "除"
                End If
                casePoint = "  "
                If CasePointCheckBox.Checked Then
                    casePoint = "除"
                End If
                ' The default tax text here is one full-width space, unlike the two spaces in
                ' SetChangePrice; either reaches Case Else and is saved as 2.
                Dim taxConfig As String = "　"
                Select Case ComboBox3.SelectedIndex
                    Case 0
                        ''非課税
                        taxConfig = "非"
                    Case 1
                        ''外税
                        taxConfig = "外"
                    Case 2
                        ''内税
                        taxConfig = "内"
                End Select
                Dim casePoint1 As String = MyString.SubString(ListBox1.SelectedItem.ToString(), 79, 2)

                If Not CampaignCasePriceBox.Value Is Nothing AndAlso CampaignCasePriceBox.Value.Length > 0 Then
                    Dim casePrice1 As Double = 0.0#
                    If (Double.TryParse(CampaignCasePriceBox.Value, casePrice1) AndAlso casePrice <> casePrice1) OrElse _
                        casePoint <> casePoint1 Then
                        ''編集中
                        PutF11Enabled(False)
                        casePrice = casePrice1
                        Dim selIndex As Integer = ListBox1.SelectedIndex
                        ListBox1.Items.RemoveAt(selIndex)
                        ListBox1.Items.Insert(selIndex, goodsCode.ToString().PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & jan_eanCode.PadLeft(13) & "|" & price.ToString("#,0").PadLeft(10) & point & "|" & casePrice.ToString("#,0").PadLeft(10) & casePoint & "|" & taxConfig)
                        ListBox1.SelectedIndex = selIndex

                    End If
                End If

            End If
        End If

    End Sub

    '税種は1枠に付き全て共通です
    Private Sub SetChangeTaxConfig()

        ' Rebuilds the selected row only when the tax text from ComboBox3 differs from the row's
        ' tax column at 82. The prices come from the row and the point marks from the checkboxes.
        If Not DigitTextBox11.Value Is Nothing AndAlso DigitTextBox11.Value.Length > 0 Then
            'C1.損益分岐点
            Dim goodsCode As Double = 0.0#
            If Double.TryParse(DigitTextBox11.Value, goodsCode) AndAlso goodsCode > 0 Then
                '非表示項目があるが　非表示項目
                Dim goodsName As String = TextBox3.Text
                Dim jan_eanCode As String = DigitTextBox12.Value
                Dim casePoint As String
                Dim point As String
                Dim price As Double = 0.0#
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 56, 10).Replace("\", ""), price)
                Dim casePrice As Double = 0.0#
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 69, 10).Replace("\", ""), casePrice)
                point = "  "
                If PointCheckBox.Checked Then
                    point = "除"
                End If
                casePoint = "  "
                If CasePointCheckBox.Checked Then
                    casePoint = "除"
                End If
                Dim taxConfig As String = "　"
                Select Case ComboBox3.SelectedIndex
                    Case 0
                        ''非課税
                        taxConfig = "非"
                    Case 1
                        ''外税
                        taxConfig = "外"
                    Case 2
                        ''内税
                        taxConfig = "内"
                End Select
                Dim taxConfig1 As Double = 0.0#
                If MyString.SubString(ListBox1.SelectedItem.ToString(), 82, 2) <> taxConfig Then
                    PutF11Enabled(False)
                    Dim selIndex As Integer = ListBox1.SelectedIndex
                    ListBox1.Items.RemoveAt(selIndex)
                    ListBox1.Items.Insert(selIndex, goodsCode.ToString().PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & jan_eanCode.PadLeft(13) & "|" & price.ToString("#,0").PadLeft(10) & point & "|" & casePrice.ToString("#,0").PadLeft(10) & casePoint & "|" & taxConfig)
                    ListBox1.SelectedIndex = selIndex
                End If

            End If
        End If

    End Sub

    Private Sub ButtonLabel7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabel7.Click
        ' Marks the selected row with 削除 after its tax column. This happens only when a store with
        ' a code above 0 is chosen and columns 84-87 do not already read 削除.
        If Not DigitTextBox11.Value Is Nothing AndAlso DigitTextBox11.Value.Length > 0 AndAlso _
            GetStoreCodeFromComboBox() > 0 Then
            'C1.損益分岐点
            Dim goodsCode As Double = 0.0#
            If Double.TryParse(DigitTextBox11.Value, goodsCode) AndAlso goodsCode > 0 Then
                '非表示項目があるが　非表示項目
                Dim goodsName As String = TextBox3.Text
                Dim jan_eanCode As String = DigitTextBox12.Value
                Dim casePoint As String
                Dim point As String
                Dim price As Double = 0.0#
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 56, 10).Replace("\", ""), price)
                Dim casePrice As Double = 0.0#
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString(), 69, 10).Replace("\", ""), casePrice)
                point = "  "
                If PointCheckBox.Checked Then
                    point = "除"
                End If
                casePoint = "  "
                If CasePointCheckBox.Checked Then
                    casePoint = "除"
                End If
                Dim taxConfig As String = "　"
                Select Case ComboBox3.SelectedIndex
                    Case 0
                        ''非課税
                        taxConfig = "非"
                    Case 1
                        ''外税
                        taxConfig = "外"
                    Case 2
                        ''内税
                        taxConfig = "内"
                End Select
                Dim taxConfig1 As Double = 0.0#
                If MyString.SubString(ListBox1.SelectedItem.ToString(), 84, 4) <> "削除" Then
                    PutF11Enabled(False)
                    Dim selIndex As Integer = ListBox1.SelectedIndex
                    ListBox1.Items.RemoveAt(selIndex)
                    ListBox1.Items.Insert(selIndex, goodsCode.ToString().PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & jan_eanCode.PadLeft(13) & "|" & price.ToString("#,0").PadLeft(10) & point & "|" & casePrice.ToString("#,0").PadLeft(10) & casePoint & "|" & taxConfig & "削除")
                    ListBox1.SelectedIndex = selIndex
                End If

            End If
        End If
    End Sub

    Private Sub ButtonLabel5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabel5.Click
        AddGoods()
    End Sub

    Private Sub AddGoods()

        Dim goods() As Double = Nothing

        ' A storeCode above 0 makes the initial prices the goods' store prices for that store;
        ' otherwise the master Price and CasePrice are used.
        Dim storeCode As Integer = GetStoreCodeFromComboBox()
        ' SearchGoodsForm returns 0 and fills goods with the chosen codes; a cancel or an empty
        ' choice only moves focus to the list.
        If SearchGoodsForm.ShowForm(Me, goods, SelectionMode.MultiSimple, storeCode, -1) = 0 AndAlso Not goods Is Nothing AndAlso goods.Length > 0 Then

            Dim GoodsDR As DataRow = Nothing
            Dim selIndex As Integer = ListBox1.SelectedIndex
            PutF11Enabled(False)

            ListBox1.Enabled = False
            ListBox1.Visible = False
            Label3.Text = "追加中..."

            For lp As Integer = 0 To goods.Length - 1


                Dim Price As Double = 0
                Dim CasePrice As Double = 0
                ''商品マスタ情報
                Dim StorePriceDR As DataRow() = Nothing
                ' A store with no matching store-price row leaves Price and CasePrice at 0, shown
                ' as "0"; when several rows match, the last one wins.
                If storeCode > 0 AndAlso DB.GetGoodsStorePriceByGoodsCode(goods(lp).ToString(), StorePriceDR) = 0 _
                    AndAlso Not StorePriceDR Is Nothing AndAlso StorePriceDR.Length > 0 Then
                    For lp2 As Integer = 0 To StorePriceDR.Length - 1
                        If CInt(StorePriceDR(lp2)("StoreCode")) = storeCode Then
                            Double.TryParse(StorePriceDR(lp2)("Price").ToString(), Price)
                            Double.TryParse(StorePriceDR(lp2)("CasePrice").ToString(), CasePrice)
                        End If
                    Next
                End If
                ''商品マスタ情報
                If DB.GetGoodsInfo(goods(lp).ToString(), True, GoodsDR) = 0 Then

                    Dim strPrice As String = ""
                    If storeCode > 0 Then
                        strPrice = Price.ToString("#,0").PadLeft(10)
                    Else
                        If GoodsDR("Price") Is DBNull.Value Then
                            strPrice = " ".PadLeft(10)
                        Else
                            Dim dParam As Double = CDbl(GoodsDR("Price"))
                            strPrice = dParam.ToString("#,0").PadLeft(10)
                        End If
                    End If

                    Dim strCasePrice As String = ""
                    If storeCode > 0 Then
                        strCasePrice = CasePrice.ToString("#,0").PadLeft(10)
                    Else
                        If GoodsDR("CasePrice") Is DBNull.Value Then
                            strCasePrice = " ".PadLeft(10)
                        Else
                            Dim dParam As Double = CDbl(GoodsDR("CasePrice"))
                            strCasePrice = dParam.ToString("#,0").PadLeft(10)
                        End If
                    End If

                    Dim point As String = "  "
                    Dim iParam As Integer = 0
                    If Not GoodsDR("Point") Is DBNull.Value AndAlso Int32.TryParse(GoodsDR("Point").ToString(), iParam) AndAlso iParam = 2 Then
                        point = "除"
                    End If

                    Dim casePoint As String = "  "
                    iParam = 0
                    If Not GoodsDR("CasePoint") Is DBNull.Value AndAlso Int32.TryParse(GoodsDR("CasePoint").ToString(), iParam) AndAlso iParam = 2 Then
                        casePoint = "除"
                    End If
                    ' Same tax mapping as the load step: 0 非, 1 外, 2 内, and code 3, any other
                    ' value or null end as 内.
                    Dim taxConfig As String = ""
                    If GoodsDR("TaxConfig") Is DBNull.Value Then
                        taxConfig = "内"
                    Else
                        Select Case GoodsDR("TaxConfig").ToString()
                            Case "0"
                                taxConfig = "非"
                            Case "1"
                                taxConfig = "外"
                            Case "2"
                                taxConfig = "内"
                            Case "3"
                                taxConfig = "共"
                                taxConfig = "内"
                            Case Else
                                taxConfig = "内"
                        End Select
                    End If
                    Dim goodsName As String = ""
                    If Not GoodsDR("GoodsName") Is DBNull.Value Then
                        goodsName = GoodsDR("GoodsName").ToString()
                    End If
                    Dim PluCode As String = ""
                    'JanCode1
                    If GoodsDR("JanCode1") Is DBNull.Value Then
                        'JanCode2 
                        If Not GoodsDR("JanCode2") Is DBNull.Value Then
                            PluCode = GoodsDR("JanCode2").ToString()
                        End If
                    Else
                        PluCode = GoodsDR("JanCode1").ToString()
                    End If
                    ' New rows go right after the selected row, in the order chosen; e.g. a
                    ' selection at 2 with three goods inserts at 3, 4 and 5. With no selection
                    ' (-1) they start at index 0.
                    ListBox1.Items.Insert(selIndex + 1 + lp, GoodsDR("GoodsCode").ToString().PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & PluCode.PadLeft(13) & "|" & strPrice & point & "|" & strCasePrice & casePoint & "|" & taxConfig)
                    Label3.Text = "追加中..." & CStr(lp + 1) & "/" & CStr(goods.Length)
                    Application.DoEvents()
                End If
            Next

            ListBox1.Enabled = True
            ListBox1.Visible = True
            ' Selects the last inserted row at selIndex + count, e.g. 2 + 3 = 5.
            ListBox1.SelectedIndex = (selIndex + goods.Length)
            Label3.Text = CStr((ListBox1.SelectedIndex + 1)) & "/" & CStr(ListBox1.Items.Count)
        End If

        ListBox1.Select()
        ListBox1.Focus()

    End Sub

    Private Sub ButtonLabel3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel3.Click
        Dim selIndex As Integer = ListBox1.SelectedIndex
        ' Removes the selected row. The selection moves to the row that took its place, or to the
        ' new last row when the removed one was last; e.g. removing index 2 of 3 selects index 1.
        If selIndex >= 0 Then
            ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)

            If selIndex >= ListBox1.Items.Count Then
                ListBox1.SelectedIndex = (selIndex - 1)
            ElseIf ListBox1.Items.Count = 0 Then
            Else
                ListBox1.SelectedIndex = selIndex
            End If

            PutF11Enabled(False)

        End If
    End Sub


    ''' <summary>
    ''' Enter in the price box applies the price and moves to the case price box. Enter there
    ''' applies the case price and moves to the tax combo, and Enter in the combo applies the tax
    ''' and returns to the list, giving a keyboard loop over a row's fields.
    ''' </summary>
    Private Sub CampaignPriceBox_PressEnter() Handles CampaignPriceBox.PressEnter
        Call SetChangePrice()
        CampaignCasePriceBox.Select()
        CampaignCasePriceBox.Focus()
    End Sub
    Private Sub CampaignCasePriceBox_PressEnter() Handles CampaignCasePriceBox.PressEnter
        Call SetChangeCasePrice()
        ComboBox3.Select()
        ComboBox3.Focus()
    End Sub


    Private Sub ComboBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Escape is swallowed with no action; Enter applies the tax choice through
        ' SetChangeTaxConfig.
        If e.KeyChar = ControlChars.Cr OrElse e.KeyChar = ChrW(27) Then
            ''ビープ音を消す
            e.Handled = True

            If e.KeyChar = ControlChars.Cr Then
                '税を設定する
                SetChangeTaxConfig()
                ListBox1.Select()
                ListBox1.Focus()
            End If
        End If
    End Sub

    Private Sub DigitTextBoxC1_PressEnter() Handles DigitTextBoxC1.PressEnter
        InputBox_KeyPress(1)
    End Sub

    Private Sub StoreCodeBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles StoreCodeBox.KeyPress
        InputBox_KeyPress(2, e)
    End Sub

    Private Sub TextBoxC2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxC2.KeyPress
        InputBox_KeyPress(3, e)
    End Sub

    Private Sub DateTimePickerC3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePickerC3.KeyPress
        InputBox_KeyPress(4, e)
    End Sub

    Private Sub ListBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        InputBox_KeyPress(17, e)
    End Sub

    ''' <summary>
    ''' Shift+Up and Shift+Down move the selected row, the same as the up and down buttons.
    ''' </summary>
    Private Sub InputBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Shift AndAlso e.KeyCode = Keys.Up Then
            Call UpButtonClick()
        ElseIf e.Shift AndAlso e.KeyCode = Keys.Down Then
            Call DownButtonClick()
        End If
    End Sub

    ''' <summary>
    ''' Enter and Escape are marked handled to stop the beep; only Enter moves on, through the
    ''' overload that takes the field type.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ControlChars.Cr OrElse e.KeyChar = ChrW(27) Then
            ''ビープ音を消す
            e.Handled = True

            If e.KeyChar = ControlChars.Cr Then
                '確定する
                Call InputBox_KeyPress(type)
            End If
        End If
    End Sub
    ''' <summary>
    ''' type names the field: 1 code, 2 store, 3 caption, 4 start date, 17 list. Enter moves to the
    ''' next field, or to the previous one when ShiftKey is true, and the store combo is skipped
    ''' while it is disabled.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)
        ''コード
        If type = 1 Then
            ' Enter in the code box loads the code first, and does nothing when ShiftKey is true.
            If Not ShiftKey Then
                '価格番号にTABしたのと同じ動作をする
                Call DigitTextBoxC1_PressTab()

                If StoreCodeBox.Enabled Then
                    StoreCodeBox.Select()
                    StoreCodeBox.Focus()
                Else
                    ''店舗設定がない場合、設定日やリストへ
                    TextBoxC2.Select()
                    TextBoxC2.Focus()
                End If
            End If
            ''店舗コード
        ElseIf type = 2 Then
            If Not ShiftKey Then
                TextBoxC2.Select()
                TextBoxC2.Focus()
            Else
                DigitTextBoxC1.Select()
                DigitTextBoxC1.Focus()
            End If
            ''価格変更名称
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
            ''実施予定日
        ElseIf type = 4 Then
            If Not ShiftKey Then
                ListBox1.Select()
                ListBox1.Focus()
            Else
                TextBoxC2.Select()
                TextBoxC2.Focus()

            End If
            '商品価格
        ElseIf type = 17 Then
            If Not ShiftKey Then
                CampaignPriceBox.Select()
                CampaignPriceBox.Focus()
            Else
                DateTimePickerC3.Select()
                DateTimePickerC3.Focus()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Header changes make printLine stale, so printing is disabled.
    ''' </summary>
    Private Sub DateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePickerC3.ValueChanged
        PutF11Enabled(False)
    End Sub

    Private Sub TextBoxC2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxC2.TextChanged
        PutF11Enabled(False)
    End Sub

    Private Sub PrintCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintCancelButtonLabel.Click
        Call PrinterSub.PrnCanSub(Me, Config.GetOutSaleSlipPrinter())
    End Sub

    Private Sub Label2_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.DoubleClick
        Dim changePriceCode As Double = 0.0#
        Dim startDay As Date = Nothing
        ' Acts only when the label shows an executed date, the code box holds a positive code, and
        ' DB returns a non-empty start day for that code.
        If Label2.Text IsNot Nothing AndAlso Label2.Text.Length > 0 AndAlso _
            Double.TryParse(DigitTextBoxC1.Value, changePriceCode) AndAlso changePriceCode > 0 AndAlso _
            DB.GetChangePriceStartDay(changePriceCode, startDay) = 0 AndAlso startDay <> Nothing Then

            Dim msg As String = "実施済みを削除しますか？"
            ' When the start day is not in the future, the message adds that clearing leads to
            ' immediate execution and suggests changing the start date first.
            If startDay <= Now Then
                msg &= vbCrLf & vbCrLf & "実施予定日の設定について" & vbCrLf & "クリアしてもすぐ実施することになります" & vbCrLf & "先に実施予定日の変更を考慮してください"
            End If

            ' The second button, 削除, returns No and clears ActionDay; the version stamp and reload
            ' then follow as they do after a save.
            If MsgBoxForm.ShowBox(Me, "削除", msg, "取消", "削除", MsgBoxIcon.None, MsgBoxDefaultButton.Button1) = MsgBoxResult.No Then
                If DB.ClearChangePriceActionDay(changePriceCode) = 0 Then
                    Call DB.PutVersion(versionType, Now.ToString("yyyyMMddHHmmss"))
                    WriteStatusBar("登録完了", System.Drawing.Color.Black, 1)
                    MsgBoxForm.ShowBox(Me, "登録", "登録完了", "了解", MsgBoxIcon.None, MsgBoxDefaultButton.Button1)

                    Label2.Text = ""
                    ToolTip1.SetToolTip(Label2, Nothing)

                    editCode = -1.0#
                    DigitTextBoxC1_PressTab()
                End If
            End If

        End If
    End Sub

    Private Sub ButtonLabel8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabel8.Click
        ' Selects every row, hiding the list during the loop so it is not repainted for each item.
        If ListBox1.Items.Count > 0 Then
            ListBox1.Visible = False
            For lp As Integer = 0 To ListBox1.Items.Count - 1
                ListBox1.SetSelected(lp, True)
            Next

            ListBox1.Visible = True
        End If

    End Sub

    Private Sub ButtonLabel9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabel9.Click
        ListBox1.ClearSelected()
    End Sub
End Class
