''' <summary>
''' Maintains a customer's special goods prices. Entering a customer code shows the name and a
''' balance line, and loads that customer's special-priced goods into the item array and
''' RegisterGoodsTable1. item(n-1) is always table row n. The field add holds the row being edited:
''' PutAdd or a row selection fills it, the boxes change it, and SetRow writes it back by replacing
''' the selected row or appending. F10 saves every row to the database. Profit figures come from
''' cost prices and the current tax rate. Most goods actions require the Shared partnerCode to be
''' above zero.
''' </summary>
Public Class CustomerPriceMasterForm
    Inherits BaseFButtonForm1

    Public Structure goodsItemStructure
        Dim goodsCode As Double
        Dim goodsName As String
        Dim sectionCode As Integer
        Dim sectionName As String
        Dim goodsPrice As Double
        Dim caseGoodsPrice As Double
        Dim capacity As Double
        Dim caseAmount As Integer
        Dim taxRate As Double
        Dim taxConfig As Integer
        Dim costPrice As Double
        Dim costPrice2 As Double
        Dim costCasePrice As Double
        Dim costCasePrice2 As Double
        Dim costPriceTaxConfig As Integer
        Dim costPrice2TaxConfig As Integer
        Dim onePrice As Double
        Dim casePrice As Double
        Dim oneTaxConfig As Integer
        Dim specialOnePrice As Double
        Dim specialCasePrice As Double
        Dim goodsType As Integer
        Dim tegataDay As Date
        Dim pluCode As Double
    End Structure
    ''' <summary>
    ''' Shared across instances. Set only by PrintPartnerName after a successful customer lookup.
    ''' Goods entry, history, containers, delete and search all test it for a value above zero
    ''' before doing anything.
    ''' </summary>
    Private Shared partnerCode As Double = 0
    ''' <summary>
    ''' Shared position handed to SelectGoodsForm by the F7 history selector. Entering a customer or
    ''' clearing the screen resets it to 0.
    ''' </summary>
    Private Shared logSelectedIndex As Integer = 0
    ''' <summary>
    ''' Rows in table order, so item(i) is shown as table row i+1. Nothing means no rows. Every path
    ''' grows it one element at a time with ReDim Preserve, and every path that rebuilds it also
    ''' clears and rewrites the table so the two stay aligned.
    ''' </summary>
    Private item() As goodsItemStructure = Nothing
    ''' <summary>
    ''' Row being edited in the boxes. Assigning Nothing resets every field of the structure to its
    ''' default, so goodsCode 0 means nothing is loaded and SetRow ignores Enter.
    ''' </summary>
    Private add As goodsItemStructure = Nothing
    ''' <summary>
    ''' Last table row whose data SelectedRowChanged copied into the boxes. Reloading is skipped
    ''' when the same row is reported again. 0 means no row.
    ''' </summary>
    Private rowIndex As Integer = 0
    ''' <summary>
    ''' Set from ShowForm's type argument. Only the value 1 makes PrintPartnerName reload the
    ''' customer's saved price list.
    ''' </summary>
    Private actionType As Integer = 1

    Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()


        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' メニューとして呼び出し
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowForm(ByVal type As Integer, Optional ByVal closeNotify As Boolean = True)
        ' The caller's type decides whether entering a customer loads the existing list.
        ' PutCloseNotify is always given True here, whatever closeNotify holds.
        actionType = type
        Me.PutCloseNotify(True)
        Me.Cursor = Cursors.WaitCursor
        ' PriceBox format follows the configured number of decimal places. 3 gives "0.000" and 0
        ' gives "0". Any other setting keeps the format set in the designer.
        If Config.GetDecimalPointFigures() = 3 Then
            PriceBox.Format = "0.000"
        Else
            If Config.GetDecimalPointFigures() = 0 Then
                PriceBox.Format = "0"
            End If
        End If

        ' The base form's initial setup runs before the function keys are captioned and enabled
        ' below.
        Call Me.SetInitial(True)
        'フォームの大きさ変更
        Me.Width = 1280
        ' F1 is enabled with an empty caption, and its handler does nothing.
        Call PutF1Text("")
        Call PutF1Enabled(True)
        Call PutF2Text("得意先選択...")
        Call PutF2Enabled(True)
        Call PutF3Text("商品検索...")
        Call PutF3Enabled(True)
        Call PutF4Text("行編集...")
        Call PutF4Enabled(True)
        Call PutF5Text("画面クリア")
        Call PutF5Enabled(True)
        Call PutF6Text("相違リスト")
        Call PutF6Enabled(True)
        Call PutF7Text("得意先商品履歴...")
        Call PutF7Enabled(True)
        Call PutF8Text("空容器...")
        Call PutF8Enabled(True)
        Call PutF9Text("削除")
        Call PutF9Enabled(True)
        Call PutF10Text("登録")
        Call PutF10Enabled(True)
        Call PutF11Text("印刷")
        Call PutF11Enabled(True)
        Call PutF12Text("閉じる")
        Call PutF13Text("商品登録...")
        Call PutF13Enabled(True)
        Call WriteStatusBar(" ", Color.Black, 1)
        Call WriteStatusBar("M:得意先マスタ ", Color.Black, 2)
        Me.Cursor = Cursors.Hand
        ' Reuses the F5 clear so each opening starts with no rows, no edited goods and an empty
        ' customer box.
        Call F5Button_Click()

        ' Focus goes to the customer code because goods entry requires a customer first.
        PartnerCodeBox.Select()
        PartnerCodeBox.Focus()

        ' The form is shown modelessly, so ShowForm returns while the form stays open.
        Call Me.Show()
    End Sub

    ''' <summary>
    ''' PageUp and PageDown scroll the table without changing the selection. M opens the customer
    ''' master for the typed code. The plus key, main or keypad, shows the customer's price history
    ''' while a price box has focus.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.PageUp Then
            Me.RegisterGoodsTable1.ScrollUpNonSelect()
        ElseIf e.KeyCode = Keys.PageDown Then
            Me.RegisterGoodsTable1.ScrollDownNonSelect()
        ElseIf e.KeyCode = Keys.M Then
            Dim partnerCode2 As Double = 0
            Dim partnerName As String = ""

            ' Only a numeric customer code opens the master form. Afterwards a positive
            ' partnerCode2 re-runs the customer Enter handler, which refreshes the name, the
            ' balance line and the list.
            If Double.TryParse(PartnerCodeBox.Value, partnerCode2) Then
                PartnerMasterForm.ShowForm(Me, 1, CInt(Config.GetStoreNo()), partnerCode2, partnerName)

                If partnerCode2 > 0 Then
                    Call PartnerCodeBox_PressEnter()
                End If
            End If
        ElseIf e.KeyCode = Keys.Oemplus OrElse e.KeyCode = Keys.Add Then
            ' Matched by control name, so the history popup appears only while one of the two
            ' price boxes has focus.
            If Me.ActiveControl.Name = "PriceBox" OrElse Me.ActiveControl.Name = "CasePriceBox" Then
                '価格ログを表示する
                Dim log As String = Nothing
                Dim detalNum() As Integer = Nothing
                Dim slipNumber() As Integer = Nothing
                Dim onePrice() As Double = Nothing
                Dim casePrice() As Double = Nothing
                Dim slipDateTime() As DateTime = Nothing

                ' The popup is anchored to PriceBox even when CasePriceBox has focus. It is moved
                ' right by PriceBox's width further down.
                Dim pos As Point = PriceBox.PointToScreen(PriceBox.ClientRectangle.Location) '座標はPriceBoxを基準

                ' History is read for the current customer and add.goodsCode. When no goods is
                ' being edited, that code is 0.
                If DB.GetCustomerPriceLog2(CInt(Config.GetStoreNo()), partnerCode, add.goodsCode, detalNum, slipNumber, onePrice, casePrice, slipDateTime) = 0 Then
                    ' The popup body is built only when all five arrays exist, are non-empty and
                    ' have the same length. Otherwise log stays Nothing and the popup shows only
                    ' its header.
                    If detalNum IsNot Nothing AndAlso detalNum.Length > 0 AndAlso slipNumber IsNot Nothing AndAlso slipNumber.Length > 0 AndAlso onePrice IsNot Nothing AndAlso onePrice.Length > 0 AndAlso casePrice IsNot Nothing AndAlso casePrice.Length > 0 AndAlso slipDateTime IsNot Nothing AndAlso slipDateTime.Length > 0 Then
                        If detalNum.Length = slipNumber.Length AndAlso detalNum.Length = onePrice.Length AndAlso detalNum.Length = casePrice.Length AndAlso detalNum.Length = slipDateTime.Length Then
                            For ii As Integer = 0 To detalNum.Length - 1
                                ' A positive slipNumber makes a case line whose amount is
                                ' slipNumber times casePrice. Otherwise a single-unit line uses
                                ' detalNum and onePrice. Example: slipNumber 3 and casePrice 2,400
                                ' give "|ｹｰｽ|     3|     7,200|@     2,400" after the date.
                                If slipNumber(ii) > 0 Then
                                    'ケース
                                    log &= slipDateTime(ii).ToString("yyyy/MM/dd") & "|ｹｰｽ|" & slipNumber(ii).ToString("#,0").PadLeft(6) & "|" & CDbl(slipNumber(ii) * casePrice(ii)).ToString("#,0").PadLeft(10) & "|@" & casePrice(ii).ToString("#,0").PadLeft(10) & vbCrLf
                                Else
                                    'バラ
                                    log &= slipDateTime(ii).ToString("yyyy/MM/dd") & "|ﾊﾞﾗ|" & detalNum(ii).ToString("#,0").PadLeft(6) & "|" & CDbl(detalNum(ii) * onePrice(ii)).ToString("#,0").PadLeft(10) & "|@" & onePrice(ii).ToString("#,0").PadLeft(10) & vbCrLf
                                End If
                            Next

                            ' Every appended line ends with vbCrLf, so cutting at the last one
                            ' removes only the trailing line break.
                            log = log.Substring(0, log.LastIndexOf(vbCrLf))
                        End If
                    End If
                End If

                pos.X += PriceBox.Width

                ' The header columns line up with the padded date, count, amount and unit-price
                ' fields built above.
                ChipForm.ShowPopup(Me, "   売上日    個数      金額", log, pos, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' F1ボタンが押された（はい／いいえの質問）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F1Button_Click()

    End Sub

    ''' <summary>
    ''' F2ボタンが押された場合の動作を行う
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F2Button_Click()
        ' The selector receives the store number and mode 1. The code is taken only when it
        ' returns 0 with a positive pcode.
        Dim storeNo As Integer = CInt(Config.GetStoreNo())
        Dim pcode As Integer = 0
        Dim selectIndex As Integer = 0

        If SelectPartnerForm.ShowForm(Me, storeNo, 1, pcode, selectIndex) = 0 AndAlso pcode > 0 Then
            ' PrintPartnerName loads the name and list for the chosen code. The goods code text is
            ' then selected so the next typed code replaces it.
            PartnerCodeBox.Value = pcode.ToString()
            PrintPartnerName()
            GoodsCodeBox.Select()
            GoodsCodeBox.Focus()
            GoodsCodeBox.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' F3ボタンが押された場合の動作を行う
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F3Button_Click()
        ' Does nothing until a customer has been entered; see SearchGoods.
        SearchGoods()
    End Sub

    ''' <summary>
    ''' F4ボタンが押された場合の動作を行う
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F4Button_Click()
        ' With rows present, RowNumberForm asks for a row number and whether to delete it. Edit
        ' loads the row into the boxes, and delete rebuilds the list without it.
        If item IsNot Nothing AndAlso item.Length > 0 Then
            '行の編集
            Dim editNo As Integer = RegisterGoodsTable1.SelectedRow

            ' With no table selection the suggested row is the last one, because item.Length
            ' equals the last table row number.
            If editNo < 1 Then
                editNo = item.Length
            End If

            Dim delete As Boolean = False

            ' The chosen number must be from 1 to item.Length, because it is used as a 1-based
            ' index into item. Any other answer clears the selection.
            If RowNumberForm.ShowForm(editNo, delete) = 0 AndAlso editNo > 0 AndAlso item.Length >= editNo Then
                If delete Then
                    If MsgBoxForm.ShowBox(Me, "削除確認", "行削除しますか？", "はい", "いいえ", 0, 0) = 1 Then
                        '行を削除
                        add = Nothing
                        GoodsCodeBox.Text = ""
                        GoodsNameBox.Text = ""
                        TaxConfigBox.SelectedIndex = -1
                        PriceBox.Value = ""
                        CasePriceBox.Value = ""
                        Me.Label3.Text = "容量：" & vbCrLf & "入数："
                        Me.Label4.Text = "仕入値：" & vbCrLf & "利益額：" & vbCrLf & "利益率："
                        Me.Label5.Text = "仕入値：" & vbCrLf & "利益額：" & vbCrLf & "利益率："
                        WriteRate()
                        '配列を再作成
                        Dim tmp() As goodsItemStructure = item
                        item = Nothing
                        '画面クリア
                        RegisterGoodsTable1.SelectedRow = 0
                        RegisterGoodsTable1.ClearRowTextAll()

                        ' Shrinks a table that grew past its visible rows back to VisibleRow rows
                        ' before the rows are rewritten.
                        If RegisterGoodsTable1.RowLength > RegisterGoodsTable1.VisibleRow Then
                            RegisterGoodsTable1.RowLength = RegisterGoodsTable1.VisibleRow
                        End If

                        ' Deleting the only row leaves item as Nothing and the table empty.
                        If tmp.Length > 1 Then
                            For ii As Integer = 0 To tmp.Length - 1
                                If ii <> editNo - 1 Then
                                    If item Is Nothing OrElse item.Length = 0 Then
                                        ReDim Preserve item(0)
                                    Else
                                        ReDim Preserve item(item.Length)
                                    End If

                                    item(item.Length - 1) = tmp(ii)
                                    Call WriteTableRow(item(item.Length - 1))
                                End If
                            Next
                        End If
                    End If
                Else
                    ' Editing copies the stored row into add and the boxes, and selects that table
                    ' row so SetRow replaces it instead of appending.
                    add = item(editNo - 1)
                    GoodsCodeBox.Text = add.goodsCode.ToString
                    GoodsCodeBox.Select()
                    GoodsCodeBox.Focus()
                    GoodsNameBox.Text = add.goodsName

                    ' A taxConfig outside 0 to 2, such as the -1 given to goods type 8, is shown
                    ' as index 1.
                    If add.taxConfig >= 0 AndAlso add.taxConfig < 3 Then
                        TaxConfigBox.SelectedIndex = add.taxConfig
                    Else
                        TaxConfigBox.SelectedIndex = 1
                    End If

                    PriceBox.Value = add.goodsPrice.ToString
                    CasePriceBox.Value = add.caseGoodsPrice.ToString
                    RegisterGoodsTable1.SelectedRow = editNo
                    Me.Label3.Text = "容量：" & add.capacity.ToString & vbCrLf & "入数：" & add.caseAmount.ToString
                    WriteRate()
                End If
            Else
                RegisterGoodsTable1.SelectedRow = 0
            End If
        Else
            RegisterGoodsTable1.SelectedRow = 0
        End If
    End Sub

    ''' <summary>
    ''' F5ボタンが押された場合の動作を行う
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F5Button_Click()
        ' Clears every list and edit-area field and returns focus to the customer code box.
        ' partnerCode is not reset.
        item = Nothing
        add = Nothing
        rowIndex = 0

        Me.Label3.Text = "容量：" & vbCrLf & "入数："
        Me.Label4.Text = "仕入値：" & vbCrLf & "利益額：" & vbCrLf & "利益率："
        Me.Label5.Text = "仕入値：" & vbCrLf & "利益額：" & vbCrLf & "利益率："
        logSelectedIndex = 0
        RegisterGoodsTable1.SelectedRow = 0
        RegisterGoodsTable1.ClearRowTextAll()

        If RegisterGoodsTable1.RowLength > RegisterGoodsTable1.VisibleRow Then
            RegisterGoodsTable1.RowLength = RegisterGoodsTable1.VisibleRow
        End If

        PartnerCodeBox.Value = ""
        PartnerCodeBox.Select()
        PartnerCodeBox.Focus()
        PartnerNameLabel.Text = ""
        GoodsCodeBox.Text = ""
        GoodsNameBox.Text = ""
        PriceBox.Value = ""
        CasePriceBox.Value = ""
        TaxConfigBox.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' F6ボタンが押された場合の動作
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F6Button_Click()
        ' The progress form is shown with Owner as its parent. DoEvents lets it paint before the
        ' database call blocks.
        CalcForm.ShowForm(Owner, "処理中", True)
        Application.DoEvents()
        Dim writeText() As String = {Nothing}
        ' The database call fills writeText with the mismatch list. It is sent to the VP880 class
        ' when the printer type is "VP880" or "1", otherwise to Printer2, with 0 as Start4's third
        ' argument.
        Call DB.PutCustomerPriceUnMatchList(writeText)

        CalcForm.CloseForm()

        If Config.GetOutSaleSlipPrinterType() = "VP880" OrElse Config.GetOutSaleSlipPrinterType() = "1" Then
            Dim prn As New VP880()
            prn.Start4(writeText, Me, 0, Nothing)
        Else
            Dim prn As New Printer2()
            prn.Start4(writeText, Me, 0, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' F7ボタンが押された場合の動作
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F7Button_Click()
        ' The history selector is opened in mode 1 with logSelectedIndex. A chosen goods is loaded
        ' into the edit area as goods type 1 along with the returned date.
        If partnerCode > 0 Then
            Dim goodsCode As Double = 0
            Dim ts As Date = Nothing
            Dim delete As Boolean = False

            If SelectGoodsForm.ShowForm(Me, partnerCode, 1, 1, goodsCode, ts, delete, logSelectedIndex) = 0 Then
                PutAdd(goodsCode, 1, ts)
            End If
        End If
    End Sub

    ''' <summary>
    ''' F8ボタンが押された場所の動作を行う
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F8Button_Click()
        ' add is cleared first so nothing from an earlier edit carries over. The selector is
        ' opened in mode 5 with -2 as its index. The chosen goods is loaded with goods type 5,
        ' which PutAdd uses only when the goods record has no GoodsType.
        If partnerCode > 0 Then
            add = Nothing
            Dim goodsCode As Double = 0
            Dim ts As Date = Nothing
            Dim delete As Boolean = False

            If SelectGoodsForm.ShowForm(Me, partnerCode, 1, 5, goodsCode, Nothing, delete, -2) = 0 Then
                PutAdd(goodsCode, 5, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' F9ボタンがクリックされたときの動作を行う
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F9Button_Click()
        If partnerCode > 0 Then
            ' Button 2 is the "削除" button. The database rows for this customer are cleared, but
            ' item and the table on screen are left as they are.
            If MsgBoxForm.ShowBox(Me, "削除", "削除しますか", "取消", "削除", 0, 0) = 2 Then
                If DB.ClearCustomerPrice(CInt(Config.GetStoreNo()), partnerCode) = 0 Then
                    MsgBoxForm.ShowBox(Me, "削除", "削除しました", "了解", 0, 0)
                Else
                    MsgBoxForm.ShowBox(Me, "削除", "削除に失敗しました", "了解", 0, 0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' F10ボタンがクリックされたときの動作を行う
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F10Button_Click()
        ' Nothing happens with an empty list. Button 2 confirms.
        If item IsNot Nothing AndAlso item.Length > 0 Then
            If MsgBoxForm.ShowBox(Me, "登録", "登録しますか", "取消", "登録", 0, 0) = 2 Then
                For ii As Integer = 0 To item.Length - 1
                    ' Rows of goods type 8 are not saved. Every other row is stored with its
                    ' single price, case price and taxConfig.
                    If item(ii).goodsType <> 8 Then
                        DB.PutCustomerPrice(CInt(Config.GetStoreNo()), partnerCode, item(ii).goodsCode, item(ii).goodsPrice, True, item(ii).caseGoodsPrice, True, item(ii).taxConfig)
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' F11ボタンが押された場合の動作を行う
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F11Button_Click()
        ' Button 1 is print, 2 preview and 3 cancel. Cancel, or an empty list, prints nothing.
        Dim result As Integer = MsgBoxForm.ShowBox(Me, "印刷確認", "印刷しますか", "印刷", "プレビュー", "取消", 0, 0)

        If (result = 1 OrElse result = 2) AndAlso item IsNot Nothing Then
            ' Result 1 passes 1 and result 2 passes 0 as Start4's third argument.
            Dim preview As Integer = CInt(IIf(result = 1, 1, 0))

            ' The upper bound is item.Length+3, so entries 0 to 2 stay Nothing, entry 3 is the
            ' header and rows start at entry 4. Example: two rows give six entries, with the rows
            ' at 4 and 5.
            Dim writeText(item.Length + 3) As String
            writeText(3) = "  番  号  |商品コード|   商  品  名                 |  ＰＬＵコード |  バラ価格 | ケース価格"

            For ii As Integer = 0 To item.Length - 1
                ' Fixed widths keep columns under the header: row number 10, code 10, name 30
                ' through MyString.PadRight, PLU 15, and each price prefixed with "\" and padded
                ' to 11.
                writeText(ii + 4) = (ii + 1).ToString("0").PadLeft(10) & "|" & item(ii).goodsCode.ToString.PadLeft(10) & "|" & MyString.PadRight(item(ii).goodsName.ToString, 30) & "|" & item(ii).pluCode.ToString.PadLeft(15) & "|" & ("\" & item(ii).goodsPrice.ToString("#,0")).PadLeft(11) & "|" & ("\" & item(ii).caseGoodsPrice.ToString("#,0")).PadLeft(11)
            Next

            If writeText IsNot Nothing AndAlso writeText.Length > 0 Then
                ' The same printer choice as F6: the VP880 class for type "VP880" or "1", Printer2
                ' otherwise.
                If Config.GetOutSaleSlipPrinterType() = "VP880" OrElse Config.GetOutSaleSlipPrinterType() = "1" Then
                    Dim prn As New VP880()
                    prn.Start4(writeText, Me, preview, Nothing)
                Else
                    Dim prn As New Printer2()
                    prn.Start4(writeText, Me, preview, Nothing)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' F12ボタンが押された
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F12Button_Click()
        ' Button 1 ("はい") closes the form through the base CloseForm.
        If MsgBoxForm.ShowBox(Me, "終了確認", "閉じますか？", "はい", "いいえ", 0, 0) = 1 Then
            Me.CloseForm()
        End If
    End Sub

    ''' <summary>
    ''' 商品登録
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F13Button_Click()
        ' F13 is disabled while the goods master is open, so the closed handler is attached only
        ' once at a time.
        Me.Cursor = Cursors.WaitCursor
        Call PutF13Enabled(False)
        AddHandler GoodsMasterForm.ClosedForm, AddressOf F13Closed
        Call GoodsMasterForm.ShowForm(Me)
        ' This form is hidden until the goods master raises ClosedForm.
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Detaches itself from ClosedForm so a later F13 does not add a second handler. It then
    ''' re-enables F13 and shows this form again.
    ''' </summary>
    Private Sub F13Closed(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.Hand
        RemoveHandler GoodsMasterForm.ClosedForm, AddressOf F13Closed
        Call PutF13Enabled(True)

        Me.Visible = True
        Me.Focus()
    End Sub

    ''' <summary>
    ''' 得意先コードボックスのエンター押下
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PartnerCodeBox_PressEnter() Handles PartnerCodeBox.PressEnter
        ' Entering a customer restarts the F7 history position at 0.
        logSelectedIndex = 0

        ' Shift+Enter leaves the list and focus unchanged. Plain Enter looks up the customer and
        ' moves to goods code entry.
        If Not ShiftKey Then
            PrintPartnerName()
            GoodsCodeBox.Select()
            GoodsCodeBox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' 得意先名表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrintPartnerName()
        ' partnerCode changes only when the box holds the code of a known customer. Goods entry, history,
        ' containers, delete and search all require partnerCode > 0.
        logSelectedIndex = 0
        ' dr receives the customer row used for the name and the balance line.
        Dim dr As DataRow = Nothing
        Dim newPartnerCode As Double = 0

        ' Succeeds only when the text is numeric, the lookup returns 0, a row comes back and its
        ' Name is not null.
        If Double.TryParse(PartnerCodeBox.Value, newPartnerCode) AndAlso DB.GetCustomerInfo(CInt(Config.GetStoreNo()), newPartnerCode, dr) = 0 AndAlso dr IsNot Nothing AndAlso dr("Name") IsNot DBNull.Value Then
            partnerCode = newPartnerCode
            PartnerNameLabel.Text = dr("Name").ToString
            ' Fills LabelPreNow with the previous bill, previous payment and current bill for this
            ' customer.
            Call KakeHyouji(dr)

            ' Only action type 1 replaces the list. Every other type keeps the rows already
            ' entered.
            If actionType = 1 Then
                '一覧取り出し

                item = Nothing
                add = Nothing
                RegisterGoodsTable1.SelectedRow = 0
                RegisterGoodsTable1.ClearRowTextAll()

                If RegisterGoodsTable1.RowLength > RegisterGoodsTable1.VisibleRow Then
                    RegisterGoodsTable1.RowLength = RegisterGoodsTable1.VisibleRow
                End If

                Dim traderows() As DataRow = Nothing
                Dim goodsrows() As DataRow = Nothing
                Dim onerow As DataRow = Nothing
                Dim goodsPrice As Double = 0
                Dim caseGoodsPrice As Double = 0
                Dim ret As Integer = 0
                Dim iRet As Integer = 0
                Dim sp As Boolean = False
                Dim fsp As Boolean = False

                ' DoEvents lets the progress form paint before the list query blocks.
                CalcForm.ShowForm(Me, "処理中", True)
                Application.DoEvents()

                ' traderows and goodsrows come back as parallel arrays: goodsrows(ii) is the goods
                ' record for price row ii.
                ret = DB.GetCustomerPriceList(Me, CInt(Config.GetStoreNo()), partnerCode, 1, False, traderows, goodsrows)

                If ret = 0 AndAlso traderows IsNot Nothing AndAlso traderows.Length > 0 Then
                    For ii As Integer = 0 To traderows.Length - 1
                        goodsPrice = 0
                        caseGoodsPrice = 0
                        Double.TryParse(traderows(ii)("Price").ToString, goodsPrice)
                        Double.TryParse(traderows(ii)("CasePrice").ToString, caseGoodsPrice)
                        sp = CBool(traderows(ii)("Special"))
                        fsp = CBool(traderows(ii)("CaseSpecial"))

                        ' A price row is listed only when its single price is non-zero and
                        ' Special, or its case price is non-zero and CaseSpecial. Example: Price
                        ' 120 without Special and CasePrice 2,400 with CaseSpecial is kept, with
                        ' goodsPrice 0 and caseGoodsPrice 2,400.
                        If (goodsPrice = 0 OrElse sp = False) AndAlso (caseGoodsPrice = 0 OrElse fsp = False) Then
                            Continue For
                        End If

                        ' The new slot is created before it is filled, so item(item.Length - 1)
                        ' below is that slot.
                        If item IsNot Nothing AndAlso item.Length > 0 Then
                            ReDim Preserve item(item.Length)
                        Else
                            ReDim item(0)
                        End If

                        With item(item.Length - 1)
                            .goodsCode = CDbl(goodsrows(ii)("GoodsCode"))

                            ' The price-row lookup writes straight into the new element's fields.
                            ' Several of them are overwritten further down from the trade row.
                            iRet = DB.GetCustomerPriceRow(CInt(Config.GetStoreNo()), partnerCode, .goodsCode, onerow, .onePrice, .casePrice, .oneTaxConfig, .sectionCode, .sectionName, .specialOnePrice, .specialCasePrice)

                            ' Fields are filled and the row drawn only when the lookup returns 0
                            ' and onerow is not DBNull.
                            If iRet = 0 AndAlso onerow IsNot DBNull.Value Then
                                .goodsName = goodsrows(ii)("GoodsName").ToString
                                .sectionCode = CInt(goodsrows(ii)("SectionCode"))
                                ' The stored prices keep only the special part: a non-special
                                ' price becomes 0 in the list, even though it was read.
                                .goodsPrice = CDbl(IIf(sp, goodsPrice, 0))
                                .caseGoodsPrice = CDbl(IIf(fsp, caseGoodsPrice, 0))
                                .taxConfig = 0

                                ' A null or non-numeric TaxConfig gives 0, because TryParse writes
                                ' 0 when it fails.
                                If traderows(ii)("TaxConfig") IsNot DBNull.Value Then
                                    Integer.TryParse(traderows(ii)("TaxConfig").ToString, .taxConfig)
                                End If

                                If goodsrows(ii)("Capacity") IsNot DBNull.Value Then
                                    Double.TryParse(goodsrows(ii)("Capacity").ToString, .capacity)
                                Else
                                    .capacity = 0
                                End If

                                If goodsrows(ii)("CaseAmount") IsNot DBNull.Value Then
                                    Integer.TryParse(goodsrows(ii)("CaseAmount").ToString, .caseAmount)
                                Else
                                    .caseAmount = 0
                                End If

                                If onerow("CostPrice") IsNot DBNull.Value Then
                                    .costPrice = CDbl(onerow("CostPrice"))
                                End If

                                If onerow("CostPrice2") IsNot DBNull.Value Then
                                    .costPrice2 = CDbl(onerow("CostPrice2"))
                                End If

                                ' Case cost is the stored CostCasePrice when it is non-zero.
                                ' Otherwise it is costPrice times CaseAmount, passed through
                                ' MyRound.Round with 5 and -3. Example: cost 85 and CaseAmount 24
                                ' hand 2,040 to Round. With CaseAmount null, the value filled by
                                ' the lookup stays.
                                If onerow("CostCasePrice") IsNot DBNull.Value AndAlso CDbl(onerow("CostCasePrice")) <> 0 Then
                                    .costCasePrice = CDbl(onerow("CostCasePrice"))
                                Else
                                    If onerow("CaseAmount") IsNot DBNull.Value Then
                                        .costCasePrice = MyRound.Round(.costPrice * CInt(onerow("CaseAmount")), 5, -3)
                                    End If
                                End If

                                ' Same rule for the second cost price.
                                If onerow("CostCasePrice2") IsNot DBNull.Value AndAlso CDbl(onerow("CostCasePrice2")) <> 0 Then
                                    .costCasePrice2 = CDbl(onerow("CostCasePrice2"))
                                Else
                                    If onerow("CaseAmount") IsNot DBNull.Value Then
                                        .costCasePrice2 = MyRound.Round(.costPrice2 * CInt(onerow("CaseAmount")), 5, -3)
                                    End If
                                End If

                                If onerow("CostPriceTaxConfig") IsNot DBNull.Value Then
                                    Integer.TryParse(onerow("CostPriceTaxConfig").ToString, .costPriceTaxConfig)
                                Else
                                    .costPriceTaxConfig = 0
                                End If

                                If onerow("CostPrice2TaxConfig") IsNot DBNull.Value Then
                                    Integer.TryParse(onerow("CostPrice2TaxConfig").ToString, .costPrice2TaxConfig)
                                Else
                                    .costPrice2TaxConfig = 0
                                End If

                                ' The trade row's raw prices replace what the lookup returned.
                                ' onePrice and specialOnePrice always equal Price, whether or not
                                ' it is special.
                                .onePrice = goodsPrice
                                .casePrice = caseGoodsPrice
                                .oneTaxConfig = .taxConfig
                                .specialOnePrice = goodsPrice
                                .specialCasePrice = caseGoodsPrice

                                ' A missing GoodsType counts as type 1.
                                If goodsrows(ii)("GoodsType") IsNot DBNull.Value Then
                                    Integer.TryParse(goodsrows(ii)("GoodsType").ToString, .goodsType)
                                Else
                                    .goodsType = 1
                                End If

                                .tegataDay = Nothing

                                ' The PLU code comes from the first non-null of JanCode1 to
                                ' JanCode3. A non-numeric value leaves 0, because TryParse writes
                                ' 0 when it fails.
                                If goodsrows(ii)("JanCode1") IsNot DBNull.Value Then
                                    Double.TryParse(goodsrows(ii)("JanCode1").ToString, .pluCode)
                                ElseIf goodsrows(ii)("JanCode2") IsNot DBNull.Value Then
                                    Double.TryParse(goodsrows(ii)("JanCode2").ToString, .pluCode)
                                ElseIf goodsrows(ii)("JanCode3") IsNot DBNull.Value Then
                                    Double.TryParse(goodsrows(ii)("JanCode3").ToString, .pluCode)
                                Else
                                    .pluCode = 0
                                End If

                                Call Application.DoEvents()
                                ' The progress text shows row n of the total. DoEvents on both
                                ' sides lets the text paint and the cancel button be clicked.
                                Call CalcForm.SetText((ii + 1).ToString & "/" & traderows.Length.ToString & " (2/2)")
                                Call Application.DoEvents()

                                ' On cancel the loop exits here, after this element was filled but
                                ' before WriteTableRow draws it.
                                If CalcForm.GetCancelFlag() Then
                                    Exit For
                                End If

                                ' Appends a table row, so the table keeps the same order as item.
                                Call WriteTableRow(item(item.Length - 1))
                            End If
                        End With

                        ' A failed lookup removes the slot added for this row. Example: three
                        ' elements shrink to two with ReDim Preserve item(1), and a lone element
                        ' sets item to Nothing.
                        If Not (iRet = 0 AndAlso onerow IsNot DBNull.Value) Then
                            If item.Length > 1 Then
                                ReDim Preserve item(item.Length - 2)
                            Else
                                item = Nothing
                            End If
                        End If
                    Next
                End If

                '画面表示
                CalcForm.CloseForm()
            End If
        Else
            ' On a failed lookup only the name label is cleared. partnerCode, the balance line and
            ' the current list keep their earlier values.
            PartnerNameLabel.Text = ""
        End If
    End Sub

    Private Sub KakeHyouji(ByVal dr As DataRow)
        Dim storeNo As Integer = CInt(Config.GetStoreNo())
        ' The bill structure is keyed by partnerCode. PrintString.Calc is run as of Now and fills
        ' the amounts shown.
        Dim bill As VP880.billStructure = Nothing
        bill.code = partnerCode

        Call PrintString.Calc(storeNo, 1, partnerCode, dr, Now, Nothing, bill)

        ' The label shows, in yen, the previous bill, the previous payment and the current bill,
        ' each with thousands separators.
        LabelPreNow.Text = "前回請求額:" & bill.preAmount.ToString("#,0") & "円 前回入金額:" & bill.preIn.ToString("#,0") & "円 請求額:" & bill.total.ToString("#,0") & "円"
    End Sub

    ''' <summary>
    ''' Builds the same label as KakeHyouji by summing the customer's slips since the last billing
    ''' cut-off with local rules.
    ''' </summary>
    Private Sub KakeHyouji2(ByVal dr As DataRow)
        Dim storeNo As Integer = CInt(Config.GetStoreNo())
        Dim traderows() As DataRow = Nothing
        Dim goodsrows()() As DataRow = Nothing
        Dim preCalcOnly As DataRow = Nothing
        Dim lastDay As Date = Nothing
        Dim nowDate As Date = Now

        Dim iPayDay1 As Integer = 0
        ' PayDay1 that is not numeric leaves 0, which later leaves lastDay at the default date.
        Integer.TryParse(dr("PayDay1").ToString, iPayDay1)

        '前回請求
        Dim preTotal As Double = 0
        Dim preIn As Double = 0
        Dim preDisc As Double = 0
        Dim preZandaka As Double = 0
        Dim nowIn As Double = 0
        Dim nowDisc As Double = 0
        Dim total As Double = 0
        Dim totalTax As Double = 0
        Dim totalDisc As Double = 0
        Dim taxAll As Double = 0
        Dim billTotal As Double = 0

        ' With a previous report, slips are counted from the day after its FixedDay. Its total,
        ' payment and discount are read when not null.
        If DB.GetCustomerPreReport(storeNo, partnerCode, nowDate, preCalcOnly) = 0 AndAlso preCalcOnly IsNot Nothing Then
            If Date.TryParse(preCalcOnly("FixedDay").ToString, lastDay) Then
                lastDay = lastDay.AddDays(1)
            End If

            If preCalcOnly("PreTotal") IsNot DBNull.Value Then
                Double.TryParse(preCalcOnly("PreTotal").ToString, preTotal)
            End If

            If preCalcOnly("PreIn") IsNot DBNull.Value Then
                Double.TryParse(preCalcOnly("PreIn").ToString, preIn)
            End If

            If preCalcOnly("PreDiscount") IsNot DBNull.Value Then
                Double.TryParse(preCalcOnly("PreDiscount").ToString, preDisc)
            End If
        Else
            ' Without a previous report, PayDay1 33 starts from the first of the current month.
            ' Any other non-zero value starts one month back plus one day; from the 15th, that is
            ' the 16th of the previous month.
            If iPayDay1 = 33 Then
                lastDay = New Date(nowDate.Year, nowDate.Month, 1)
            ElseIf iPayDay1 <> 0 Then
                Dim w As Date = nowDate.AddMonths(-1)
                lastDay = w.AddDays(1)
            End If
        End If

        Dim goodsType As Integer = 0
        Dim taxConfig As Integer = 0
        Dim goodsName As String = ""
        Dim goodsPrice As Double = 0
        Dim goodsQuantity As Double = 0
        Dim goodsCaseQuantity As Double = 0
        Dim goodsAmount As Double = 0
        Dim totalR As Double = 0
        Dim taxTotalR As Double = 0
        '入金額
        Dim inTotal As Double = 0
        '値引き（商品としての値引き）額
        Dim totalC2 As Double = 0

        Dim sumGoukeiC As Double = 0
        Dim sumTotalC1 As Double = 0
        Dim sumTotalC21 As Double = 0
        Dim sumTaxTotalC As Double = 0
        Dim sumTaxInTotalC As Double = 0
        Dim sumTotalC3 As Double = 0

        '値引き合計
        Dim goukeiC As Double = 0
        '売上_課税_値引き
        Dim totalC1 As Double = 0
        '売上_内税_値引き
        Dim totalC21 As Double = 0
        '値引き消費税
        Dim taxTotalC As Double = 0
        '値引き内税消費税
        Dim taxInTotalC As Double = 0
        '売上_非課税_値引き
        Dim totalC3 As Double = 0

        Dim sumGoukei As Double = 0
        Dim sumTotal1 As Double = 0
        Dim sumTotal2 As Double = 0
        Dim sumTaxTotal As Double = 0
        Dim sumTaxInTotal As Double = 0
        Dim sumTotal3 As Double = 0

        '売上合計
        Dim goukei As Double = 0
        '売上(課税)
        Dim total1 As Double = 0
        '売上(内税)
        Dim total2 As Double = 0
        '売上(消費税)
        Dim taxTotal As Double = 0
        '売上(内税消費税)
        Dim taxInTotal As Double = 0
        '売上(非課税)
        Dim total3 As Double = 0

        Dim taxR As Double

        ' goodsrows is jagged: goodsrows(ii) holds the detail lines of slip traderows(ii).
        DB.GetCustomerReport(storeNo, partnerCode, lastDay, nowDate, traderows, goodsrows)

        If traderows IsNot Nothing AndAlso traderows.Length > 0 Then
            For ii As Integer = 0 To traderows.Length - 1
                If goodsrows IsNot Nothing AndAlso goodsrows.Length > 0 AndAlso goodsrows(ii) IsNot Nothing AndAlso goodsrows(ii).Length > 0 Then
                    taxR = 0
                    ' The tax rate is looked up by each slip's own date, so slips on either side
                    ' of a rate change use different rates.
                    DB.GetTaxRate(taxR, CDate(traderows(ii)("SlipDateTime")))

                    '値引き計算
                    goukeiC = 0
                    totalC1 = 0
                    totalC21 = 0
                    taxTotalC = 0
                    taxInTotalC = 0
                    totalC3 = 0

                    '売上計算
                    goukei = 0
                    total1 = 0
                    total2 = 0
                    taxTotal = 0
                    taxInTotal = 0
                    total3 = 0

                    For iGoods As Integer = 0 To goodsrows(ii).Length - 1
                        ' Missing or non-numeric values default to goods type 1, tax setting 1,
                        ' and amount, price and quantities 0.
                        If goodsrows(ii)(iGoods)("GoodsType") Is DBNull.Value OrElse Integer.TryParse(goodsrows(ii)(iGoods)("GoodsType").ToString, goodsType) = False Then
                            goodsType = 1
                        End If

                        If goodsrows(ii)(iGoods)("TaxConfig") Is DBNull.Value OrElse Integer.TryParse(goodsrows(ii)(iGoods)("TaxConfig").ToString, taxConfig) = False Then
                            taxConfig = 1
                        End If

                        If goodsrows(ii)(iGoods)("GoodsAmount") Is DBNull.Value OrElse Double.TryParse(goodsrows(ii)(iGoods)("GoodsAmount").ToString, goodsAmount) = False Then
                            goodsAmount = 0
                        End If

                        If goodsrows(ii)(iGoods)("GoodsName") Is DBNull.Value Then
                            goodsName = ""
                        Else
                            goodsName = goodsrows(ii)(iGoods)("GoodsName").ToString
                        End If

                        If goodsrows(ii)(iGoods)("GoodsPrice") Is DBNull.Value OrElse Double.TryParse(goodsrows(ii)(iGoods)("GoodsPrice").ToString, goodsPrice) = False Then
                            goodsPrice = 0
                        End If

                        If goodsrows(ii)(iGoods)("GoodsQuantity") Is DBNull.Value OrElse Double.TryParse(goodsrows(ii)(iGoods)("GoodsQuantity").ToString, goodsQuantity) = False Then
                            goodsQuantity = 0
                        End If

                        If goodsrows(ii)(iGoods)("GoodsCaseQuantity") Is DBNull.Value OrElse Double.TryParse(goodsrows(ii)(iGoods)("GoodsCaseQuantity").ToString, goodsCaseQuantity) = False Then
                            goodsCaseQuantity = 0
                        End If

                        ' Goods type 8 lines are negated and never taxed. Those whose name
                        ' contains "値引" add to totalC2, all others to inTotal.
                        If goodsType = 8 Then
                            If goodsName.IndexOf("値引") >= 0 Then
                                totalC2 += -goodsAmount
                            Else
                                inTotal += -goodsAmount
                            End If

                            taxConfig = -1
                        ElseIf goodsType = 5 Then
                            If taxConfig = 1 Then
                                '値引き_課税_外税
                                totalC1 += -goodsAmount
                            ElseIf taxConfig = 2 Then
                                '値引き_課税_内税
                                totalC21 += -goodsAmount
                            Else
                                '値引き_非課税
                                totalC3 += -goodsAmount
                            End If
                        Else
                            ' Every other type is a sale, split the same way: 1 to total1, 2 to
                            ' total2, anything else to total3.
                            If taxConfig = 1 Then
                                '売上_課税_外税
                                total1 += goodsAmount
                            ElseIf taxConfig = 2 Then
                                '売上_課税_内税
                                total2 += goodsAmount
                            Else
                                '売上_非課税
                                total3 += goodsAmount
                            End If
                        End If
                    Next

                    '値引きの消費税計算
                    taxTotalC += Fix(totalC1 * taxR + 0.5 * Math.Sign(totalC1))
                    ' Included tax is the amount minus amount/(1+rate), rounded the same way.
                    ' Example: 1,100 at rate 0.1 gives 100+0.5=100.5, so 100. A zero total gives
                    ' zero, because Math.Sign(0) is 0.
                    taxInTotalC += Fix(totalC21 - totalC21 / (1 + taxR) + 0.5 * Math.Sign(totalC21))

                    '値引き合計
                    goukeiC += totalC1 + totalC21 + taxTotalC + totalC3

                    '売上の消費税計算
                    taxTotal += Fix(total1 * taxR + 0.5 * Math.Sign(total1))
                    taxInTotal += Fix(total2 - total2 / (1 + taxR) + 0.5 * Math.Sign(total2))

                    '売上合計
                    goukei += total1 + total2 + taxTotal + total3
                End If

                ' Each slip's tax and bucket totals are added into the period sums.
                sumTaxTotalC += taxTotalC
                sumTaxInTotalC += taxInTotalC
                sumGoukeiC += goukeiC
                sumTotalC1 += totalC1
                sumTotalC21 += totalC21
                sumTotalC3 += totalC3
                sumTaxTotal += taxTotal
                sumTaxInTotal += taxInTotal
                sumGoukei += goukei
                sumTotal1 += total1
                sumTotal2 += total2
                sumTotal3 += total3
            Next

            ' With a previous report, this period's payments are added to preIn and the balance is
            ' preTotal - preIn - preDisc. The "値引" total is added to preDisc only when both the
            ' balance and totalC2 are non-zero.
            If preCalcOnly IsNot Nothing Then
                preIn += inTotal
                preZandaka = preTotal - preIn - preDisc

                If preZandaka <> 0 AndAlso totalC2 <> 0 Then
                    preDisc += totalC2
                    preZandaka = preTotal - preIn - preDisc
                End If
            Else
                ' Without a previous report, payments and discounts are kept as this period's
                ' instead.
                nowIn = inTotal
                nowDisc += totalC2
            End If

            total = sumTotal1 + sumTotal2 + sumTotal3
            totalTax = sumTaxTotal
            totalDisc = sumGoukeiC
            taxAll = sumTaxTotal + sumTaxInTotal - sumTaxTotalC - sumTaxInTotalC
            billTotal = preZandaka + totalTax + total - nowIn - nowDisc - totalDisc
        End If

        ' With no slips in the period billTotal stays 0, and preIn does not include this period's
        ' payments.
        LabelPreNow.Text = "前回請求額:" & preTotal.ToString("#,0") & "円 前回入金額:" & preIn.ToString("#,0") & "円 請求額:" & billTotal.ToString("#,0") & "円"
    End Sub


    ''' <summary>
    ''' 商品コードのキープレス
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub GoodsCodeBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GoodsCodeBox.KeyPress
        ' Type 1 makes Enter look up the typed goods code.
        Call InputBox_KeyPress(1, e)
    End Sub

    ''' <summary>
    ''' 商品名のキープレス
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub GoodsNameBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GoodsNameBox.KeyPress
        ' Type 2 moves between the name and the tax selection.
        Call InputBox_KeyPress(2, e)
    End Sub

    ''' <summary>
    ''' 税のキープレス
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TaxConfigBox.KeyPress
        ' The profit labels are recomputed first, so they follow the tax setting before focus
        ' moves.
        WriteRate()
        Call InputBox_KeyPress(3, e)
    End Sub

    ''' <summary>
    ''' 価格のエンター
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PriceBox_PressEnter() Handles PriceBox.PressEnter
        ' Enter goes on to the case price and Shift+Enter goes back to the tax selection. The
        ' profit labels are refreshed either way.
        WriteRate()

        If Not ShiftKey Then
            CasePriceBox.Select()
            CasePriceBox.Focus()
        Else
            TaxConfigBox.Select()
            TaxConfigBox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' ケース価格のエンター
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CasePriceBox_PressEnter() Handles CasePriceBox.PressEnter
        ' Plain Enter on the case price commits the edited row through SetRow. Shift+Enter goes
        ' back to the single price.
        WriteRate()

        If Not ShiftKey Then
            SetRow()
        Else
            PriceBox.Select()
            PriceBox.Focus()
        End If
    End Sub

    ''' <summary>
    ''' 各ボックスのキープレス
    ''' </summary>
    ''' <param name="type">1:商品コード,2:商品名,3:税</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Both Enter and Esc are marked handled so the box does not act on them further. Only
        ' Enter moves focus.
        If e.KeyChar = Chr(13) OrElse e.KeyChar = Chr(27) Then
            e.Handled = True

            If e.KeyChar = Chr(13) Then
                If type = 1 Then
                    '商品コード
                    If Not ShiftKey Then
                        ' A goods code can be looked up only after a customer is chosen. Otherwise
                        ' focus goes back to the customer code.
                        If partnerCode > 0 Then
                            Call SetGoodsByGoodsCode()
                        Else
                            PartnerCodeBox.Select()
                            PartnerCodeBox.Focus()
                        End If
                    Else
                        PartnerCodeBox.Select()
                        PartnerCodeBox.Focus()
                    End If
                ElseIf type = 2 Then
                    '商品名
                    If Not ShiftKey Then
                        TaxConfigBox.Select()
                        TaxConfigBox.Focus()
                    Else
                        GoodsCodeBox.Select()
                        GoodsCodeBox.Focus()
                    End If
                ElseIf type = 3 Then
                    '税
                    If Not ShiftKey Then
                        PriceBox.Select()
                        PriceBox.Focus()
                    Else
                        GoodsNameBox.Select()
                        GoodsNameBox.Focus()
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' 商品コードがキープレスされたときの動作
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetGoodsByGoodsCode()
        ' goodsCode2 stays 0 when nothing is found, and then the method does nothing.
        Dim goodsCode2 As Double = 0
        Dim text As String = GoodsCodeBox.Text

        If text IsNot Nothing AndAlso text <> "" AndAlso text.Length > 0 Then
            Dim goodsRow As DataRow = Nothing

            ' Text containing "+" is read as a JAN code after every "+" is removed, with the Alt
            ' key state passed as the flag. Example: "12+3" is looked up as "123".
            If text.IndexOf("+") >= 0 Then
                text = text.Replace("+", "")

                If text <> "" AndAlso text.Length > 0 Then
                    DB.GetGoodsInfoByJanCode(text, CBool(IIf(AltKey, True, False)), goodsRow)
                End If
            Else
                ' The literal "-2" opens the F6 mismatch list instead of looking up a goods
                ' record.
                If text = "-2" Then
                    goodsCode2 = -2
                Else
                    DB.GetGoodsInfo(text, False, goodsRow)
                End If
            End If

            If goodsRow IsNot Nothing Then
                ' The goods code is taken from the returned row, so a JAN lookup ends with the
                ' goods' own code.
                Double.TryParse(goodsRow("GoodsCode").ToString, goodsCode2)
            End If
        End If

        If goodsCode2 <> 0 Then
            ' The code is stored in add before PutAdd loads the rest of the record.
            add.goodsCode = goodsCode2

            If goodsCode2 = -2 Then
                Call F6Button_Click()
            Else
                Call PutAdd(goodsCode2, 1, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' 行を追加・修正する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetRow()
        ' Runs only when a goods code is loaded. With no tax selection, taxConfig is 1.
        If add.goodsCode <> 0 Then
            add.taxConfig = 1

            Select Case TaxConfigBox.SelectedIndex
                Case 0
                    add.taxConfig = 0
                Case 1
                    add.taxConfig = 1
                Case 2
                    add.taxConfig = 2
            End Select

            ' Blank or non-numeric price text saves 0, because TryParse writes 0 when it fails.
            Double.TryParse(PriceBox.Value, add.goodsPrice)
            Double.TryParse(CasePriceBox.Value, add.caseGoodsPrice)
            Dim selectedIndex As Integer = RegisterGoodsTable1.SelectedRow

            ' A selected row from 1 to item.Length is replaced in place and rewritten at that
            ' table row. Any other selection appends.
            If selectedIndex > 0 AndAlso selectedIndex <= item.Length Then
                'リストを修正する
                item(selectedIndex - 1) = add
                WriteTableRow(add, selectedIndex)
            Else
                'リストを追加する
                If item IsNot Nothing AndAlso item.Length > 0 Then
                    ReDim Preserve item(item.Length)
                Else
                    ' For the first row the table is cleared first, so leftover text cannot sit
                    ' above the new row.
                    ReDim item(0)
                    RegisterGoodsTable1.SelectedRow = 0
                    RegisterGoodsTable1.ClearRowTextAll()

                    If RegisterGoodsTable1.RowLength > RegisterGoodsTable1.VisibleRow Then
                        RegisterGoodsTable1.RowLength = RegisterGoodsTable1.VisibleRow
                    End If
                End If

                item(item.Length - 1) = add
                WriteTableRow(item(item.Length - 1))
            End If

            ' After the commit add is cleared and the edit boxes emptied. The goods code is left
            ' selected for the next entry, and the table scrolls to its end with no selection.
            add = Nothing
            GoodsCodeBox.Select()
            GoodsCodeBox.Focus()
            GoodsCodeBox.SelectAll()
            RegisterGoodsTable1.SelectedRow = 0
            RegisterGoodsTable1.ScrollEndNonSelect()
            GoodsNameBox.Text = ""
            TaxConfigBox.SelectedIndex = -1
            PriceBox.Value = ""
            CasePriceBox.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' 商品検索
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SearchGoods()
        ' The goods search opens only after a customer is chosen. A chosen code is loaded as goods
        ' type 1 with no date.
        If partnerCode > 0 Then
            Dim goodsCode As Double = 0

            If SearchGoodsForm.ShowForm(Me, goodsCode, -1) = 0 Then
                PutAdd(goodsCode, 1, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' 商品情報を明細に反映する
    ''' </summary>
    ''' <param name="goodsCode"></param>
    ''' <remarks></remarks>
    Private Sub PutAdd(ByVal goodsCode As Double, ByVal goodsType As Integer, ByVal tegataDay As Date)
        Dim goods As DataRow = Nothing

        ' The customer price lookup fills add's customer prices, tax and section directly. Nothing
        ' else changes unless it returns 0. Fields not set below keep add's earlier values.
        If DB.GetCustomerPriceRow(CInt(Config.GetStoreNo()), partnerCode, goodsCode, goods, add.onePrice, add.casePrice, add.oneTaxConfig, add.sectionCode, add.sectionName, add.specialOnePrice, add.specialCasePrice) = 0 Then
            add.goodsCode = goodsCode
            add.goodsName = goods("GoodsName").ToString

            ' Customer-specific prices win. The goods record's price fills in only when the
            ' customer value is 0.
            If goods("Price") IsNot DBNull.Value AndAlso add.onePrice = 0 Then
                add.onePrice = CDbl(goods("Price"))
            End If

            If goods("CasePrice") IsNot DBNull.Value AndAlso add.casePrice = 0 Then
                add.casePrice = CDbl(goods("CasePrice"))
            End If

            If goods("CostPrice") IsNot DBNull.Value Then
                add.costPrice = CDbl(goods("CostPrice"))
            End If

            If goods("CostPrice2") IsNot DBNull.Value Then
                add.costPrice2 = CDbl(goods("CostPrice2"))
            End If

            ' Same case-cost rule as the list load: the stored value when non-zero, otherwise the
            ' unit cost times CaseAmount through MyRound.Round.
            If goods("CostCasePrice") IsNot DBNull.Value AndAlso CDbl(goods("CostCasePrice")) <> 0 Then
                add.costCasePrice = CDbl(goods("CostCasePrice"))
            Else
                If goods("CaseAmount") IsNot DBNull.Value Then
                    add.costCasePrice = MyRound.Round(add.costPrice * CInt(goods("CaseAmount")), 5, -3)
                End If
            End If

            If goods("CostCasePrice2") IsNot DBNull.Value AndAlso CDbl(goods("CostCasePrice2")) <> 0 Then
                add.costCasePrice2 = CDbl(goods("CostCasePrice2"))
            Else
                If goods("CaseAmount") IsNot DBNull.Value Then
                    add.costCasePrice2 = MyRound.Round(add.costPrice2 * CInt(goods("CaseAmount")), 5, -3)
                End If
            End If

            ' The goods record's GoodsType wins. The goodsType argument is used only when it is
            ' null.
            If goods("GoodsType") IsNot DBNull.Value Then
                Integer.TryParse(goods("GoodsType").ToString, add.goodsType)
            Else
                add.goodsType = goodsType
            End If

            DB.GetTaxRate(add.taxRate, Now)

            ' Goods type 8 always gets taxConfig -1. Other types keep whatever taxConfig add
            ' already held.
            If add.goodsType = 8 Then
                add.taxConfig = -1
            End If

            add.tegataDay = tegataDay
            GoodsCodeBox.Text = add.goodsCode.ToString
            GoodsNameBox.Text = add.goodsName

            If goods("Capacity") IsNot DBNull.Value Then
                Double.TryParse(goods("Capacity").ToString, add.capacity)
            Else
                add.capacity = 0
            End If

            If goods("CaseAmount") IsNot DBNull.Value Then
                Integer.TryParse(goods("CaseAmount").ToString, add.caseAmount)
            Else
                add.caseAmount = 0
            End If

            Me.Label3.Text = "容量：" & add.capacity.ToString & vbCrLf & "入数：" & add.caseAmount.ToString

            If goods("CostPriceTaxConfig") IsNot DBNull.Value Then
                Integer.TryParse(goods("CostPriceTaxConfig").ToString, add.costPriceTaxConfig)
            Else
                add.costPriceTaxConfig = 0
            End If

            If goods("CostPrice2TaxConfig") IsNot DBNull.Value Then
                Integer.TryParse(goods("CostPrice2TaxConfig").ToString, add.costPrice2TaxConfig)
            Else
                add.costPrice2TaxConfig = 0
            End If

            If goods("JanCode1") IsNot DBNull.Value Then
                Double.TryParse(goods("JanCode1").ToString, add.pluCode)
            ElseIf goods("JanCode2") IsNot DBNull.Value Then
                Double.TryParse(goods("JanCode2").ToString, add.pluCode)
            ElseIf goods("JanCode3") IsNot DBNull.Value Then
                Double.TryParse(goods("JanCode3").ToString, add.pluCode)
            Else
                add.pluCode = 0
            End If

            '得意先単価マスタにて、商品コード入力->Enterキー->変更後の単価入力時に単価があったりなかったりする。不具合対応 
            If add.goodsType = 8 Then
                PriceBox.Value = "1"
            End If

            ' The price boxes are filled from add only when they are empty, so prices already
            ' typed stay.
            If PriceBox.Value = "" Then
                PriceBox.Value = add.goodsPrice.ToString
            End If

            If CasePriceBox.Value = "" Then
                CasePriceBox.Value = add.caseGoodsPrice.ToString
            End If


            ' Settings 1 and 2 select that index. 0 or any other value selects 1, and goods type 8
            ' is left with no selection.
            If add.taxConfig > 0 AndAlso add.taxConfig < 3 Then
                TaxConfigBox.SelectedIndex = add.taxConfig
            Else
                TaxConfigBox.SelectedIndex = 1

                If add.goodsType = 8 Then
                    TaxConfigBox.SelectedIndex = -1
                End If
            End If

            ' Focus follows goods type: type 5 clears and focuses the single price, type 8 the
            ' case price, and all others the goods name.
            If add.goodsType = 5 Then
                PriceBox.Value = ""
                PriceBox.Select()
                PriceBox.Focus()
            ElseIf add.goodsType = 8 Then
                CasePriceBox.Value = ""
                CasePriceBox.Select()
                CasePriceBox.Focus()
            Else
                GoodsNameBox.Select()
                GoodsNameBox.Focus()
            End If
        Else
            ' A failed lookup leaves add as it was and selects the code box for retyping.
            GoodsCodeBox.Select()
            GoodsCodeBox.Focus()
            GoodsCodeBox.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' 利益率などを表示する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WriteRate()
        ' Fills the edit area's profit labels from the box prices and add's cost fields, using the
        ' current tax rate.
        Dim taxRate As Double = 0
        DB.GetTaxRate(taxRate, Now)
        ' Stays -1 when nothing is selected in the tax box, and then no tax conversion applies.
        Dim taxConfig As Integer = -1

        Select Case TaxConfigBox.SelectedIndex
            Case 0
                taxConfig = 0
            Case 1
                taxConfig = 1
            Case 2
                taxConfig = 2
        End Select

        Dim goodsPrice As Double = 0
        Double.TryParse(PriceBox.Value, goodsPrice)
        Dim caseGoodsPrice As Double = 0
        Double.TryParse(CasePriceBox.Value, caseGoodsPrice)
        Dim goodsPrice2 As Double = 0
        Dim preCaseGoodsPrice As Double = 0
        Dim priceTaxConfig As Integer = 0

        ' Case cost comes from costCasePrice2, else costCasePrice, else costPrice2, else
        ' costPrice. The last two are multiplied by caseAmount when it is positive. In every
        ' branch the last assignment to priceTaxConfig is costPriceTaxConfig.
        If add.costCasePrice2 <> 0 Then
            preCaseGoodsPrice = add.costCasePrice2
            priceTaxConfig = add.costPrice2TaxConfig
            priceTaxConfig = add.costPriceTaxConfig
        ElseIf add.costCasePrice <> 0 Then
            preCaseGoodsPrice = add.costCasePrice
            priceTaxConfig = add.costPriceTaxConfig
        ElseIf add.costPrice2 <> 0 Then

            If add.caseAmount > 0 Then
                preCaseGoodsPrice = add.costPrice2 * add.caseAmount
            Else
                preCaseGoodsPrice = add.costPrice2
            End If

            priceTaxConfig = add.costPrice2TaxConfig
            priceTaxConfig = add.costPriceTaxConfig
        Else
            If add.caseAmount > 0 Then
                preCaseGoodsPrice = add.costPrice * add.caseAmount
            Else
                preCaseGoodsPrice = add.costPrice
            End If

            priceTaxConfig = add.costPriceTaxConfig
        End If

        ' Unit cost is costPrice2 when non-zero, otherwise costPrice. The tax setting used below
        ' again ends as costPriceTaxConfig.
        If add.costPrice2 <> 0 Then
            goodsPrice2 = add.costPrice2
            priceTaxConfig = add.costPrice2TaxConfig
            priceTaxConfig = add.costPriceTaxConfig
        Else
            goodsPrice2 = add.costPrice
            priceTaxConfig = add.costPriceTaxConfig
        End If

        ' Puts the unit cost on the same tax basis as the selling price. Example: cost 100 at rate
        ' 0.1, with tax index 2 and cost setting 1, becomes 110. The case cost is not converted
        ' here.
        If taxConfig = 0 AndAlso priceTaxConfig = 1 Then
            goodsPrice2 = goodsPrice2 * (1 + taxRate)
        ElseIf taxConfig = 1 AndAlso priceTaxConfig = 2 Then
            goodsPrice2 = goodsPrice2 * 1 / (1 + taxRate)
        ElseIf taxConfig = 2 AndAlso priceTaxConfig = 1 Then
            goodsPrice2 = goodsPrice2 * (1 + taxRate)
        End If

        Dim tempRieki As Double = 0
        Dim tempRate As Double = 0

        Dim tempCase As Double = 0
        Dim tempCaseRate As Double = 0

        ' With no single price every figure stays 0. Normally profit is price minus cost and the
        ' rate is 100 - cost/price*100: price 150 and cost 110 give 40 and 26.7%. Goods type 5
        ' reverses both.
        If goodsPrice <> 0 Then
            If add.goodsType = 5 Then
                tempRieki = goodsPrice2 - goodsPrice
                tempRate = 100 - (goodsPrice / goodsPrice2) * 100

                tempCase = preCaseGoodsPrice - caseGoodsPrice
                tempCaseRate = 100 - (caseGoodsPrice / preCaseGoodsPrice) * 100
            Else
                tempRieki = goodsPrice - goodsPrice2
                tempRate = 100 - (goodsPrice2 / goodsPrice) * 100

                ' The case figures for ordinary goods are computed only when a case price is
                ' entered, which avoids dividing by zero.
                If caseGoodsPrice <> 0 Then
                    tempCase = caseGoodsPrice - preCaseGoodsPrice
                    tempCaseRate = 100 - (preCaseGoodsPrice / caseGoodsPrice) * 100
                End If
            End If
        End If

        ' With "#,#" a zero amount prints as "円" alone, and with "#.0" a zero rate prints as ".0".
        Me.Label4.Text = "仕入値" & goodsPrice2.ToString("#,#円") & vbCrLf & "利益額 " & tempRieki.ToString("#,#円") & vbCrLf & "利益率 " & tempRate.ToString("#.0") & "%"
        Me.Label5.Text = "仕入値" & preCaseGoodsPrice.ToString("#,#円") & vbCrLf & "利益額 " & tempCase.ToString("#,#円") & vbCrLf & "利益率 " & tempCaseRate.ToString("#.0") & "%"
    End Sub

    ''' <summary>
    ''' テーブルの行を書く
    ''' </summary>
    ''' <param name="idx">-１の場合は追加</param>
    ''' <remarks></remarks>
    Private Sub WriteTableRow(ByVal line As goodsItemStructure, Optional ByVal idx As Integer = -1)
        ' Computes a table row's profit figures the same way as WriteRate, but uses the row's own
        ' taxConfig, and converts both the unit and case cost.
        Dim taxTotal As Double = 0
        DB.GetTaxRate(taxTotal, Now)

        Dim goodsPrice2 As Double = 0
        Dim caseGoodsPrice As Double = 0
        Dim pretaxGoodsPrice As Integer = 0

        ' Same cost choice as WriteRate. pretaxGoodsPrice always ends as costPriceTaxConfig.
        If line.costCasePrice2 <> 0 Then
            caseGoodsPrice = line.costCasePrice2
            pretaxGoodsPrice = line.costPrice2TaxConfig
            pretaxGoodsPrice = line.costPriceTaxConfig
        ElseIf line.costCasePrice <> 0 Then
            caseGoodsPrice = line.costCasePrice
            pretaxGoodsPrice = line.costPriceTaxConfig
        ElseIf line.costPrice2 <> 0 Then
            If line.caseAmount > 0 Then
                caseGoodsPrice = line.costPrice2 * line.caseAmount
            Else
                caseGoodsPrice = line.costPrice2
            End If

            pretaxGoodsPrice = line.costPrice2TaxConfig
            pretaxGoodsPrice = line.costPriceTaxConfig
        Else
            If line.caseAmount > 0 Then
                caseGoodsPrice = line.costPrice * line.caseAmount
            Else
                caseGoodsPrice = line.costPrice
            End If

            pretaxGoodsPrice = line.costPriceTaxConfig
        End If

        If line.costPrice2 <> 0 Then
            goodsPrice2 = line.costPrice2
            pretaxGoodsPrice = line.costPrice2TaxConfig
            pretaxGoodsPrice = line.costPriceTaxConfig
        Else
            goodsPrice2 = line.costPrice
            pretaxGoodsPrice = line.costPriceTaxConfig
        End If

        ' Both costs are converted here, with the same three cases as in WriteRate.
        If line.taxConfig = 0 AndAlso pretaxGoodsPrice = 1 Then
            goodsPrice2 = goodsPrice2 * (1 + taxTotal)
            caseGoodsPrice = caseGoodsPrice * (1 + taxTotal)
        ElseIf line.taxConfig = 1 AndAlso pretaxGoodsPrice = 2 Then
            goodsPrice2 = goodsPrice2 * 1 / (1 + taxTotal)
            caseGoodsPrice = caseGoodsPrice * 1 / (1 + taxTotal)
        ElseIf line.taxConfig = 2 AndAlso pretaxGoodsPrice = 1 Then
            goodsPrice2 = goodsPrice2 * (1 + taxTotal)
            caseGoodsPrice = caseGoodsPrice * (1 + taxTotal)
        End If

        Dim tempRieki As Double = 0
        Dim tempRate As Double = 0
        Dim tempCaseRieki As Double = 0
        Dim tempCaseRate As Double = 0

        ' Goods type 5 adds price to cost, and runs only when the cost is non-zero: cost 200 and
        ' goodsPrice -50 give 150 and 75%. Other types need a non-zero selling price and use price
        ' minus cost.
        If line.goodsType = 5 Then
            If goodsPrice2 <> 0 Then
                tempRieki = goodsPrice2 + line.goodsPrice
                tempRate = 100 + (line.goodsPrice / goodsPrice2) * 100
            End If

            If caseGoodsPrice <> 0 Then
                tempCaseRieki = caseGoodsPrice + line.caseGoodsPrice
                tempCaseRate = 100 + (line.caseGoodsPrice / caseGoodsPrice) * 100
            End If
        Else
            If line.goodsPrice <> 0 Then
                tempRieki = line.goodsPrice - goodsPrice2
                tempRate = 100 - (goodsPrice2 / line.goodsPrice) * 100
            End If

            If line.caseGoodsPrice <> 0 Then
                tempCaseRieki = line.caseGoodsPrice - caseGoodsPrice
                tempCaseRate = 100 - (caseGoodsPrice / line.caseGoodsPrice) * 100
            End If
        End If

        ' idx -1 appends a row. Otherwise the 1-based table row idx is rewritten. Goods type 8
        ' rows show 0 for capacity, case amount and both prices. taxConfig 1, 2 and 0 map to
        ' outside, included and exemption, and anything else to none.
        If idx = -1 Then
            RegisterGoodsTable1.WriteRowText(line.goodsName, CDbl(IIf(line.goodsType = 8, 0, line.capacity)), CInt(IIf(line.goodsType = 8, 0, line.caseAmount)), CType(CInt(IIf(line.taxConfig = 1, RegisterGoodsRow3.TaxType.outside, IIf(line.taxConfig = 2, RegisterGoodsRow3.TaxType.included, IIf(line.taxConfig = 0, RegisterGoodsRow3.TaxType.exemption, RegisterGoodsRow3.TaxType.none)))), RegisterGoodsRow3.TaxType), CDbl(IIf(line.goodsType = 8, 0, line.goodsPrice)), tempRieki, tempRate, CDbl(IIf(line.goodsType = 8, 0, line.caseGoodsPrice)), tempCaseRieki, tempCaseRate)
        Else
            RegisterGoodsTable1.WriteRowText(idx, line.goodsName, CDbl(IIf(line.goodsType = 8, 0, line.capacity)), CInt(IIf(line.goodsType = 8, 0, line.caseAmount)), CType(CInt(IIf(line.taxConfig = 1, RegisterGoodsRow3.TaxType.outside, IIf(line.taxConfig = 2, RegisterGoodsRow3.TaxType.included, IIf(line.taxConfig = 0, RegisterGoodsRow3.TaxType.exemption, RegisterGoodsRow3.TaxType.none)))), RegisterGoodsRow3.TaxType), CDbl(IIf(line.goodsType = 8, 0, line.goodsPrice)), tempRieki, tempRate, CDbl(IIf(line.goodsType = 8, 0, line.caseGoodsPrice)), tempCaseRieki, tempCaseRate)
        End If
    End Sub

    ''' <summary>
    ''' 選択されている行が変わったとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RegisterGoodsTable_SelectedRowChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterGoodsTable1.SelectedRowChanged
        ' A new positive selection loads item(selection - 1) into add and the edit boxes. rowIndex
        ' stops the same row being reloaded. A zero selection clears add and the edit area.
        Dim selectedIndex As Integer = RegisterGoodsTable1.SelectedRow

        If selectedIndex > 0 Then
            If rowIndex <> selectedIndex Then
                rowIndex = selectedIndex
                ' Relies on item and the table rows being aligned, since the 1-based table row
                ' picks the array element.
                add = item(selectedIndex - 1)

                GoodsCodeBox.Text = add.goodsCode.ToString
                GoodsCodeBox.Select()
                GoodsCodeBox.Focus()
                GoodsNameBox.Text = add.goodsName

                ' A taxConfig outside 0 to 2 shows tax index 1, as in F4 editing.
                If add.taxConfig >= 0 AndAlso add.taxConfig < 3 Then
                    TaxConfigBox.SelectedIndex = add.taxConfig
                Else
                    TaxConfigBox.SelectedIndex = 1
                End If

                PriceBox.Value = add.goodsPrice.ToString
                CasePriceBox.Value = add.caseGoodsPrice.ToString
                RegisterGoodsTable1.SelectedRow = selectedIndex
                Me.Label3.Text = "容量：" & add.capacity.ToString & vbCrLf & "入数：" & add.caseAmount.ToString
                WriteRate()
            End If
        Else
            add = Nothing
            rowIndex = 0
            GoodsCodeBox.Text = ""
            GoodsNameBox.Text = ""
            TaxConfigBox.SelectedIndex = -1
            PriceBox.Value = ""
            CasePriceBox.Value = ""
            Me.Label3.Text = "容量：" & vbCrLf & "入数："
            Me.Label4.Text = "仕入値：" & vbCrLf & "利益額：" & vbCrLf & "利益率："
            Me.Label5.Text = "仕入値：" & vbCrLf & "利益額：" & vbCrLf & "利益率："
            WriteRate()
        End If
    End Sub

    Private Sub PrintCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintCancelButtonLabel.Click
        ' Passes this form and the configured slip printer to PrinterSub.PrnCanSub to cancel
        ' printing.
        Call PrinterSub.PrnCanSub(Me, Config.GetOutSaleSlipPrinter())
    End Sub

End Class
