' A two-mode slip entry screen: ShowForm's codeType picks mode 1, which uses the customer and
' out-store calls, or mode 2, which uses the supplier and supply calls, and nearly every method
' branches on that choice. The operator loads a partner, sets the date and enters lines field by
' field; PutAdd loads a goods line into add, SetRow commits it to item and the table, and
' CalcLineTax plus WriteTax rebuild the totals. F10 turns item into string arrays, saves them and
' prints for mode 1, and F11 loads a stored slip back for editing. clearDisplay resets all of this
' shared state.
Imports System.Drawing.Printing
Imports System.Math

Public Class PartnerRegisterForm
    Inherits BaseFButtonForm1

    ''' <summary>
    ''' Mode set once in ShowForm: 1 gives the customer-side labels and calls, 2 the supplier-side
    ''' ones. Everything else reads it, so ShowForm must run before any other member.
    ''' </summary>
    Private partnerCodeType As Integer = 0
    ''' <summary>
    ''' Lines of the slip in table order: item(k) is table row k + 1. After clearDisplay it is
    ''' Nothing rather than an empty array, which is why callers test both Nothing and Length 0.
    ''' </summary>
    Private item() As goodsItemStructure = Nothing
    ''' <summary>
    ''' Working copy of the line being entered or edited. PutAdd fills it, the input boxes change
    ''' it, and SetRow copies it into item and then resets it. A goodsCode of 0 means no line is
    ''' loaded, and Form_KeyDown and SetSpecialPrice act only when it is positive.
    ''' </summary>
    Private add As goodsItemStructure = Nothing
    ''' <summary>
    ''' Compared with the new selection in RegisterGoodsTable1_SelectedRowChanged; clearDisplay sets
    ''' it back to 0.
    ''' </summary>
    Private rowIndex As Integer = 0
    ''' <summary>
    ''' Sum of goodsAmount for goodsType 8 lines whose name lacks the 値引 text. CalcLineTax adds to
    ''' it, and WriteTax adds it to sum0 untaxed.
    ''' </summary>
    Private money As Double = 0
    ''' <summary>
    ''' Grand total, computed by WriteTax as sum1 + sum2 + sum3 + sum5 + money. F10 stores it in the
    ''' slip header, and F11 seeds it from a loaded header.
    ''' </summary>
    Private sum0 As Double = 0
    ''' <summary>
    ''' Total of lines with taxConfig 1; WriteTax computes the outside tax sum3 on it.
    ''' </summary>
    Private sum1 As Double = 0
    ''' <summary>
    ''' Total of lines with taxConfig 2. The tax sum4 is already contained in it, so sum4 is never
    ''' added to sum0.
    ''' </summary>
    Private sum2 As Double = 0
    ''' <summary>
    ''' Outside tax on sum1, rounded by the mode held in rounding.
    ''' </summary>
    Private sum3 As Double = 0
    ''' <summary>
    ''' Tax contained in sum2, shown in SumLabel1 for information only.
    ''' </summary>
    Private sum4 As Double = 0
    ''' <summary>
    ''' Total of lines whose taxConfig is neither 1 nor 2; it enters sum0 with no tax.
    ''' </summary>
    Private sum5 As Double = 0
    ''' <summary>
    ''' Sum of each line's profit. CalcLineTax accumulates it, and WriteTax shows it for mode 1.
    ''' </summary>
    Private profitAmount As Double = 0
    ''' <summary>
    ''' 0 for a new slip, 1 once F11 has loaded a stored slip for correction.
    ''' </summary>
    Private editType As Integer = 0
    ''' <summary>
    ''' Date of the slip F11 loaded. It stays Nothing (Date.MinValue) for a new slip, and F10 uses
    ''' that difference to choose between its edit and new-slip closing-day checks.
    ''' </summary>
    Private editPreDate As Date = Nothing
    ''' <summary>
    ''' Total of the slip as loaded by F11; clearDisplay sets it back to 0.
    ''' </summary>
    Private editPreSalesTotal As Double = 0
    ''' <summary>
    ''' Slip number that F10 writes under. It is set from the empty-slip lookup in clearDisplay and
    ''' in SetRow on the first line, and F11 replaces it with the number of the slip being
    ''' corrected.
    ''' </summary>
    Private slipCode As Double = 0
    ''' <summary>
    ''' Parsed from PartnerCodeBox by PrintPartnerName and F11. A value above 0 enables goods entry,
    ''' F6 to F9, the history popups and special prices.
    ''' </summary>
    Private partnerCode As Double = 0
    ''' <summary>
    ''' Phone and address read by PrintPartnerName, passed to the slip printer in F10.
    ''' </summary>
    Private partnerPhone As String = Nothing
    Private partnerAddress As String = Nothing
    ''' <summary>
    ''' Rounding mode for WriteTax. PrintPartnerName reads it from the partner and forces any value
    ''' other than 1, 5 or 9 to 9.
    ''' </summary>
    Private rounding As Integer = 0
    Private taxConfigDefault As Integer = 0
    ''' <summary>
    ''' Passed to SelectGoodsForm by F7; a new partner through PrintPartnerName or
    ''' PartnerCodeBox_PressEnter resets it to 0.
    ''' </summary>
    Private logSelectedIndex As Integer = 0
    ''' <summary>
    ''' Slip notes, mode 1 only. SetNotes edits them, F11 restores them from a loaded header, and
    ''' F10 stores them in the header.
    ''' </summary>
    Private notes As String = Nothing
    ''' <summary>
    ''' Whether the notes print on the slip. It defaults from Config on each new partner or clear,
    ''' and NotesLabel turns white when it is on.
    ''' </summary>
    Private notesPrint As Boolean = False

    ''' <summary>
    ''' Show the form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowForm(ByVal codeType As Integer, Optional closeNotify As Boolean = True)
        ' closeNotify is not read; the close notification is always requested with True.
        MyBase.PutCloseNotify(True)

        Me.Cursor = Cursors.WaitCursor

        partnerCodeType = codeType

        '価格の小数桁数
        If Config.GetDecimalPointFigures >= 3 Then
            ' Three or more decimal figures are capped at "0.000", and negative counts fall back
            ' to whole numbers. PriceLabel_DoubleClick reapplies the same mapping after the
            ' figures change.
            PriceBox.Format = "0.000"
        ElseIf Config.GetDecimalPointFigures = 2 Then
            PriceBox.Format = "0.00"
        ElseIf Config.GetDecimalPointFigures = 1 Then
            PriceBox.Format = "0.0"
        ElseIf Config.GetDecimalPointFigures = 0 Then
            PriceBox.Format = "0"
        Else
            PriceBox.Format = "0"
        End If

        ' The history span is clamped to 1..36 months: a configured 0 shows as 1 and 48 as 36.
        ' Here it only feeds label and tooltip texts; SetChipLog2 clamps again for its query.
        Dim logMonth = Config.GetLogMonth()
        If logMonth <= 0 Then
            logMonth = 1
        ElseIf logMonth > 36 Then
            logMonth = 36
        End If

        Dim tipStr As String = "+を付加するとPLUコードで検索できます"
        ToolTip1.SetToolTip(GoodsCodeLabel, tipStr)
        ToolTip1.SetToolTip(GoodsCodeBox, tipStr)
        ToolTip1.SetToolTip(LogLabel, "期間は設定で変更できます")
        ToolTip1.SetToolTip(NotesLabel, "クリックすると備考を入力できます")

        ' Mode 1 hides the partner slip number field and shows the notes label. It also turns
        ' ButtonLabel5 into the special-price button and unchecks and hides CheckBox1, so
        ' supplier-code lookup can never be on in this mode.
        If partnerCodeType = 1 Then
            SupplierSlipLabel.Visible = False
            SupplierSlipLabel.Enabled = False
            PartnerSlipNumberBox.Visible = False
            PartnerSlipNumberBox.Enabled = False
            NotesLabel.Visible = True

            Title = "外商画面"
            PartnerCodeLabel.Text = "得意先コード"
            LogLabel.Text = "+:納品先履歴" & vbCrLf & "/:" & logMonth & "ヶ月納品履歴"
            ButtonLabel5.LText = "特単登録*"
            ButtonLabel5.Enabled = True
            ButtonLabel5.Visible = True
            CheckBox1.Checked = False
            CheckBox1.Enabled = False
            CheckBox1.Visible = False

            tipStr = "+キーで納品先履歴" & vbCrLf & "/キーで" & logMonth & "ヶ月納品履歴" & vbCrLf & "を表示します"
            ToolTip1.SetToolTip(QuantityBox, tipStr)
            ToolTip1.SetToolTip(RadioButton1, tipStr)
            ToolTip1.SetToolTip(RadioButton2, tipStr)
            ToolTip1.SetToolTip(PriceBox, tipStr)

            QuantityBox.ToolTipCaption = tipStr
            PriceBox.ToolTipCaption = tipStr
        Else
            SupplierSlipLabel.Visible = True
            SupplierSlipLabel.Enabled = True
            PartnerSlipNumberBox.Visible = True
            PartnerSlipNumberBox.Enabled = True
            NotesLabel.Visible = False

            Title = "仕入画面"
            PartnerCodeLabel.Text = "仕入先コード"
            LogLabel.Text = "+:仕入先履歴" & vbCrLf & "/:" & logMonth & "ヶ月仕入履歴"
            ButtonLabel5.LText = "ﾏｽﾀ変更 *"
            ButtonLabel5.Enabled = True
            ButtonLabel5.Visible = True
            CheckBox1.Checked = Config.GetPartnerGoodsCodeSearch
            CheckBox1.Enabled = True
            CheckBox1.Visible = True

            tipStr = "+キーで仕入先履歴" & vbCrLf & "/キーで" & logMonth & "ヶ月仕入履歴" & vbCrLf & "を表示します"
            ToolTip1.SetToolTip(QuantityBox, tipStr)
            ToolTip1.SetToolTip(RadioButton1, tipStr)
            ToolTip1.SetToolTip(RadioButton2, tipStr)
            ToolTip1.SetToolTip(PriceBox, tipStr)

            QuantityBox.ToolTipCaption = tipStr
            PriceBox.ToolTipCaption = tipStr
        End If

        SetInitial(True)

        Width = 1280

        ' F6 text and enable are set only in mode 1, F7 and F9 change caption by mode, and F12 is
        ' given a caption without an enable call.
        PutF1Text("")
        PutF1Enabled(True)
        If partnerCodeType = 1 Then
            PutF2Text("得意先選択...")
        Else
            PutF2Text("仕入先選択...")
        End If
        PutF2Enabled(True)
        PutF3Text("商品検索...")
        PutF3Enabled(True)
        PutF4Text("行編集...")
        PutF4Enabled(True)
        PutF5Text("画面クリア")
        PutF5Enabled(True)
        If partnerCodeType = 1 Then
            PutF6Text("伝票値引")
            PutF6Enabled(True)
            PutF7Text("得意先商品履歴...")
        Else
            PutF7Text("仕入先商品履歴...")
        End If
        PutF7Enabled(True)
        PutF8Text("空容器...")
        PutF8Enabled(True)
        If partnerCodeType = 1 Then
            PutF9Text("入金...")
        Else
            PutF9Text("支払...")
        End If
        PutF9Enabled(True)
        PutF10Text("登録")
        PutF10Enabled(True)
        PutF11Text("伝票訂正")
        PutF11Enabled(True)
        PutF12Text("閉じる")
        PutF13Text("商品登録...")
        PutF13Enabled(True)

        ' The second status-bar cell advertises the letter shortcuts that Form_KeyDown handles: B
        ' for notes in mode 1 only, and M in both modes.
        WriteStatusBar(" ", Color.Black, 1)
        If partnerCodeType = 1 Then
            WriteStatusBar("B:備考 M:得意先マスタ ", Color.Black, 2)
        Else
            WriteStatusBar("M:仕入先マスタ ", Color.Black, 2)
        End If

        Me.Cursor = Cursors.Hand

        '表示をクリア
        clearDisplay()

        ' Focus starts on the partner code, because most later actions do nothing until
        ' PrintPartnerName has set partnerCode.
        Me.PartnerCodeBox.Select()
        Me.PartnerCodeBox.Focus()
        Me.Show()
    End Sub

    ''' <summary>
    ''' Form-level keys: PageUp and PageDown scroll the table without changing the selection, M
    ''' opens the partner master and B the notes. In the quantity, radio or price fields, with a
    ''' partner and a goods line loaded, Shift+= or keypad + shows this partner's price history.
    ''' Unshifted / or keypad / shows every partner's history for the configured months, and Shift+;
    ''' or keypad * registers a special price in either mode.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(e As System.Windows.Forms.KeyEventArgs)

        If e.KeyCode = Keys.PageUp Then
            RegisterGoodsTable1.ScrollUpNonSelect()
        ElseIf e.KeyCode = Keys.PageDown Then
            RegisterGoodsTable1.ScrollDownNonSelect()
        ElseIf e.KeyCode = Keys.M Then
            SetMaster()
        ElseIf e.KeyCode = Keys.B Then
            SetNotes()

        ElseIf ((e.KeyCode = Keys.Tab) Or (e.KeyCode = Keys.OemPeriod)) AndAlso Me.ActiveControl.Name = "GoodsCodeBox" Then
        ElseIf (Me.ActiveControl.Name = "PriceBox") OrElse Me.ActiveControl.Name = "QuantityBox" OrElse Me.ActiveControl.Name = "RadioButton1" OrElse Me.ActiveControl.Name = "RadioButton2" Then
            ' The Tab/period branch just before this one is empty, so this handler does nothing
            ' for those keys in the goods code box and GoodsCodeBox_KeyPress handles them.
            If partnerCode > 0 AndAlso add.goodsCode > 0 Then
                If ((e.Shift AndAlso e.KeyCode = Keys.Oemplus) OrElse e.KeyCode = Keys.Add) Then
                    SetChipLog1()
                ElseIf ((Not e.Shift AndAlso e.KeyCode = Keys.OemQuestion) OrElse e.KeyCode = Keys.Divide) Then
                    SetChipLog2()
                ElseIf ((e.Shift AndAlso e.KeyCode = Keys.OemSemicolon) OrElse e.KeyCode = Keys.Multiply) Then
                    If partnerCodeType = 1 Then
                        SetSpecialPrice()
                    ElseIf partnerCodeType = 2 Then
                        SetSpecialPrice()
                    End If
                End If
            End If
        End If

    End Sub

    Protected Overrides Sub F1Button_Click()
    End Sub

    ''' <summary>
    ''' Opens the partner picker with the store number in mode 1 or 0 in mode 2. On a 0 return with
    ''' a positive code, it fills the code box, reloads the partner and moves to the date. The
    ''' mode-1 branch jumps into the mode-2 block with GoTo so both share the same fill-in steps.
    ''' </summary>
    Protected Overrides Sub F2Button_Click()
        Dim selectPartnerCode As Integer = 0
        Dim storeNo As Integer = CInt(Config.GetStoreNo())
        If partnerCodeType = 1 Then
            If SelectPartnerForm.ShowForm(Me, storeNo, 1, selectPartnerCode, 0) = 0 AndAlso selectPartnerCode > 0 Then
                GoTo SetPartnerCode
            End If
        ElseIf partnerCodeType = 2 Then
            If SelectPartnerForm.ShowForm(Me, 0, 2, selectPartnerCode, 0) = 0 AndAlso selectPartnerCode > 0 Then
SetPartnerCode:
                PartnerCodeBox.Value = selectPartnerCode.ToString
                PrintPartnerName()

                SlipDateTimePicker.Select()
                SlipDateTimePicker.Focus()
            End If
        End If

        Exit Sub

    End Sub

    Protected Overrides Sub F3Button_Click()

        ' SearchGoods does nothing until a partner is loaded.
        SearchGoods()

    End Sub

    ''' <summary>
    ''' Asks for a 1-based row number, defaulting to the last row. The ans flag from RowNumberForm
    ''' chooses between deleting that row after a confirm and loading it into the inputs. A cancel
    ''' or an out-of-range number moves the selection to rowNumber + 1, and with no lines the
    ''' selection just resets to 0.
    ''' </summary>
    Protected Overrides Sub F4Button_Click()

        If Not (item Is Nothing OrElse item.Length = 0) Then
            Dim rowNumber As Integer = item.Length
            Dim ans As Boolean = False

            If RowNumberForm.ShowForm(rowNumber, ans) = 0 AndAlso rowNumber > 0 AndAlso item.Length >= rowNumber Then
                '行編集
                If ans Then
                    'データクリア
                    If MsgBoxForm.ShowBox(Me, "入力", _
                                        "行削除しますか？", _
                                        "はい", _
                                        "いいえ", 0, 0) = 1 Then
                        ' Deleting first clears the inputs and add, so nothing of the removed line
                        ' stays loaded.
                        add = Nothing

                        GoodsCodeBox.Text = ""
                        GoodsNameBox.Text = ""
                        PriceBox.Value = ""
                        QuantityBox.Value = ""
                        RadioButton1.Checked = False
                        RadioButton2.Checked = False
                        TaxConfigBox.SelectedIndex = -1
                        CapCALabel.Text = "容量：" & vbCrLf & "入数："
                        ProfitLabel.Text = "利益額：" & vbCrLf & "利益率："
                        Me.WriteProfit()

                        ' The rows are rebuilt from a copy, skipping index rowNumber - 1, and
                        ' every kept row is rewritten and its sums re-added from zero. For
                        ' example, deleting row 2 of 3 keeps tmp(0) and tmp(2) as rows 1 and 2.
                        ' Deleting the only line leaves item as Nothing with all totals at 0.
                        Dim tmp As goodsItemStructure() = item
                        item = Nothing
                        money = 0
                        sum0 = 0
                        sum1 = 0
                        sum2 = 0
                        sum3 = 0
                        sum4 = 0
                        sum5 = 0
                        profitAmount = 0

                        Me.RegisterGoodsTable1.SelectedRow = 0
                        Me.RegisterGoodsTable1.ClearRowTextAll()
                        ' After the clear, RowLength is cut back to VisibleRow when it had grown
                        ' past it.
                        If Me.RegisterGoodsTable1.RowLength > Me.RegisterGoodsTable1.VisibleRow Then Me.RegisterGoodsTable1.RowLength = Me.RegisterGoodsTable1.VisibleRow

                        If tmp.Length > 1 Then
                            For i As Integer = 0 To tmp.Length - 1
                                If Not i = (rowNumber - 1) Then
                                    If item Is Nothing OrElse item.Length = 0 Then
                                        ReDim Preserve item(0)
                                    Else
                                        ReDim Preserve item(item.Length)
                                    End If
                                    item(item.Length - 1) = tmp(i)
                                    Me.WriteTableRow(item(item.Length - 1))
                                    CalcLineTax(item(item.Length - 1))
                                End If
                            Next
                        End If

                        ' Taxes and the grand total are recomputed from the rebuilt sums.
                        Me.WriteTax()
                    End If
                Else
                    'Set Data
                    add = item(rowNumber - 1)

                    ' The row is copied into add and its table row selected. The next SetRow sees
                    ' a selection within 1..item.Length and overwrites this row instead of
                    ' appending.
                    GoodsCodeBox.Text = add.goodsCode.ToString
                    GoodsCodeBox.Select()
                    GoodsCodeBox.Focus()
                    GoodsNameBox.Text = add.goodsName
                    QuantityBox.Value = add.goodsQuantity.ToString
                    ' A nonzero case quantity marks a case line, so the case radio is checked.
                    If add.goodsCaseQuantity <> 0 Then
                        RadioButton1.Checked = False
                        RadioButton2.Checked = True
                    Else
                        RadioButton1.Checked = True
                        RadioButton2.Checked = False
                    End If
                    PriceBox.Value = add.goodsPrice.ToString
                    ' Only taxConfig 0, 1 or 2 maps directly to a combo index; any other value
                    ' shows as index 1.
                    If add.taxConfig >= 0 AndAlso add.taxConfig < 3 Then
                        TaxConfigBox.SelectedIndex = add.taxConfig
                    Else
                        TaxConfigBox.SelectedIndex = 1
                    End If
                    Me.RegisterGoodsTable1.SelectedRow = rowNumber

                    CapCALabel.Text = "容量：" & add.capacity.ToString & vbCrLf & "入数：" & add.caseAmount.ToString
                    Me.WriteProfit()
                End If
            Else
                Me.RegisterGoodsTable1.SelectedRow = rowNumber + 1
            End If
        Else
            Me.RegisterGoodsTable1.SelectedRow = 0
        End If

    End Sub

    Protected Overrides Sub F5Button_Click()

        ' An empty slip is cleared without asking, because there is nothing to lose.
        If Not (item Is Nothing OrElse item.Length = 0) Then
            If MsgBoxForm.ShowBox(Me, "クリア確認", _
                                         "画面をクリアしますか？", _
                                         "クリア", _
                                         "取消", 0, 0) = 1 Then
                clearDisplay()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resets the form to a blank new slip. It drops item and add, takes a fresh slip number (0
    ''' when the lookup call does not return 0), zeroes every total and sets the edit state back to
    ''' new. It also reloads the notes-print default and clears the partner and line inputs.
    ''' ShowForm, F5 and a completed F10 call it.
    ''' </summary>
    Private Sub clearDisplay()
        item = Nothing
        add = Nothing
        rowIndex = 0

        ' AndAlso binds tighter than OrElse, so this reads as (mode 1 and the out-store lookup
        ' returns 0) or (mode 2 and the supply lookup returns 0).
        If (partnerCodeType = 1 AndAlso DB.GetEmptyMinOutStoreSlipCode(slipCode) = 0) OrElse partnerCodeType = 2 AndAlso DB.GetEmptyMinSupplySlipCode(slipCode) = 0 Then
            ReceiptNumberLabel.Text = slipCode.ToString("0000000000")
        Else
            slipCode = 0
            ReceiptNumberLabel.Text = slipCode.ToString("0000000000")
        End If

        money = 0
        sum0 = 0
        sum1 = 0
        sum2 = 0
        sum3 = 0
        sum4 = 0
        sum5 = 0
        profitAmount = 0
        SumLabel.Text = sum0.ToString("#,0.000")
        SumLabel.Text = sum0.ToString("#,0")
        SumLabel1.Text = "外税対象額" & MyString.PadLeft(sum1.ToString("#,0"), 14) & _
                         " 外掛税" & MyString.PadLeft(sum3.ToString("#,0.00"), 14) & _
                         vbCrLf & "内税対象額" & MyString.PadLeft(sum2.ToString("#,0"), 14) & _
                         " 内掛税" & MyString.PadLeft(sum4.ToString("#,0.00"), 14)
        Label1.Text = ""

        CapCALabel.Text = "容量：" & vbCrLf & "入数："
        ProfitLabel.Text = "利益額：" & vbCrLf & "利益率："
        LabelPreNow.Text = ""

        ' editType 0 and editPreDate Nothing together make F10 treat the next save as a new slip.
        editType = 0
        NewEditLabel.Text = ""
        NewEditLabel.ForeColor = Color.Black
        NewEditLabel.Text = "新規"

        editPreDate = Nothing
        editPreSalesTotal = 0
        logSelectedIndex = 0

        partnerPhone = ""
        partnerAddress = ""
        PartnerNameLabel2.Text = ""

        notes = ""
        NotesLabel.Text = ""
        ' Each new slip starts with the notes-print flag from Config, which SetNotes updates
        ' whenever the user changes it.
        notesPrint = Config.GetNotesPrint
        If notesPrint Then
            NotesLabel.BackColor = Color.White
        Else
            NotesLabel.BackColor = System.Drawing.SystemColors.Control
        End If

        Me.RegisterGoodsTable1.SelectedRow = 0
        Me.RegisterGoodsTable1.ClearRowTextAll()
        If Me.RegisterGoodsTable1.RowLength > Me.RegisterGoodsTable1.VisibleRow Then Me.RegisterGoodsTable1.RowLength = Me.RegisterGoodsTable1.VisibleRow

        PartnerCodeBox.Value = ""
        PartnerCodeBox.Select()
        PartnerCodeBox.Focus()
        PartnerNameLabel1.Text = ""
        PartnerNameLabel2.Text = ""
        ' Mode 1 resets the slip date to today. Mode 2 keeps the last date and clears only the
        ' partner slip number.
        If partnerCodeType = 1 Then
            SlipDateTimePicker.Value = Now.Date
        Else
            PartnerSlipNumberBox.Value = ""
        End If

        GoodsCodeBox.Text = ""
        GoodsNameBox.Text = ""
        PriceBox.Value = ""
        QuantityBox.Value = ""
        RadioButton1.Checked = False
        RadioButton2.Checked = False
        TaxConfigBox.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Slip discount, mode 1 with a partner only. add is built by hand with goodsCode -2, quantity
    ''' 1, loose, outside tax and goodsType 8, with the tax rate for the slip date, and focus goes
    ''' to the price box. SetRow later negates the amount because goodsType is 8. CalcLineTax still
    ''' books it into sum1 because the name contains 値引, so a price of 500 lowers sum1 by 500.
    ''' </summary>
    Protected Overrides Sub F6Button_Click()

        If partnerCodeType = 1 AndAlso partnerCode > 0 Then
            add = Nothing
            add.goodsCode = -2
            GoodsCodeBox.Text = add.goodsCode.ToString
            add.goodsName = "伝票値引"
            GoodsNameBox.Text = add.goodsName
            QuantityBox.Value = "1"
            RadioButton1.Checked = True
            add.taxConfig = 1
            TaxConfigBox.SelectedIndex = add.taxConfig
            DB.GetTaxRate(add.tax, SlipDateTimePicker.Value.Date)
            add.goodsType = 8
            PriceBox.Select()
            PriceBox.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Picks a goods line from this partner's history (picker mode 1) and loads it through PutAdd
    ''' with fallback goodsType 1. The picker's logDate and tmpIn become the line's tegataDay and
    ''' tmpIn.
    ''' </summary>
    Protected Overrides Sub F7Button_Click()

        If partnerCode > 0 Then
            Dim goodsCode As Double = 0
            Dim logDate As Date = Nothing
            Dim tmpIn As Boolean = False

            If partnerCodeType = 1 AndAlso SelectGoodsForm.ShowForm(Me, partnerCode, 1, 1, goodsCode, logDate, tmpIn, logSelectedIndex) = 0 OrElse _
               partnerCodeType = 2 AndAlso SelectGoodsForm.ShowForm(Me, partnerCode, 2, 1, goodsCode, logDate, tmpIn, logSelectedIndex) = 0 Then

                Me.PutAdd(goodsCode, 1, logDate, tmpIn)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Same as F7 with picker mode 5 and fallback goodsType 5, for which SetRow negates the amount
    ''' and WriteTableRow reverses the profit sign.
    ''' </summary>
    Protected Overrides Sub F8Button_Click()

        If partnerCode > 0 Then
            add = Nothing
            Dim goodsCode As Double = 0
            Dim logDate As Date = Nothing
            Dim tmpIn As Boolean = False

            If partnerCodeType = 1 AndAlso SelectGoodsForm.ShowForm(Me, partnerCode, 1, 5, goodsCode, logDate, tmpIn, -2) = 0 OrElse _
               partnerCodeType = 2 AndAlso SelectGoodsForm.ShowForm(Me, partnerCode, 2, 5, goodsCode, logDate, tmpIn, -2) = 0 Then

                Me.PutAdd(goodsCode, 5, logDate, tmpIn)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Same pattern with picker mode 8 and fallback goodsType 8. The goods code box is cleared
    ''' first, so a cancelled picker leaves it empty.
    ''' </summary>
    Protected Overrides Sub F9Button_Click()

        If partnerCode > 0 Then
            add = Nothing
            Dim goodsCode As Double = 0
            Dim logDate As Date = Nothing
            Dim tmpIn As Boolean = False
            GoodsCodeBox.Text = ""

            If partnerCodeType = 1 AndAlso SelectGoodsForm.ShowForm(Me, partnerCode, 1, 8, goodsCode, logDate, tmpIn, -2) = 0 OrElse _
               partnerCodeType = 2 AndAlso SelectGoodsForm.ShowForm(Me, partnerCode, 2, 8, goodsCode, logDate, tmpIn, -2) = 0 Then

                Me.PutAdd(goodsCode, 8, logDate, tmpIn)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Saves the slip. Alt+Shift+F10 in mode 1 is a temporary run: it skips the confirm, the
    ''' closing-day deletion and the slip write, forces a preview and keeps the screen. A normal run
    ''' confirms, checks the closing day, builds header and line arrays, records each line's price
    ''' for the partner and writes the slip. It then prints or previews for mode 1, or reports
    ''' completion for mode 2, and clears on success.
    ''' </summary>
    Protected Overrides Sub F10Button_Click()

        Dim tempMemoryAdd As Boolean

        If partnerCodeType = 1 AndAlso AltKey AndAlso ShiftKey Then
            tempMemoryAdd = True
        Else
            tempMemoryAdd = False
        End If

        ' tempMemoryAdd has already captured the modifiers, so the flags can be reset before any
        ' dialog opens.
        PutShiftKeyOff()
        PutAltKeyOff()

        If Not item Is Nothing AndAlso item.Length > 0 Then

            ' In the temporary run, OrElse skips the dialog; otherwise only button 1 continues.
            If (Not tempMemoryAdd AndAlso MsgBoxForm.ShowBox(Me, "登録確認", _
                                                             "登録しますか？", _
                                                             "登録", _
                                                             "取消", 0, 0) = 1) OrElse _
                tempMemoryAdd Then

                ' Trial builds refuse to save once the slip number passes 50.
                If Config.IsTrial AndAlso slipCode > 50 Then
                    MsgBoxForm.ShowBox(Me, "体験版", "体験版では50件までの登録しかできません。", _
                                       "了解", 0, 0)
                    Exit Sub
                End If
                Dim storeNo As Integer = CInt(Config.GetStoreNo)
                Dim terminalNo As Integer = CInt(Config.GetTerminalNo)
                Dim fixedDay As Date = Nothing
                Dim dt() As DataRow = Nothing
                ' The partner's latest closing day is the first row's FixedDay. A non-zero return,
                ' no rows or a NULL leaves fixedDay as Nothing, which skips every closing-day
                ' check.
                If (partnerCodeType = 1 AndAlso DB.GetCustomerPreReport(storeNo, partnerCode, dt) = 0) OrElse _
                   (partnerCodeType = 2 AndAlso DB.GetSupplierPreReport(storeNo, partnerCode, dt) = 0) Then
                    If Not dt Is Nothing AndAlso dt.Length > 0 AndAlso _
                       dt(0)("FixedDay") IsNot DBNull.Value Then
                        fixedDay = CDate(dt(0)("FixedDay"))
                    End If
                End If

                ' ans records the outcome: 1 means no closing day, 2 an edit allowed to save, 3 a
                ' new slip allowed to save, and 0 an edit the user cancelled, which skips
                ' everything below. A new slip the user cancels exits outright instead.
                Dim ans As Integer = 0

                If fixedDay = Nothing Then
                    ans = 1
                ElseIf Not editPreDate = Nothing Then
                    ' An edit is waved through silently when the closing day is before the
                    ' original date and also before the date now in the picker. For example,
                    ' closing on the 10th with both dates on the 20th gives ans 2 without a
                    ' prompt. Any other case asks, and only the second button continues.
                    If fixedDay < editPreDate AndAlso Not (fixedDay >= SlipDateTimePicker.Value.Date) Then
                        'Do Nothing
                        GoTo SetData
                    End If
                    If MsgBoxForm.ShowBox(Me, "締日確認", _
                                           "締日以前の編集です。" & vbCrLf & _
                                           "帳票など変更の可能性がありますが登録を続行しますか？" & vbCrLf & vbCrLf & _
                                           "最新締日：" & fixedDay & vbCrLf & _
                                           "新規伝票日付：" & SlipDateTimePicker.Value.Date & vbCrLf & _
                                           "編集伝票日付：" & editPreDate, _
                                           "取消", _
                                           "登録続行", 1, 0) = 2 Then
                        'Do Nothing
SetData:
                        ans = 2
                    Else
                        ans = 0
                    End If
                Else
                    ' A new slip warns only when the closing day is on or after its date; any
                    ' answer other than the second button ends the save.
                    If fixedDay >= SlipDateTimePicker.Value.Date Then
                        If MsgBoxForm.ShowBox(Me, "締日確認", "伝票日付以降で締めてあります。" & vbCrLf & _
                                               "帳票など変更の可能性がありますが登録を続行しますか？" & vbCrLf & vbCrLf & _
                                               "最新締日：" & fixedDay & vbCrLf & _
                                               "伝票日付：" & SlipDateTimePicker.Value.Date, _
                                               "取消", _
                                               "登録続行", 1, 0) <> 2 Then Exit Sub
                    End If
                    ans = 3
                End If

                If ans > 0 Then
                    ' For a normal, non-temporary save of an edited slip, when the closing day is
                    ' after either the new or the original date, the old slip is first rewritten
                    ' under the same slipCode. That rewrite has a zero total and no detail, and
                    ' happens before the full slip is written below.
                    If Not tempMemoryAdd AndAlso Not fixedDay = Nothing AndAlso Not editPreDate = Nothing Then
                        If fixedDay > SlipDateTimePicker.Value.Date OrElse _
                            fixedDay > editPreDate Then
                            'インターフェースでは日付順にならないため
                            'インターフェース対策として消去しておく
                            '既存の伝票を消去
                            If partnerCodeType = 1 Then
                                ' Mode 1 header order: date, partner code, "0", user name with id,
                                ' total, notes, notes-print flag. Here the total is "0" and the
                                ' notes field carries 訂正.
                                Dim json(6) As String
                                json(0) = SlipDateTimePicker.Value.Date.ToString
                                json(1) = PartnerCodeBox.Value
                                json(2) = "0"
                                json(3) = User.GetCurrentUserNameForReceipt & "（" & User.GetCurrentUserId() & "）"
                                json(4) = "0"
                                json(5) = "訂正"
                                json(6) = "0"
                                DB.PutOutStoreSlip(CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo), slipCode, json, Nothing)
                            Else
                                ' Mode 2 header order: partner slip number, date, partner code,
                                ' "0", user name with id, total; here the total is "0".
                                Dim json(5) As String
                                json(0) = PartnerSlipNumberBox.Value
                                json(1) = SlipDateTimePicker.Value.Date.ToString
                                json(2) = PartnerCodeBox.Value
                                json(3) = "0"
                                json(4) = User.GetCurrentUserNameForReceipt & "（" & User.GetCurrentUserId() & "）"
                                json(5) = "0"
                                DB.PutSupplySlip(CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo), slipCode, json, Nothing)
                            End If
                        End If
                    End If

                    ' The multiplier is 1, so the quantity and amount columns below equal the line
                    ' values.
                    Dim tagetSlipCode As Double = slipCode
                    Dim tagetSlipCodeInc As Integer = 1

                    Dim json1() As String = Nothing
                    If partnerCodeType = 1 Then
                        ' Normal header, same order as the rewrite above, but with sum0 as the
                        ' total, the real notes, and "1" or "0" for the print flag.
                        Dim js(6) As String
                        js(0) = SlipDateTimePicker.Value.Date.ToString
                        js(1) = PartnerCodeBox.Value
                        js(2) = "0"
                        js(3) = User.GetCurrentUserNameForReceipt & "（" & User.GetCurrentUserId() & "）"
                        js(4) = sum0.ToString
                        js(5) = notes
                        js(6) = IIf(notesPrint, "1", "0").ToString
                        json1 = js
                    Else
                        Dim js(5) As String
                        js(0) = PartnerSlipNumberBox.Value
                        js(1) = SlipDateTimePicker.Value.Date.ToString
                        js(2) = PartnerCodeBox.Value
                        js(3) = "0"
                        js(4) = User.GetCurrentUserNameForReceipt & "（" & User.GetCurrentUserId() & "）"
                        js(5) = sum0.ToString
                        json1 = js
                    End If

                    ' One string row per line: 21 columns in mode 1, 16 in mode 2. Columns 0-11
                    ' are shared: code, supplier goods code, name, price, piece quantity, case
                    ' quantity, amount, section code and name, case amount, tax setting and tax
                    ' rate. F11 reads the same positions back.
                    Dim json2()() As String = Nothing
                    ReDim json2(item.Length - 1)
                    For i As Integer = 0 To item.Length - 1
                        If partnerCodeType = 1 Then
                            json2(i) = New String(20) {}
                        Else
                            json2(i) = New String(15) {}
                        End If
                        json2(i)(0) = item(i).goodsCode.ToString
                        If Not item(i).supplierGoodsCode Is Nothing Then json2(i)(1) = item(i).supplierGoodsCode.ToString Else json2(i)(1) = ""
                        json2(i)(2) = item(i).goodsName
                        json2(i)(3) = item(i).goodsPrice.ToString
                        json2(i)(4) = (item(i).goodsQuantity * tagetSlipCodeInc).ToString
                        json2(i)(5) = (item(i).goodsCaseQuantity * tagetSlipCodeInc).ToString
                        ' A case line stores piece quantity "0" and uses its price as casePrice.
                        ' For example, 3 cases at 2400 store 0, 3 and an amount of 7200, and
                        ' onePrice and casePrice become 0 and 2400 for the partner price record
                        ' below. A loose line does the reverse.
                        If item(i).goodsCaseQuantity <> 0 Then
                            json2(i)(4) = "0"
                            item(i).onePrice = 0
                            item(i).casePrice = item(i).goodsPrice
                        Else
                            item(i).onePrice = item(i).goodsPrice
                            item(i).casePrice = 0
                        End If
                        If partnerCodeType = 1 Then
                            ' Mode 1 stores the amount through MyRound.Round with mode 5, and mode
                            ' 2 stores it as is.
                            json2(i)(6) = MyRound.Round(item(i).goodsAmount * tagetSlipCodeInc, 5).ToString
                        Else
                            json2(i)(6) = (item(i).goodsAmount * tagetSlipCodeInc).ToString
                        End If
                        json2(i)(7) = item(i).sectionCode.ToString
                        json2(i)(8) = item(i).sectionName
                        json2(i)(9) = item(i).caseAmount.ToString
                        ' goodsType 8 lines store only "1" when outside-taxed and "0" otherwise;
                        ' F11 turns these back into a tax setting.
                        If item(i).goodsType = 8 Then
                            If item(i).taxConfig = 1 Then
                                json2(i)(10) = "1"
                            Else
                                json2(i)(10) = "0"
                            End If
                        Else
                            json2(i)(10) = item(i).taxConfig.ToString
                        End If
                        json2(i)(11) = item(i).tax.ToString
                        ' Mode 1 adds columns 12-20: price, cost, second cost, their two tax
                        ' settings (-1 when there is no second cost), goodsType, tegataDay or "",
                        ' capacity and case amount.
                        If partnerCodeType = 1 Then
                            json2(i)(12) = item(i).goodsPrice.ToString
                            If partnerCodeType = 1 Then
                                '仕入値の決め方
                                If item(i).setType = 3 OrElse item(i).goodsCaseQuantity = 0 Then
                                    'バラと取引設定のものはバラ仕入値で判断
                                    json2(i)(13) = item(i).costPrice.ToString
                                    ' Loose and setType 3 lines keep the per-piece costs as they
                                    ' are.
                                    json2(i)(14) = item(i).costPrice2.ToString
                                    json2(i)(15) = item(i).netCostPriceTaxConfig.ToString
                                    If item(i).costPrice2 <> 0 Then
                                        json2(i)(16) = item(i).netCostPrice2TaxConfig.ToString
                                    Else
                                        json2(i)(16) = "-1"
                                    End If
                                Else
                                    'ケースは
                                    If item(i).costCasePrice <> 0 Then
                                        json2(i)(13) = item(i).costCasePrice.ToString
                                        json2(i)(15) = item(i).netCostPriceTaxConfig.ToString
                                    Else
                                        If item(i).caseAmount > 0 Then
                                            json2(i)(13) = (item(i).costPrice * item(i).caseAmount).ToString
                                        Else
                                            json2(i)(13) = item(i).costPrice.ToString
                                        End If
                                        json2(i)(15) = item(i).netCostPriceTaxConfig.ToString
                                    End If
                                    ' The second cost follows the same rule; with no second cost
                                    ' at all, the column is "0" and its tax setting -1.
                                    If item(i).costCasePrice2 <> 0 Then
                                        json2(i)(14) = item(i).costCasePrice2.ToString
                                        json2(i)(16) = item(i).netCostPrice2TaxConfig.ToString
                                    Else
                                        If item(i).costPrice2 <> 0 Then
                                            If item(i).caseAmount > 0 Then
                                                json2(i)(14) = (item(i).costPrice2 * item(i).caseAmount).ToString
                                            Else
                                                json2(i)(14) = item(i).costPrice2.ToString
                                            End If
                                            json2(i)(16) = item(i).netCostPrice2TaxConfig.ToString
                                        Else
                                            json2(i)(14) = "0"
                                            json2(i)(16) = "-1"
                                        End If
                                    End If
                                End If
                            Else
                                json2(i)(13) = item(i).costPrice.ToString
                                json2(i)(14) = item(i).costPrice2.ToString
                                json2(i)(15) = item(i).netCostPriceTaxConfig.ToString
                                json2(i)(16) = item(i).netCostPrice2TaxConfig.ToString
                            End If
                            json2(i)(17) = item(i).goodsType.ToString
                            ' A tegataDay left at Nothing is stored as an empty string, and F11
                            ' leaves it unset when it reads one back.
                            If item(i).tegataDay = Nothing Then
                                json2(i)(18) = ""
                            Else
                                json2(i)(18) = item(i).tegataDay.ToString
                            End If
                            json2(i)(19) = item(i).capacity.ToString
                            json2(i)(20) = item(i).caseAmount.ToString
                        Else
                            ' Mode 2 stores goodsType, tegataDay, capacity and case amount at
                            ' 12-15 instead.
                            json2(i)(12) = item(i).goodsType.ToString
                            If item(i).tegataDay = Nothing Then
                                json2(i)(13) = ""
                            Else
                                json2(i)(13) = item(i).tegataDay.ToString
                            End If
                            json2(i)(14) = item(i).capacity.ToString
                            json2(i)(15) = item(i).caseAmount.ToString
                        End If
                        ' Every line except goodsType 8 records its one or case price against the
                        ' partner before the slip itself is written, so this also runs in the
                        ' temporary run and when the slip write then fails.
                        If Not item(i).goodsType = 8 Then
                            '当単価
                            If partnerCodeType = 1 Then
                                DB.PutCustomerPrice(storeNo, partnerCode, item(i).goodsCode, item(i).onePrice, False, item(i).casePrice, False, item(i).taxConfig)
                            Else
                                DB.PutSupplierCost(storeNo, partnerCode, item(i).goodsCode, item(i).onePrice, False, item(i).casePrice, False, item(i).taxConfig)
                            End If
                        End If
                    Next

                    ' The save counts as done when the write returns 0, or always in the temporary
                    ' run, where no write is made.
                    If Not tempMemoryAdd AndAlso ((partnerCodeType = 1 AndAlso DB.PutOutStoreSlip(storeNo, terminalNo, tagetSlipCode, json1, json2) = 0) OrElse (partnerCodeType = 2 AndAlso DB.PutSupplySlip(storeNo, terminalNo, tagetSlipCode, json1, json2) = 0)) OrElse tempMemoryAdd Then

                        If partnerCodeType = 1 Then
                            ' Mode 1 print choice: 1 prints, 2 skips and 3 previews. Trial builds
                            ' turn 1 into 3, and the temporary run always previews.
                            Dim ans2 As Integer = -1
                            If Config.IsTrial Then
                                ans2 = MsgBoxForm.ShowBox(Me, "印字確認", _
                                         "印字しますか？" & vbCrLf & _
                                         "(体験版はプレビューのみです)", _
                                         "はい", _
                                         "いいえ", _
                                         "プレビュー", 0, 0)
                                If ans2 = 1 Then ans2 = 3
                            Else
                                If tempMemoryAdd Then
                                    Call MsgBoxForm.ShowBox(Me, "印字確認", _
                                             "プレビューします！", "了解", 0, 0)
                                    ans2 = 3
                                Else
                                    ans2 = MsgBoxForm.ShowBox(Me, "印字確認", _
                                         "印字しますか？", _
                                         "はい", _
                                         "いいえ", _
                                         "プレビュー", 0, 0)
                                End If
                            End If
                            If ans2 = 1 Or ans2 = 3 Then
                                ' Parallel arrays, one entry per line, as the printer's Start1
                                ' takes them.
                                Dim goodsName(item.Length - 1) As String
                                Dim goodsQuantity(item.Length - 1) As Integer
                                Dim goodsCaseQuantity(item.Length - 1) As Integer
                                Dim goodsPrice(item.Length - 1) As Double
                                Dim goodsAmount(item.Length - 1) As Double
                                Dim goodsCaseAmount(item.Length - 1) As Integer
                                Dim goodsCapacity(item.Length - 1) As Double
                                Dim taxRate(item.Length - 1) As String

                                Dim dr As DataRow = Nothing

                                For i As Integer = 0 To item.Length - 1
                                    goodsName(i) = item(i).goodsName
                                    ' goodsType 8 lines print no quantities. Case lines print
                                    ' piece quantity 0 beside the case count.
                                    If Not item(i).goodsType = 8 Then
                                        goodsQuantity(i) = item(i).goodsQuantity
                                        If item(i).goodsCaseQuantity <> 0 Then
                                            goodsQuantity(i) = 0
                                        End If
                                        goodsCaseQuantity(i) = item(i).goodsCaseQuantity
                                    Else
                                        goodsQuantity(i) = 0
                                        goodsCaseQuantity(i) = 0
                                    End If
                                    goodsPrice(i) = item(i).goodsPrice
                                    goodsAmount(i) = item(i).goodsAmount
                                    ' Print mark by tax setting: 外 for 1, 内 for 2, 非 for 0 and
                                    ' blank for anything else.
                                    If item(i).taxConfig = 1 Then
                                        taxRate(i) = "外"
                                    ElseIf item(i).taxConfig = 2 Then
                                        taxRate(i) = "内"
                                    ElseIf item(i).taxConfig = 0 Then
                                        taxRate(i) = "非"
                                    Else
                                        taxRate(i) = ""
                                    End If
                                    goodsCaseAmount(i) = item(i).caseAmount
                                    ' Capacity comes from the goods master when that row has one;
                                    ' otherwise it stays 0.
                                    If DB.GetGoodsInfo(item(i).goodsCode.ToString, True, dr) = 0 Then
                                        If Not dr Is Nothing AndAlso dr("Capacity") IsNot DBNull.Value Then
                                            Double.TryParse(dr("Capacity").ToString, goodsCapacity(i))
                                        Else
                                            goodsCapacity(i) = 0
                                        End If
                                    End If
                                Next

                                ' printType 1 means a real print and 0 a preview (ans2 of 3).
                                Dim printType As Integer = 0
                                If ans2 = 1 Then
                                    printType = 1
                                End If

                                Dim ws As String = ""
                                Dim dr2 As DataRow = Nothing
                                ' ws takes Address2 only when the customer lookup returns 0 and
                                ' both Name and Address2 are non-NULL; otherwise it stays empty.
                                If partnerCode <> 0 AndAlso _
                                    DB.GetCustomerInfo(storeNo, partnerCode, dr2) = 0 AndAlso _
                                    Not dr2 Is Nothing AndAlso dr2("Name") IsNot DBNull.Value AndAlso _
                                    dr2("Address2") IsNot DBNull.Value Then
                                    ws = dr2("Address2").ToString
                                End If

                                Dim notes2 As String = ""
                                ' Notes go to the printer only when their print flag is on.
                                If notesPrint Then notes2 = notes

                                ' A configured printer type of "VP880" or "1" selects VP880, and
                                ' anything else Printer2; both take the same argument list.
                                If Config.GetOutSaleSlipPrinterType = "VP880" OrElse Config.GetOutSaleSlipPrinterType = "1" Then
                                    Dim slipPrinter As New VP880
                                    slipPrinter.Start1(partnerCode, PartnerNameLabel1.Text, partnerPhone, partnerAddress, ws, tagetSlipCode, SlipDateTimePicker.Value.Date, goodsName, goodsQuantity, goodsCaseQuantity, goodsPrice, goodsAmount, goodsCaseAmount, goodsCapacity, taxRate, sum1, sum3, sum2, sum4, sum5, sum0, notes2, Me, printType)
                                Else
                                    Dim slipPrinter As New Printer2
                                    slipPrinter.Start1(partnerCode, PartnerNameLabel1.Text, partnerPhone, partnerAddress, ws, tagetSlipCode, SlipDateTimePicker.Value.Date, goodsName, goodsQuantity, goodsCaseQuantity, goodsPrice, goodsAmount, goodsCaseAmount, goodsCapacity, taxRate, sum1, sum3, sum2, sum4, sum5, sum0, notes2, Me, printType)

                                End If
                                ' The print is recorded against the slip only in a normal run,
                                ' since the temporary run wrote no slip.
                                If Not tempMemoryAdd Then
                                    DB.PutOutStoreSlipPrint(storeNo, terminalNo, tagetSlipCode)
                                End If
                            End If
                        Else
                            MsgBoxForm.ShowBox(Me, "登録", "完了しました", "了解", 0, 0)
                        End If

                        ' The temporary run keeps the lines on screen so they can still be changed
                        ' and saved normally.
                        If Not tempMemoryAdd Then
                            clearDisplay()
                        End If
                    Else
                        MsgBoxForm.ShowBox(Me, "登録", "失敗しました", _
                                           "了解", 1, 0)
                    End If

                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens a stored slip for correction. The value left in no by the empty-slip lookup, minus 1,
    ''' is handed to PartnerJournalForm, and no is then used as the slip to open. With mixedDetail
    ''' set, the user may delete slip no by writing it with no header or detail. Otherwise its
    ''' header and detail are read, item is rebuilt and the form switches to edit mode.
    ''' </summary>
    Protected Overrides Sub F11Button_Click()
        Dim no As Double = 0
        Dim mixedDetail As Boolean = False

        ' Only the value left in no is used; the condition leads to no action either way.
        If (partnerCodeType = 1 AndAlso DB.GetEmptyMinOutStoreSlipCode(no) = 0) OrElse partnerCodeType = 2 AndAlso DB.GetEmptyMinSupplySlipCode(no) = 0 Then
            'Do Nothing
        End If
        no = no - 1

        If (partnerCodeType = 1 AndAlso PartnerJournalForm.ShowForm(Me, 1, no, mixedDetail) = 0) OrElse _
           (partnerCodeType = 2 AndAlso PartnerJournalForm.ShowForm(Me, 2, no, mixedDetail) = 0) Then

            ' Clearing the selection first means the rebuilt rows are not bound to a previous
            ' selection.
            Me.RegisterGoodsTable1.SelectedRow = 0

            If mixedDetail Then
                If MsgBoxForm.ShowBox(Me, "入力", "伝票を削除しますか？", _
                                           "はい", _
                                           "いいえ", 0, 0) = 1 Then
                    If (partnerCodeType = 1 AndAlso DB.PutOutStoreSlip(CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo), no, Nothing, Nothing) = 0) OrElse _
                            (partnerCodeType = 2 AndAlso DB.PutSupplySlip(CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo), no, Nothing, Nothing) = 0) Then
                        'Do Nothing
                    End If
                End If
            Else
                ' Header positions read back: 0 the partner slip number (mode 2), 2 the date, 3
                ' the partner code, 6 the total, and in mode 1, 8 the notes and 9 the print flag
                ' "1".
                slipCode = no
                Dim header() As String = Nothing
                Dim detail()() As String = Nothing
                If (partnerCodeType = 1 AndAlso DB.GetOutStoreSlip(CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo), slipCode, header, detail) = 0) OrElse _
                    (partnerCodeType = 2 AndAlso DB.GetSupplySlip(CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo), slipCode, header, detail) = 0) Then
                    If partnerCodeType = 2 Then
                        PartnerSlipNumberBox.Value = header(0)
                    End If
                    PartnerCodeBox.Value = header(3)

                    '得意先名取得
                    Dim dr As DataRow = Nothing
                    ' A non-numeric partner code leaves partnerCode at 0 and the name label empty.
                    If Double.TryParse(PartnerCodeBox.Value, partnerCode) Then
                        If (partnerCodeType = 1 AndAlso DB.GetCustomerInfo(CInt(Config.GetStoreNo), partnerCode, dr) = 0) OrElse _
                           (partnerCodeType = 2 AndAlso DB.GetSupplierInfo(partnerCode, dr) = 0) Then
                            PartnerNameLabel1.Text = dr("Name").ToString
                        Else
                            PartnerNameLabel1.Text = ""
                        End If
                    Else
                        PartnerNameLabel1.Text = ""
                    End If

                    ' PrintPartnerName resets notes and notesPrint to their defaults, so the
                    ' stored notes and flag are restored only after it.
                    PrintPartnerName()

                    If partnerCodeType = 1 Then
                        notes = header(8).TrimEnd
                        If header(9) = "1" Then
                            notesPrint = True
                        Else
                            notesPrint = False
                        End If
                        If notesPrint Then
                            NotesLabel.BackColor = Color.White
                        Else
                            NotesLabel.BackColor = System.Drawing.SystemColors.Control
                        End If
                    End If

                    ' Setting editPreDate here is what makes the next F10 run its edit-slip
                    ' closing-day checks.
                    SlipDateTimePicker.Value = CDate(header(2))
                    editPreDate = SlipDateTimePicker.Value

                    add = Nothing
                    editType = 1
                    NewEditLabel.Text = ""
                    NewEditLabel.ForeColor = Color.Red
                    NewEditLabel.Text = "編集 (" & slipCode.ToString("0000000000)")

                    money = 0
                    ' The stored total shows until WriteTax recomputes it from the rebuilt lines;
                    ' the tax sums start at 0 and CalcLineTax rebuilds them.
                    sum0 = CDbl(header(6))
                    editPreSalesTotal = sum0
                    SumLabel.Text = sum0.ToString("#,0.000")
                    ' Trial builds mask the total with asterisks of the same length, e.g. "12,345"
                    ' shows as six asterisks.
                    If Config.IsTrial Then
                        SumLabel.Text = "".PadRight(sum0.ToString("#,0").Length, "*"c)
                    Else
                        SumLabel.Text = sum0.ToString("#,0")
                    End If
                    sum1 = 0
                    sum2 = 0
                    sum3 = 0
                    sum4 = 0
                    sum5 = 0
                    profitAmount = 0
                    SumLabel1.Text = "外税対象額" & MyString.PadLeft(sum1.ToString("#,0"), 14) & _
                                     " 外掛税" & MyString.PadLeft(sum3.ToString("#,0.00"), 14) & _
                                     vbCrLf & "内税対象額" & MyString.PadLeft(sum2.ToString("#,0"), 14) & _
                                     " 内掛税" & MyString.PadLeft(sum4.ToString("#,0.00"), 14)

                    RegisterGoodsTable1.ClearRowTextAll()

                    item = Nothing
                    If Not detail Is Nothing AndAlso detail.Length > 0 Then
                        ' item is rebuilt from the detail rows; an empty detail leaves it Nothing
                        ' and the totals at 0.
                        ReDim item(detail.Length - 1)

                        For i As Integer = 0 To detail.Length - 1
                            item(i).goodsCode = CDbl(detail(i)(0))
                            If partnerCodeType = 2 Then
                                item(i).supplierGoodsCode = detail(i)(1)
                            End If
                            item(i).goodsName = detail(i)(2)
                            item(i).goodsPrice = CDbl(detail(i)(3))
                            item(i).goodsQuantity = CInt(detail(i)(4))
                            item(i).goodsCaseQuantity = CInt(detail(i)(5))
                            ' A case line's quantity is set to its case count, matching SetRow,
                            ' which stores the same number in both fields.
                            If item(i).goodsCaseQuantity > 0 Then
                                item(i).goodsQuantity = item(i).goodsCaseQuantity
                            End If
                            ' The stored amount is read as saved, keeping any decimal places.
                            item(i).goodsAmount = CDbl(detail(i)(6))
                            item(i).sectionCode = CInt(detail(i)(7))
                            item(i).sectionName = detail(i)(8)
                            item(i).caseAmount = CInt(detail(i)(9))
                            ' TryParse leaves 0 for text that does not parse.
                            Integer.TryParse(detail(i)(10), item(i).taxConfig)
                            Double.TryParse(detail(i)(11), item(i).tax)
                            If partnerCodeType = 1 Then
                                Dim goodsDr As DataRow = Nothing
                                ' setType comes from the goods master, and stays 0 when the lookup
                                ' fails.
                                If DB.GetGoodsInfo(item(i).goodsCode.ToString, True, goodsDr) = 0 Then
                                    If Not goodsDr Is Nothing AndAlso goodsDr("SetType") IsNot DBNull.Value Then
                                        Integer.TryParse(goodsDr("SetType").ToString, item(i).setType)
                                    Else
                                        item(i).setType = 0
                                    End If
                                End If
                                Double.TryParse(detail(i)(12), item(i).netGoodsPrice)
                                Double.TryParse(detail(i)(13), item(i).costPrice)
                                Double.TryParse(detail(i)(14), item(i).costPrice2)
                                ' Stored case-line costs are per case. Unless setType is 3, they
                                ' are divided back to per-piece values: 1200 over caseAmount 12
                                ' gives costPrice 100, with costCasePrice keeping 1200. A
                                ' caseAmount of 0 skips the division. Loose lines with setType 3
                                ' copy the piece cost into the case fields, as PutAdd does.
                                If item(i).goodsCaseQuantity <> 0 Then
                                    item(i).costCasePrice = item(i).costPrice
                                    item(i).costCasePrice2 = item(i).costPrice2
                                    If item(i).setType <> 3 Then
                                        'ケースは　setType=1
                                        If Not item(i).caseAmount = 0 Then
                                            item(i).costPrice = item(i).costPrice / item(i).caseAmount
                                            item(i).costPrice2 = item(i).costPrice2 / item(i).caseAmount
                                        End If
                                    End If
                                Else
                                    If item(i).setType = 3 Then
                                        'バラは
                                        item(i).costCasePrice = item(i).costPrice
                                        item(i).costCasePrice2 = item(i).costPrice2
                                    End If
                                End If
                                Integer.TryParse(detail(i)(15), item(i).netCostPriceTaxConfig)
                                Integer.TryParse(detail(i)(16), item(i).netCostPrice2TaxConfig)
                                Integer.TryParse(detail(i)(17).ToString, item(i).goodsType)
                                ' An empty string leaves tegataDay unset (Nothing).
                                If Not detail(i)(18) Is DBNull.Value AndAlso Not detail(i)(18) = "" Then
                                    item(i).tegataDay = CDate(detail(i)(18).ToString)
                                End If
                                ' This reverses F10's "1"/"0" tax column for goodsType 8. The -2
                                ' discount line maps 0 to 2 and anything else to 1, and other
                                ' goodsType 8 lines get -1.
                                If item(i).goodsType = 8 Then
                                    If item(i).goodsCode = -2 Then
                                        If item(i).taxConfig = 0 Then
                                            item(i).taxConfig = 2
                                        Else
                                            item(i).taxConfig = 1
                                        End If
                                    Else
                                        item(i).taxConfig = -1
                                    End If
                                End If
                                ' Columns 19 and 20 overwrite the capacity and the case amount
                                ' read from column 9.
                                If Not detail(i)(19) Is DBNull.Value Then Double.TryParse(detail(i)(19).ToString, item(i).capacity)
                                If Not detail(i)(20) Is DBNull.Value Then Integer.TryParse(detail(i)(20).ToString, item(i).caseAmount)
                            Else
                                Integer.TryParse(detail(i)(12).ToString, item(i).goodsType)
                                If Not detail(i)(13) Is DBNull.Value AndAlso Not detail(i)(13) = "" Then
                                    item(i).tegataDay = CDate(detail(i)(13).ToString)
                                End If
                                If item(i).goodsType = 8 Then
                                    item(i).taxConfig = -1
                                End If
                                If Not detail(i)(14) Is DBNull.Value Then Double.TryParse(detail(i)(14).ToString, item(i).capacity)
                                If Not detail(i)(15) Is DBNull.Value Then Integer.TryParse(detail(i)(15).ToString, item(i).caseAmount)
                            End If

                            If partnerCodeType = 1 Then
                                ' Mode 1 passes casePrice and the two special prices to the
                                ' customer price call. Mode 2 reuses the loaded costs as the price
                                ' suggestions used by UpdatePriceBoxValue.
                                DB.GetCustomerPriceRow(CInt(Config.GetStoreNo), partnerCode, item(i).goodsCode, dr, 0, item(i).casePrice, 0, Nothing, Nothing, item(i).specialOnePrice, item(i).specialCasePrice)
                            Else
                                item(i).onePrice = item(i).costPrice
                                item(i).casePrice = item(i).costCasePrice
                            End If

                            ' Each row is written and added to the sums, the same as SetRow's
                            ' rebuild.
                            Me.WriteTableRow(item(i))

                            CalcLineTax(item(i))
                        Next
                    End If

                    Me.RegisterGoodsTable1.ScrollEndNonSelect()
                End If

                ' The totals are recomputed whether or not the slip read returned 0.
                Me.WriteTax()

            End If
        End If

    End Sub

    Protected Overrides Sub F12Button_Click()

        If MsgBoxForm.ShowBox(Me, Title, "閉じますか？", _
                                    "はい", _
                                    "いいえ", 0, 0) = 1 Then
            CloseForm()
        End If

    End Sub

    ''' <summary>
    ''' Opens the goods master for the current line's code and hides this form. The ClosedForm
    ''' handler is attached here and detached in F13Closed, and F13 stays disabled meanwhile, so
    ''' each opening gets one callback.
    ''' </summary>
    Protected Overrides Sub F13Button_Click()

        Me.Cursor = Cursors.WaitCursor
        PutF13Enabled(False)

        AddHandler GoodsMasterForm.ClosedForm, AddressOf F13Closed
        GoodsMasterForm.ShowForm(Me, add.goodsCode)

        Visible = False

    End Sub

    Private Sub F13Closed(sender As Object, e As EventArgs)

        Me.Cursor = Cursors.Hand

        RemoveHandler GoodsMasterForm.ClosedForm, AddressOf F13Closed
        PutF13Enabled(True)
        Visible = True
        Focus()

        ' After the master closes, a selected normal line (goodsType 1, code not 0 or -2) is
        ' reloaded from the master through PutAdd and written back with SetRow. Quantity and price
        ' are taken from the inputs as they stand, and the selection is restored.
        If add.goodsCode <> 0 AndAlso add.goodsCode <> -2 AndAlso add.goodsType = 1 Then
            Dim selectedRowIndex As Integer = RegisterGoodsTable1.SelectedRow
            If selectedRowIndex > 0 AndAlso selectedRowIndex <= item.Length Then
                Me.PutAdd(add.goodsCode, 1, Nothing, False)

                Me.SetRow()
                Me.RegisterGoodsTable1.SelectedRow = selectedRowIndex
            End If
        End If

    End Sub

    Private Sub PartnerCodeBox_PressEnter() Handles PartnerCodeBox.PressEnter

        ' Typing a partner code starts a new partner, so the history position resets.
        logSelectedIndex = 0

        ' Shift+Enter does nothing here; a plain Enter loads the partner and moves to the date
        ' (mode 1) or the partner slip number (mode 2).
        If Not ShiftKey Then
            PrintPartnerName()

            If partnerCodeType = 1 Then
                SlipDateTimePicker.Select()
                SlipDateTimePicker.Focus()
            Else
                PartnerSlipNumberBox.Select()
                PartnerSlipNumberBox.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the partner named by PartnerCodeBox into partnerCode and the labels. Phone, address,
    ''' rounding (9), notes and the notes-print default are reset first, so a failed lookup leaves
    ''' those defaults with empty name and balance labels. On success it reads Name, PhoneNumber,
    ''' Address, Rounding and TaxConfig, then KakeHyouji shows the balance line.
    ''' </summary>
    Private Sub PrintPartnerName()

        logSelectedIndex = 0
        partnerPhone = ""
        partnerAddress = ""
        rounding = 9
        taxConfigDefault = 0

        notes = ""
        NotesLabel.Text = notes
        notesPrint = Config.GetNotesPrint
        If notesPrint Then
            NotesLabel.BackColor = Color.White
        Else
            NotesLabel.BackColor = System.Drawing.SystemColors.Control
        End If

        Dim dr As DataRow = Nothing
        ' TryParse sets partnerCode even on failure (to 0), which disables goods entry and F6 to
        ' F9.
        If Double.TryParse(PartnerCodeBox.Value, partnerCode) Then
            If (partnerCodeType = 1 AndAlso DB.GetCustomerInfo(CInt(Config.GetStoreNo), partnerCode, dr) = 0) OrElse _
               (partnerCodeType = 2 AndAlso DB.GetSupplierInfo(partnerCode, dr) = 0) Then
                ' A row with a NULL Name is treated as not found.
                If dr IsNot Nothing AndAlso dr("Name") IsNot DBNull.Value Then
                    PartnerNameLabel1.Text = dr("Name").ToString

                    If dr("PhoneNumber") IsNot DBNull.Value Then
                        PartnerNameLabel2.Text = dr("PhoneNumber").ToString
                        partnerPhone = PartnerNameLabel2.Text
                    Else
                        PartnerNameLabel2.Text = ""
                    End If
                    If dr("Address") IsNot DBNull.Value Then
                        partnerAddress = dr("Address").ToString
                    End If
                    If dr("Rounding") IsNot DBNull.Value Then Integer.TryParse(dr("Rounding").ToString, rounding)
                    ' Any other rounding value becomes 9; for example, 3 turns into 9.
                    If rounding <> 1 AndAlso rounding <> 5 AndAlso rounding <> 9 Then rounding = 9
                    If dr("TaxConfig") IsNot DBNull.Value Then Integer.TryParse(dr("TaxConfig").ToString, taxConfigDefault)

                    Call KakeHyouji(dr)

                    Exit Sub
                End If
            End If
        End If

        PartnerNameLabel1.Text = ""
        PartnerNameLabel2.Text = ""
        LabelPreNow.Text = ""

    End Sub

    ''' <summary>
    ''' Shows a one-line balance summary for the partner. The store, the mode, the partner row and
    ''' the current time go to PrintString.Calc together with bill, whose preAmount, preIn and total
    ''' are then shown as whole numbers. The texts differ by mode only in the label for the previous
    ''' payment.
    ''' </summary>
    Private Sub KakeHyouji(dr As DataRow)
        Dim storeNo As Integer = CInt(Config.GetStoreNo)

        Dim bill As VP880.billStructure = Nothing
        bill.code = partnerCode

        If partnerCodeType = 1 Then
            PrintString.Calc(storeNo, 1, partnerCode, dr, Now, Nothing, bill)
            LabelPreNow.Text = "前回請求額:" & bill.preAmount.ToString("#,0") & "円 前回入金額:" & bill.preIn.ToString("#,0") & "円 請求額:" & bill.total.ToString("#,0") & "円"
        Else
            PrintString.Calc(storeNo, 2, partnerCode, dr, Now, Nothing, bill)
            LabelPreNow.Text = "前回請求額:" & bill.preAmount.ToString("#,0") & "円 前回支払額:" & bill.preIn.ToString("#,0") & "円 請求額:" & bill.total.ToString("#,0") & "円"
        End If

        Exit Sub
    End Sub

    Private Sub PartnerSlipNumberBox_PressEnter() Handles PartnerSlipNumberBox.PressEnter

        ' Enter in the partner slip number runs step 1 of the focus chain.
        Me.InputBox_KeyPress(1)

    End Sub


    Private Sub SlipDateTimePicker_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SlipDateTimePicker.KeyPress

        ' Only Enter advances from the date, through step 2 of the chain.
        Me.InputBox_KeyPress(2, e)

    End Sub

    Private Sub GoodsCodeBox_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles GoodsCodeBox.PreviewKeyDown
        If e.KeyCode = Keys.Tab Then
            ' Marking Tab as an input key makes it reach GoodsCodeBox_KeyPress as a character
            ' instead of moving focus.
            e.IsInputKey = True
        End If
    End Sub
    ''' <summary>
    ''' Goods code keys. "+" is typed normally, "^" is stripped and swallowed, and a period or Tab
    ''' starts a "+" lookup (Tab also beeps). Enter runs step 3 of the focus chain.
    ''' </summary>
    Private Sub GoodsCodeBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GoodsCodeBox.KeyPress


        If e.KeyChar = "+" Then

        ElseIf e.KeyChar = "^" Then

            ' KeyPress runs before the character is inserted, so Replace removes earlier carets
            ' and Handled stops this one.
            GoodsCodeBox.Text = GoodsCodeBox.Text.Replace("^", "")
            e.Handled = True

            'P+がタブ判定
        ElseIf e.KeyChar = "."c OrElse e.KeyChar = vbTab Then

            If e.KeyChar = vbTab Then
                MySound.PlayPi()
            End If

            e.Handled = True

            ' An empty box ignores the key, and GoodsNameBox is left as it was.
            If GoodsCodeBox.Text.Length = 0 Then Exit Sub

            GoodsNameBox.Text = ""

            ' A "+" is appended when missing, e.g. "4901" becomes "4901+", so SetGoodsByGoodsCode
            ' takes the JAN-code branch in mode 1.
            If GoodsCodeBox.Text.IndexOf("+") < 0 Then
                GoodsCodeBox.Text &= "+"
            End If

            InputBox_KeyPress(3)
            ' A failed lookup shows as GoodsNameBox still empty (it was cleared above). The
            ' appended "+" is then removed again, "4901+" back to "4901", and the text is selected
            ' for retyping.
            If GoodsNameBox.Text = "" Then
                If GoodsCodeBox.Text.Length > 1 AndAlso GoodsCodeBox.Text.Substring(GoodsCodeBox.Text.Length - 1) = "+" Then
                    GoodsCodeBox.Text = GoodsCodeBox.Text.Substring(0, GoodsCodeBox.Text.Length - 1)
                End If
                GoodsCodeBox.Select()
                GoodsCodeBox.Focus()
                GoodsCodeBox.SelectAll()
            End If
        Else
            InputBox_KeyPress(3, e)
        End If

    End Sub

    Private Sub GoodsNameBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GoodsNameBox.KeyPress

        Me.InputBox_KeyPress(4, e)

    End Sub

    Private Sub QuantityBox_PressEnter() Handles QuantityBox.PressEnter

        Dim quantity As Double = 0

        ' Enter moves on only when the quantity parses to a nonzero number; "0" or "abc" stays
        ' put. Shift+Enter always goes back.
        If Not QuantityBox.Value = "" AndAlso Double.TryParse(QuantityBox.Value, quantity) AndAlso Not quantity = 0 Then
        ElseIf Not ShiftKey Then
            Exit Sub
        End If

        Me.InputBox_KeyPress(5)

    End Sub

    Private Sub RadioButton1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress, RadioButton2.KeyPress

        Me.InputBox_KeyPress(6, e)

    End Sub

    ''' <summary>
    ''' Enter in the price box checks the typed price before moving on. Mode 1 compares it with the
    ''' special one or case price, and mode 2 with the master cost. A difference asks for
    ''' confirmation, and anything but the first button keeps focus here. A missing reference price
    ''' (0) skips the check.
    ''' </summary>
    Private Sub PriceBox_PressEnter() Handles PriceBox.PressEnter

        Dim price As Double = 0
        Dim ans As Integer = 1
        If partnerCodeType = 1 Then
            If Not PriceBox.Value = "" AndAlso Double.TryParse(PriceBox.Value, price) Then
                Dim price2 As Double = 0
                If RadioButton1.Checked Then
                    price2 = add.specialOnePrice
                Else
                    price2 = add.specialCasePrice
                End If
                If Not price2 = 0 Then
                    If Not price = price2 Then
                        ans = MsgBoxForm.ShowBox(Me, "特単", "特単と違います" & vbCrLf & "特単：" & price2, _
                                           "続行", _
                                           "取消", 0, 0)
                    End If
                End If
            End If
        ElseIf partnerCodeType = 2 Then
            If Not PriceBox.Value = "" AndAlso Double.TryParse(PriceBox.Value, price) Then
                Dim price2 As Double = 0
                If RadioButton1.Checked Then
                    price2 = add.costPrice
                    ' With no loose cost, the loose reference is derived from the case cost: 1200
                    ' over caseAmount 12 expects 100, so typing 110 prompts.
                    If price2 = 0 AndAlso add.caseAmount > 0 AndAlso add.costCasePrice <> 0 Then
                        price2 = add.costCasePrice / add.caseAmount
                    End If
                Else
                    price2 = add.costCasePrice
                    ' With no case cost, the case reference is the loose cost times caseAmount,
                    ' e.g. 100 × 12 expects 1200.
                    If price2 = 0 AndAlso add.caseAmount > 0 AndAlso add.costPrice <> 0 Then
                        price2 = add.costPrice * add.caseAmount
                    End If
                End If
                If Not price2 = 0 Then
                    If Not price = price2 Then
                        ans = MsgBoxForm.ShowBox(Me, "仕入値", "商品マスタ登録価格と違います" & vbCrLf & "登録（バ　ラ）：" & add.costPrice & vbCrLf & "登録（ケース）：" & add.costCasePrice, _
                                           "続行", _
                                           "取消", 0, 0)
                    End If
                End If
            End If
        End If

        If ans = 1 Then Me.InputBox_KeyPress(7)

    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TaxConfigBox.KeyPress

        ' Backspace, period or space clears the tax choice. SetRow then uses outside tax (1) for a
        ' normal line and leaves goodsType 8 lines untaxed.
        If e.KeyChar = vbBack OrElse e.KeyChar = "." OrElse e.KeyChar = " " Then
            TaxConfigBox.SelectedIndex = -1
        End If
        WriteProfit()
        Me.InputBox_KeyPress(8, e)

    End Sub

    ''' <summary>
    ''' Enter and Escape are both swallowed, but only Enter advances the focus chain.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = vbCr OrElse e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            If e.KeyChar = vbCr Then Me.InputBox_KeyPress(type)
        End If

    End Sub

    ''' <summary>
    ''' Focus chain by step: 1 partner slip number, 2 slip date, 3 goods code, 4 goods name, 5
    ''' quantity, 6 loose/case radio, 7 price, 8 tax setting. Enter moves forward and Shift+Enter
    ''' back one field. The goods code step runs the lookup, and the tax step commits the line
    ''' through SetRow.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)

        If type = 1 Then
            If Not ShiftKey Then
                SlipDateTimePicker.Select()
                SlipDateTimePicker.Focus()
            Else
                PartnerCodeBox.Select()
                PartnerCodeBox.Focus()
            End If
            Exit Sub
        End If

        If type = 2 Then
            If Not ShiftKey Then
                GoodsCodeBox.Select()
                GoodsCodeBox.Focus()
            Else
                ' Going back from the date reaches the partner code in mode 1 and the partner slip
                ' number in mode 2.
                If partnerCodeType = 1 Then
                    PartnerCodeBox.Select()
                    PartnerCodeBox.Focus()
                Else
                    PartnerSlipNumberBox.Select()
                    PartnerSlipNumberBox.Focus()
                End If
            End If
            Exit Sub
        End If

        If type = 3 Then
            If Not ShiftKey Then
                ' With no partner loaded, the goods code cannot be looked up, so focus returns to
                ' the partner code.
                If partnerCode > 0 Then
                    SetGoodsByGoodsCode()
                Else
                    PartnerCodeBox.Select()
                    PartnerCodeBox.Focus()
                End If
            Else
                SlipDateTimePicker.Select()
                SlipDateTimePicker.Focus()
            End If
            Exit Sub
        End If

        If type = 4 Then
            If Not ShiftKey Then
                QuantityBox.Select()
                QuantityBox.Focus()
            Else
                GoodsCodeBox.Select()
                GoodsCodeBox.Focus()
            End If
            Exit Sub
        End If

        If type = 5 Then
            If Not ShiftKey Then
                ' Keeps a checked case radio; otherwise it checks loose, so a line always has a
                ' unit before the price.
                If RadioButton2.Checked Then
                    RadioButton2.Select()
                    RadioButton2.Focus()
                Else
                    If Not RadioButton1.Checked Then
                        RadioButton1.Checked = True
                    End If
                    RadioButton1.Select()
                    RadioButton1.Focus()
                End If
            Else
                GoodsNameBox.Select()
                GoodsNameBox.Focus()
            End If

            ' Each step from quantity to price refreshes the profit display, so it follows the
            ' latest inputs.
            Call Me.WriteProfit()

            Exit Sub
        End If

        If type = 6 Then
            If Not ShiftKey Then
                PriceBox.Select()
                PriceBox.Focus()
            Else
                QuantityBox.Select()
                QuantityBox.Focus()
            End If

            Call Me.WriteProfit()

            Exit Sub
        End If

        If type = 7 Then
            If Not ShiftKey Then
                TaxConfigBox.Select()
                TaxConfigBox.Focus()
            Else
                If RadioButton2.Checked Then
                    RadioButton2.Select()
                    RadioButton2.Focus()
                Else
                    RadioButton1.Select()
                    RadioButton1.Focus()
                End If
            End If

            Call Me.WriteProfit()

            Exit Sub
        End If

        If type = 8 Then
            If Not ShiftKey Then
                ' The tax step is the last field; Enter commits the line.
                Me.SetRow()
            Else
                PriceBox.Select()
                PriceBox.Focus()
            End If
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Turns the goods code box into a goods code and loads it. Mode 1 sends text with "+"
    ''' (stripped) to the JAN-code lookup, using AltKey as its flag, treats "-2" as the slip
    ''' discount and sends anything else to the goods lookup. Mode 2 uses the supplier-code lookup
    ''' when CheckBox1 is on, or parses the text as a number. Mode 2 falls back to the search dialog
    ''' when nothing is found.
    ''' </summary>
    Private Sub SetGoodsByGoodsCode()
        Dim goodsCode As Double = 0
        If partnerCodeType = 1 Then
            Dim input As String = GoodsCodeBox.Text
            If Not input Is Nothing AndAlso Not input = "" AndAlso input.Length > 0 Then
                Dim dr As DataRow = Nothing
                If input.IndexOf("+") >= 0 Then
                    input = input.Replace("+", "")
                    If Not input = "" AndAlso input.Length > 0 Then
                        DB.GetGoodsInfoByJanCode(input, IIf(AltKey, True, False), dr)
                    End If
                ElseIf input = "-2" Then
                    goodsCode = -2
                Else
                    DB.GetGoodsInfo(input, False, dr)
                End If
                ' Only a returned row with a non-NULL GoodsCode sets goodsCode; otherwise it stays
                ' 0.
                If Not dr Is Nothing AndAlso Not dr("GoodsCode") Is DBNull.Value Then Double.TryParse(dr("GoodsCode").ToString, goodsCode)
            End If
        Else
            If CheckBox1.Checked Then
                If Config.GetFill0Figures > 0 AndAlso Not GoodsCodeBox.Text = "" Then
                    ' When a figure count is configured, the box text goes through
                    ' MyString.PadLeft2 to that width and is upper-cased before the supplier-code
                    ' lookup.
                    GoodsCodeBox.Text = MyString.PadLeft2(GoodsCodeBox.Text, Config.GetFill0Figures).ToUpper
                End If
                Dim input As String = GoodsCodeBox.Text
                If Not input Is Nothing AndAlso Not input = "" AndAlso input.Length > 0 Then
                    DB.GetGoodsCodeBySupplierGoodsCode(partnerCode, GoodsCodeBox.Text, goodsCode)
                End If
            Else
                Double.TryParse(GoodsCodeBox.Text, goodsCode)
            End If
        End If

        If Not goodsCode = 0 Then
            If goodsCode = -2 Then
                Me.F6Button_Click()
            Else
                Me.PutAdd(goodsCode, 1, Nothing, False)
                ' PutAdd leaves add.goodsCode at 0 when its price call fails, which mode 2 takes
                ' as a reason to search.
                If partnerCodeType = 2 AndAlso add.goodsCode = 0 Then
                    SearchGoods()
                End If
            End If
        Else
            If partnerCodeType = 2 Then
                SearchGoods()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Commits add as a slip line, using the current inputs for name (mode 1 only), price,
    ''' quantity, unit and tax. It overwrites the selected row or appends, then rebuilds every sum
    ''' from zero and resets the inputs for the next code. It does nothing when no goods line is
    ''' loaded.
    ''' </summary>
    Private Sub SetRow()
        If Not add.goodsCode = 0 Then

            If partnerCodeType = 1 Then
                add.goodsName = GoodsNameBox.Text
            End If

            ' An unparsable price or quantity becomes 0, and so does the amount.
            Double.TryParse(PriceBox.Value, add.goodsPrice)
            If RadioButton2.Checked Then
                Integer.TryParse(QuantityBox.Value, add.goodsQuantity)
                Integer.TryParse(QuantityBox.Value, add.goodsCaseQuantity)
            Else
                Integer.TryParse(QuantityBox.Value, add.goodsQuantity)
                add.goodsCaseQuantity = 0
            End If

            ' For example, a case line of 3 at 2400 stores goodsQuantity 3, goodsCaseQuantity 3
            ' and an amount of 7200. goodsType 5 and 8 lines store the negative, -7200.
            add.goodsAmount = add.goodsPrice * add.goodsQuantity
            If add.goodsType = 5 OrElse add.goodsType = 8 Then add.goodsAmount = -add.goodsAmount
            add.taxConfig = -1

            Select Case TaxConfigBox.SelectedIndex
                Case 0
                    add.taxConfig = 0
                Case 1
                    add.taxConfig = 1
                Case 2
                    add.taxConfig = 2
            End Select
            ' An unselected tax setting becomes outside tax (1) for normal goods; goodsType 8
            ' lines keep -1.
            If Not add.goodsType = 8 AndAlso add.taxConfig = -1 Then add.taxConfig = 1

            Dim selectedRowIndex As Integer = RegisterGoodsTable1.SelectedRow

            ' A selection within 1..item.Length replaces that row. A selection of 0, or one past
            ' the end as set by ButtonLabel1 or F4, appends.
            If selectedRowIndex > 0 AndAlso selectedRowIndex <= item.Length Then
                item(selectedRowIndex - 1) = add
                WriteTableRow(item(selectedRowIndex - 1), selectedRowIndex)
            Else
                If Not item Is Nothing AndAlso item.Length > 0 Then
                    ReDim Preserve item(item.Length)
                Else
                    ReDim item(0)
                    ' On the first line, the slip number is fetched again and the table is reset.
                    ' Only the value left in slipCode matters; the If itself does nothing.
                    If (partnerCodeType = 1 AndAlso DB.GetEmptyMinOutStoreSlipCode(slipCode) = 0) OrElse partnerCodeType = 2 AndAlso DB.GetEmptyMinSupplySlipCode(slipCode) = 0 Then
                    End If
                    ReceiptNumberLabel.Text = slipCode.ToString("0000000000")
                    Me.RegisterGoodsTable1.SelectedRow = 0
                    Me.RegisterGoodsTable1.ClearRowTextAll()
                    If Me.RegisterGoodsTable1.RowLength > Me.RegisterGoodsTable1.VisibleRow Then Me.RegisterGoodsTable1.RowLength = Me.RegisterGoodsTable1.VisibleRow
                End If
                item(item.Length - 1) = add

                Me.WriteTableRow(item(item.Length - 1))
            End If

            ' The totals are zeroed and recomputed over all rows. This keeps them right after an
            ' overwrite, where adding to the old sums would count the replaced row twice.
            money = 0
            sum0 = 0
            sum1 = 0
            sum2 = 0
            sum3 = 0
            sum4 = 0
            sum5 = 0
            profitAmount = 0
            If Not item Is Nothing AndAlso item.Length > 0 Then
                For i As Integer = 0 To item.Length - 1
                    CalcLineTax(item(i))
                Next
            End If

            CapCALabel.Text = "容量：" & vbCrLf & "入数："

            Me.WriteTax()

            ' add is reset and the selection set to 0, so the next entry starts as a new line in
            ' the goods code box.
            add = Nothing
            GoodsCodeBox.Select()
            GoodsCodeBox.Focus()
            GoodsCodeBox.SelectAll()
            RegisterGoodsTable1.SelectedRow = 0
            RegisterGoodsTable1.ScrollEndNonSelect()
            GoodsNameBox.Text = ""
            PriceBox.Value = ""
            QuantityBox.Value = ""
            RadioButton1.Checked = False
            RadioButton2.Checked = False
            TaxConfigBox.SelectedIndex = -1
        End If
    End Sub

    Private Sub RadioButton_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButton2.CheckedChanged, RadioButton1.CheckedChanged
        ' Changing the unit offers the price for that unit.
        Me.UpdatePriceBoxValue()
    End Sub

    Private Sub RadioButton1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Enter, RadioButton2.Enter
        ' Entering either radio also refreshes the price, so a line loaded with a unit already
        ' checked still gets its suggestion.
        Me.UpdatePriceBoxValue()
    End Sub

    ''' <summary>
    ''' Suggests a price for the checked unit: onePrice for loose, and for case casePrice or else
    ''' onePrice × caseAmount. setType 3 goods get no derived case price. For example, onePrice 100
    ''' with caseAmount 12 gives 1200. A 0 suggestion leaves the box as typed, and the profit is
    ''' refreshed either way.
    ''' </summary>
    Private Sub UpdatePriceBoxValue()
        If RadioButton1.Checked Then
            If Not add.onePrice = 0 Then
                PriceBox.Value = add.onePrice.ToString
            End If
        ElseIf RadioButton2.Checked Then
            If Not add.casePrice = 0 Then
                PriceBox.Value = add.casePrice.ToString
            ElseIf Not add.onePrice = 0 AndAlso add.caseAmount > 0 AndAlso Not add.setType = 3 Then
                PriceBox.Value = (add.onePrice * add.caseAmount).ToString
            End If
        End If

        Me.WriteProfit()
    End Sub

    Private Sub SearchGoods()

        If partnerCode > 0 Then
            Dim goodsCode As Double = 0
            ' -1 is passed as the dialog's last argument. Only a 0 return loads the chosen goods.
            If SearchGoodsForm.ShowForm(Me, goodsCode, -1) = 0 Then
                ' In mode 2 with supplier codes on, the chosen goods code, the partner and the
                ' typed supplier code go to DB.PutGoodsCodeBySupplierGoodsCode before the goods is
                ' loaded.
                If partnerCodeType = 2 AndAlso goodsCode > 0 AndAlso CheckBox1.Checked AndAlso GoodsCodeBox.Text.Length > 0 Then
                    DB.PutGoodsCodeBySupplierGoodsCode(goodsCode, partnerCode, GoodsCodeBox.Text)
                End If
                PutAdd(goodsCode, 1, Nothing, False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads goodsCode into add for the current partner and prepares the inputs. goodsType is the
    ''' fallback when the goods row has no GoodsType, and tegataDay and tmpIn come from the history
    ''' pickers. add is cleared first, so a failed price call leaves no line loaded and just selects
    ''' the typed code.
    ''' </summary>
    Private Sub PutAdd(goodsCode As Double, goodsType As Integer, tegataDay As Date, tmpIn As Boolean)

        add = Nothing

        Dim dr As DataRow = Nothing
        Dim storeNo As Integer = CInt(Config.GetStoreNo)
        ' add's price, tax, section and special-price fields are passed as the call's outputs.
        ' Only a 0 return continues, using dr as the goods row for the rest.
        If (partnerCodeType = 1 AndAlso DB.GetCustomerPriceRow(storeNo, partnerCode, goodsCode, dr, add.onePrice, add.casePrice, add.oneTaxConfig, add.sectionCode, add.sectionName, add.specialOnePrice, add.specialCasePrice) = 0) OrElse _
           (partnerCodeType = 2 AndAlso DB.GetSupplierCostRow(storeNo, partnerCode, goodsCode, dr, add.costPrice, add.costPrice2, add.costCasePrice, add.costCasePrice2, add.taxConfig, add.sectionCode, add.sectionName, add.specialOnePrice, add.specialCasePrice) = 0) Then
            Dim cont As Integer = 0
            Dim drr As DataRow = Nothing
            ' A goods row with DeletedDay set asks for confirmation, and only the second button
            ' continues. When no row comes back, the check is skipped.
            DB.GetGoodsInfo(goodsCode.ToString, True, drr)
            If Not drr Is Nothing Then
                If Not drr("DeletedDay") Is DBNull.Value Then
                    If MsgBoxForm.ShowBox(Me, "商品確認", "商品が登録されていないか削除されています" & vbCrLf & "実行しますか？", "取消", "構わず実行", 1, 0) <> 2 Then
                        cont = 1
                    End If
                End If
            End If
            If Not cont = 1 Then

                If Not dr("SetType") Is DBNull.Value Then
                    Integer.TryParse(dr("SetType").ToString, add.setType)
                Else
                    add.setType = 0
                End If

                If partnerCodeType = 2 AndAlso CheckBox1.Checked Then
                    ' In mode 2 with supplier codes on, the typed supplier code stays with the
                    ' line and is shown again when the row is reselected.
                    add.supplierGoodsCode = GoodsCodeBox.Text
                End If

                add.goodsCode = goodsCode
                add.goodsName = dr("GoodsName").ToString
                If partnerCodeType = 1 Then
                    ' tmpIn from the picker appends (一部) to the name in mode 1.
                    If tmpIn Then add.goodsName &= " (一部)"
                End If
                If partnerCodeType = 1 Then
                    ' Master prices fill in only where the partner price is 0: partner onePrice 0
                    ' with master Price 150 gives 150, while a partner price of 140 is kept.
                    If Not dr("Price") Is DBNull.Value AndAlso add.onePrice = 0 Then add.onePrice = CDbl(dr("Price"))
                    If Not dr("CasePrice") Is DBNull.Value AndAlso add.casePrice = 0 Then add.casePrice = CDbl(dr("CasePrice"))

                    If Not dr("CostPrice") Is DBNull.Value Then add.costPrice = CDbl(dr("CostPrice"))
                    If Not dr("CostPrice2") Is DBNull.Value Then add.costPrice2 = CDbl(dr("CostPrice2"))

                    add.taxConfig = add.oneTaxConfig
                Else
                    ' Mode 2 offers the special prices as the one and case suggestions.
                    add.onePrice = add.specialOnePrice
                    add.casePrice = add.specialCasePrice
                End If
                ' The goods row's GoodsType wins over the goodsType argument.
                If Not dr("GoodsType") Is DBNull.Value Then
                    Integer.TryParse(dr("GoodsType").ToString, add.goodsType)
                Else
                    add.goodsType = goodsType
                End If
                DB.GetTaxRate(add.tax, SlipDateTimePicker.Value.Date)
                If add.goodsType = 8 Then
                    add.taxConfig = -1
                End If
                add.tegataDay = tegataDay
                If partnerCodeType = 1 Then
                    add.tmpIn = tmpIn
                    GoodsCodeBox.Text = add.goodsCode.ToString
                End If
                GoodsNameBox.Text = add.goodsName

                ' For setType 2 and 3, capacity and case amount come from the first part of the
                ' set. For example, a set whose first part has quantity 6 gets caseAmount 6. When
                ' the parts call does not return 0, the goods row's own values are used.
                If add.setType = 2 OrElse add.setType = 3 Then
                    Dim partsGoodsCode() As Double = Nothing
                    Dim partsGoodsQuantity() As Integer = Nothing
                    If DB.GetPartsGoodsBySetGoodsCode(storeNo, add.goodsCode, partsGoodsCode, partsGoodsQuantity) = 0 Then

                        Dim drr2 As DataRow = Nothing
                        DB.GetGoodsInfo(partsGoodsCode(0).ToString, True, drr2)
                        If Not drr2("Capacity") Is DBNull.Value Then
                            Double.TryParse(drr2("Capacity").ToString, add.capacity)
                        Else
                            add.capacity = 0
                        End If
                        add.caseAmount = partsGoodsQuantity(0)
                    Else
                        If Not dr("Capacity") Is DBNull.Value Then
                            Double.TryParse(dr("Capacity").ToString, add.capacity)
                        Else
                            add.capacity = 0
                        End If
                        If Not dr("CaseAmount") Is DBNull.Value Then
                            Integer.TryParse(dr("CaseAmount").ToString, add.caseAmount)
                        Else
                            add.caseAmount = 0
                        End If
                    End If
                Else
                    If Not dr("Capacity") Is DBNull.Value Then
                        Double.TryParse(dr("Capacity").ToString, add.capacity)
                    Else
                        add.capacity = 0
                    End If
                    If Not dr("CaseAmount") Is DBNull.Value Then
                        Integer.TryParse(dr("CaseAmount").ToString, add.caseAmount)
                    Else
                        add.caseAmount = 0
                    End If
                End If

                CapCALabel.Text = "容量：" & add.capacity.ToString & vbCrLf & "入数：" & add.caseAmount.ToString

                If partnerCodeType = 1 Then
                    If Not add.setType = 3 Then
                        ' A missing or 0 case cost is derived as costPrice × caseAmount through
                        ' MyRound.Round with mode 5 and -3, e.g. 100 × 12 = 1200. It stays 0 when
                        ' caseAmount is 0.
                        If Not dr("CostCasePrice") Is DBNull.Value AndAlso Not CDbl(dr("CostCasePrice")) = 0 Then
                            add.costCasePrice = CDbl(dr("CostCasePrice"))
                        Else
                            If add.caseAmount > 0 Then
                                add.costCasePrice = MyRound.Round(add.costPrice * add.caseAmount, 5, -3)
                            End If
                        End If
                        If Not dr("CostCasePrice2") Is DBNull.Value AndAlso Not CDbl(dr("CostCasePrice2")) = 0 Then
                            add.costCasePrice2 = CDbl(dr("CostCasePrice2"))
                        Else
                            If add.caseAmount > 0 Then
                                add.costCasePrice2 = MyRound.Round(add.costPrice2 * add.caseAmount, 5, -3)
                            End If
                        End If

                    Else
                        'バラと取引設定のものはケースに移しておく
                        add.costCasePrice = add.costPrice
                        add.costCasePrice2 = add.costPrice2
                    End If

                    ' A missing cost tax setting becomes 1. A missing second-cost setting becomes
                    ' 1 when a second cost exists, and -1 when it does not.
                    If Not dr("CostPriceTaxConfig") Is DBNull.Value Then
                        Integer.TryParse(dr("CostPriceTaxConfig").ToString, add.netCostPriceTaxConfig)
                    Else
                        add.netCostPriceTaxConfig = 1
                    End If
                    If Not dr("CostPrice2TaxConfig") Is DBNull.Value Then
                        Integer.TryParse(dr("CostPrice2TaxConfig").ToString, add.netCostPrice2TaxConfig)
                    ElseIf Not add.costPrice2 = 0 Then
                        add.netCostPrice2TaxConfig = 1
                    Else
                        add.netCostPrice2TaxConfig = -1
                    End If
                End If
                ' goodsType 8 lines are always one loose unit.
                If add.goodsType = 8 Then
                    QuantityBox.Value = "1"
                    RadioButton1.Checked = True
                End If
                ' When SetType > 0, the case radio is enabled only for setType 3. Other goods get
                ' it whenever caseAmount > 0.
                If Not dr("SetType") Is DBNull.Value AndAlso CInt(dr("SetType")) > 0 Then
                    If add.setType = 3 AndAlso add.setType > 0 Then
                        RadioButton2.Enabled = True
                    Else
                        RadioButton2.Enabled = False
                    End If
                Else
                    If add.caseAmount > 0 Then
                        RadioButton2.Enabled = True
                    Else
                        RadioButton2.Enabled = False
                    End If
                End If

                If partnerCodeType = 1 Then
                    ' Mode 1 writes the price box only when it is empty, so a price already typed
                    ' is kept; mode 2 takes the unit's suggestion.
                    If PriceBox.Value = "" Then
                        PriceBox.Value = add.goodsPrice.ToString
                    End If
                Else
                    UpdatePriceBoxValue()
                End If

                ' Only taxConfig 1 or 2 shows as is. A 0 or other value shows index 1, except
                ' goodsType 8, which shows none.
                If add.taxConfig > 0 AndAlso add.taxConfig < 3 Then
                    TaxConfigBox.SelectedIndex = add.taxConfig
                Else
                    TaxConfigBox.SelectedIndex = 1
                    If add.goodsType = 8 Then
                        TaxConfigBox.SelectedIndex = -1
                    End If
                End If

                ' goodsType 5 lines need a quantity and goodsType 8 lines a price, so focus jumps
                ' there; other lines go to the name.
                If add.goodsType = 5 Then
                    QuantityBox.Value = ""
                    QuantityBox.Select()
                    QuantityBox.Focus()
                ElseIf add.goodsType = 8 Then
                    PriceBox.Value = ""
                    PriceBox.Select()
                    PriceBox.Focus()
                Else
                    GoodsNameBox.Select()
                    GoodsNameBox.Focus()
                End If
            End If
        Else
            GoodsCodeBox.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Cost of a line, in the tax basis given by taxConfig. Case lines (except setType 3) prefer
    ''' the second case cost, then the first, then the piece costs times caseAmount. Loose lines
    ''' prefer the second cost over the first. For example, 2 cases with no case costs, cost1 100
    ''' and caseAmount 12 give 2400.
    ''' </summary>
    Private Sub CalcNetCost(ByRef cost As Double, setType As Integer, quantity As Integer, caseQuantity As Integer, caseAmount As Integer, taxConfig As Integer, cost1 As Double, cost1TaxConfig As Integer, cost2 As Double, cost2TaxConfig As Integer, caseCost1 As Double, caseCost1TaxConfig As Integer, caseCost2 As Double, caseCost2TaxConfig As Integer)

        Dim taxRate As Double = 0
        DB.GetTaxRate(taxRate, SlipDateTimePicker.Value.Date)
        '利益計算
        Dim costTaxConfig As Integer = 0
        If Not setType = 3 AndAlso Not caseQuantity = 0 Then
            If Not caseCost2 = 0 Then
                cost = caseCost2 * caseQuantity
                costTaxConfig = caseCost2TaxConfig
            ElseIf Not caseCost1 = 0 Then
                cost = caseCost1 * caseQuantity
                costTaxConfig = caseCost1TaxConfig
            Else
                If Not cost2 = 0 Then
                    If caseAmount > 0 Then
                        cost = cost2 * caseAmount * caseQuantity
                    Else
                        cost = cost2 * caseQuantity
                    End If
                    costTaxConfig = cost2TaxConfig
                Else
                    If caseAmount > 0 Then
                        cost = cost1 * caseAmount * caseQuantity
                    Else
                        cost = cost1 * caseQuantity
                    End If
                    costTaxConfig = cost1TaxConfig
                End If
            End If
        Else
            If Not cost2 = 0 Then
                cost = cost2 * quantity
                costTaxConfig = cost2TaxConfig
            Else
                cost = cost1 * quantity
                costTaxConfig = cost1TaxConfig
            End If
        End If
        ' Converts the cost to the sale's tax basis at the slip date's rate. At a rate of 0.1, an
        ' outside cost of 1000 becomes 1100 for an untaxed or tax-included sale, and an included
        ' cost of 1100 becomes 1000 for an outside-taxed sale. Other pairs stay unchanged.
        If taxConfig = 0 AndAlso costTaxConfig = 1 Then
            cost *= (1.0# + taxRate)
        ElseIf taxConfig = 1 AndAlso costTaxConfig = 2 Then
            cost = cost * 1.0# / (1.0# + taxRate)
        ElseIf taxConfig = 2 AndAlso costTaxConfig = 1 Then
            cost *= (1.0# + taxRate)
        End If
    End Sub

    ''' <summary>
    ''' Mode 1 only: shows the profit and margin of the line in the inputs, using the typed price,
    ''' quantity and unit and the chosen tax. The costs come from CalcNetCost. Mode 2 clears the
    ''' label.
    ''' </summary>
    Private Sub WriteProfit()
        '利益計算
        If partnerCodeType = 1 Then
            Dim profit0p As Double
            Dim selectTaxConfig As Integer = -1
            Select Case TaxConfigBox.SelectedIndex
                Case 0
                    selectTaxConfig = 0
                Case 1
                    selectTaxConfig = 1
                Case 2
                    selectTaxConfig = 2
            End Select
            Dim price1 As Double = 0
            Double.TryParse(PriceBox.Value, price1)
            Dim quantity As Integer = 0
            Dim caseQuantity As Integer = 0
            If RadioButton2.Checked Then
                Integer.TryParse(QuantityBox.Value, quantity)
                Integer.TryParse(QuantityBox.Value, caseQuantity)
            Else
                Integer.TryParse(QuantityBox.Value, quantity)
                caseQuantity = 0
            End If
            profit0p = Config.GetProfit0pGoodsCode
            ' For the goods code configured as profit-zero, the typed price and tax become the
            ' cost. A loose line of it therefore shows 0 profit: at 100 × 2, both cost and sale
            ' are 200.
            If Not profit0p = 0 AndAlso profit0p = add.goodsCode Then
                add.costPrice = price1
                add.netCostPriceTaxConfig = selectTaxConfig
            End If
            Dim cost As Double = 0
            CalcNetCost(cost, add.setType, quantity, caseQuantity, add.caseAmount, selectTaxConfig, add.costPrice, add.netCostPriceTaxConfig, add.costPrice2, add.netCostPrice2TaxConfig, add.costCasePrice, add.netCostPriceTaxConfig, add.costCasePrice2, add.netCostPrice2TaxConfig)
            Dim gen As Double = 0
            Dim ritu As Double = 0
            ' For example, price 150, quantity 10 and cost 1000 give a profit of 500 and a margin
            ' of 100 - 1000/1500 × 100 = 33.3%. goodsType 5 reverses the roles, and a 0 price
            ' shows 0 for both.
            If Not price1 = 0 Then
                If add.goodsType = 5 Then
                    gen = cost - (price1 * quantity)
                    ritu = 100.0 - price1 * quantity / cost * 100.0
                Else
                    gen = (price1 * quantity) - cost
                    ritu = 100.0 - cost / (price1 * quantity) * 100.0
                End If
            End If
            ProfitLabel.Text = "利益額 " & gen.ToString("#,0円") & vbCrLf & "利益率 " & ritu.ToString("0.0") & "%"
        Else
            ProfitLabel.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Computes the profit and margin of a mode 1 line (other than goodsType 8), marks it as
    ''' special-priced when its price equals the special price for its unit, and writes it to the
    ''' table. idx -1 appends a row; otherwise row idx is overwritten after its old profit is taken
    ''' out of profitAmount. line is ByRef, so the profit is stored back into the caller's item
    ''' element.
    ''' </summary>
    Private Sub WriteTableRow(ByRef line As goodsItemStructure, Optional idx As Integer = -1)
        Dim profit As Double = 0
        Dim profitRate As Double = 0
        Dim specialCharge As Integer = 0
        If partnerCodeType = 1 AndAlso Not line.goodsType = 8 Then
            Dim cost As Double = 0
            CalcNetCost(cost, line.setType, line.goodsQuantity, line.goodsCaseQuantity, line.caseAmount, line.taxConfig, line.costPrice, line.netCostPriceTaxConfig, line.costPrice2, line.netCostPrice2TaxConfig, line.costCasePrice, line.netCostPriceTaxConfig, line.costCasePrice2, line.netCostPrice2TaxConfig)

            If Not line.goodsAmount = 0 Then
                If line.goodsType = 5 Then
                    profit = cost + line.goodsAmount
                    ' goodsType 5 amounts are negative, so the profit is cost + amount: cost 300
                    ' and amount -200 give 100.
                    profitRate = 100.0 + line.goodsAmount / cost * 100.0
                Else
                    profit = line.goodsAmount - cost
                    profitRate = 100.0 - cost / line.goodsAmount * 100.0
                End If
            End If
            '特単
            If line.goodsCaseQuantity <> 0 Then
                ' The special flag is set only for a nonzero price exactly equal to the special
                ' price of the line's unit.
                If Not line.goodsPrice = 0 AndAlso line.goodsPrice - line.specialCasePrice = 0 Then
                    specialCharge = 1
                End If
            Else
                If Not line.goodsPrice = 0 AndAlso line.goodsPrice - line.specialOnePrice = 0 Then
                    specialCharge = 1
                End If
            End If
        End If
        line.profit = profit
        If idx = -1 Then
            ' goodsType 8 rows show no capacity, case amount, quantity, unit or price; a set
            ' tegataDay is appended to the name as yyyy/MM/dd.
            RegisterGoodsTable1.WriteRowText(RegisterGoodsRow2.AttributeType.none, IIf(line.tegataDay = Nothing, line.goodsName, line.goodsName & " " & line.tegataDay.ToString("yyyy/MM/dd")), IIf(line.goodsType = 8, 0, line.capacity), IIf(line.goodsType = 8, 0, line.caseAmount), IIf(line.goodsType = 8, 0, line.goodsQuantity), IIf(line.goodsType = 8, "", IIf(Not line.goodsCaseQuantity = 0, "ｹｰｽ", "ﾊﾞﾗ")), IIf(line.goodsType = 8, 0, line.goodsPrice), specialCharge, line.goodsAmount, IIf(line.taxConfig = 1, RegisterGoodsRow2.TaxType.outside, IIf(line.taxConfig = 2, RegisterGoodsRow2.TaxType.included, IIf(line.taxConfig = 0, RegisterGoodsRow2.TaxType.exemption, RegisterGoodsRow2.TaxType.none))), profit, profitRate)
        Else
            profitAmount -= RegisterGoodsTable1.GetProfit(idx)
            RegisterGoodsTable1.WriteRowText(idx, RegisterGoodsRow2.AttributeType.none, IIf(line.tegataDay = Nothing, line.goodsName, line.goodsName & " " & line.tegataDay.ToString("yyyy/MM/dd")), IIf(line.goodsType = 8, 0, line.capacity), IIf(line.goodsType = 8, 0, line.caseAmount), IIf(line.goodsType = 8, 0, line.goodsQuantity), IIf(line.goodsType = 8, "", IIf(Not line.goodsCaseQuantity = 0, "ｹｰｽ", "ﾊﾞﾗ")), IIf(line.goodsType = 8, 0, line.goodsPrice), specialCharge, line.goodsAmount, IIf(line.taxConfig = 1, RegisterGoodsRow2.TaxType.outside, IIf(line.taxConfig = 2, RegisterGoodsRow2.TaxType.included, IIf(line.taxConfig = 0, RegisterGoodsRow2.TaxType.exemption, RegisterGoodsRow2.TaxType.none))), profit, profitRate)
        End If
    End Sub

    ''' <summary>
    ''' Adds one line to the running sums: taxConfig 1 to sum1, 2 to sum2 and anything else to sum5.
    ''' goodsType 8 lines go to money unless their name contains 値引, and every line adds its profit
    ''' to profitAmount. The line is passed ByVal and only read.
    ''' </summary>
    Private Sub CalcLineTax(line As goodsItemStructure)
        If Not line.goodsType = 8 OrElse line.goodsName.IndexOf("値引") >= 0 Then
            If line.taxConfig = 1 Then
                sum1 += line.goodsAmount
            ElseIf line.taxConfig = 2 Then
                sum2 += line.goodsAmount
            Else
                sum5 += line.goodsAmount
            End If
        Else
            money += line.goodsAmount
        End If
        profitAmount += line.profit
    End Sub

    ''' <summary>
    ''' Computes the taxes from sum1 and sum2 and the grand total, and shows them. At a rate of 0.1,
    ''' sum1 1000 gives sum3 100 and sum2 1100 gives sum4 1100 × 0.1 / 1.1 = 100. Each result is
    ''' rounded by the MyRound mode that rounding selects.
    ''' </summary>
    Private Sub WriteTax()
        Dim taxRate As Double = 0.05
        DB.GetTaxRate(taxRate, SlipDateTimePicker.Value.Date)
        If rounding = 1 Then
            sum3 = MyRound.Round(sum1 * taxRate, 0)
        ElseIf rounding = 9 Then
            sum3 = MyRound.Round(sum1 * taxRate, 9)
        Else
            sum3 = MyRound.Round(sum1 * taxRate, 5)
        End If
        If rounding = 1 Then
            sum4 = MyRound.Round(sum2 * taxRate / (1.0 + taxRate), 0)
        ElseIf rounding = 9 Then
            sum4 = MyRound.Round(sum2 * taxRate / (1.0 + taxRate), 9)
        Else
            sum4 = MyRound.Round(sum2 * taxRate / (1.0 + taxRate), 5)
        End If

        ' sum4 is left out because it is already inside sum2; money is added untaxed.
        sum0 = sum1 + sum2 + sum3 + sum5 + money
        SumLabel.Text = sum0.ToString("#,0.000")
        If Config.IsTrial Then
            SumLabel.Text = "".PadRight(sum0.ToString("#,0").Length, "*"c)
        Else
            SumLabel.Text = sum0.ToString("#,0")
        End If
        SumLabel1.Text = "外税対象額" & MyString.PadLeft(sum1.ToString("#,0"), 14) & _
                         " 外掛税" & MyString.PadLeft(sum3.ToString("#,0.00"), 14) & _
                         vbCrLf & "内税対象額" & MyString.PadLeft(sum2.ToString("#,0"), 14) & _
                         " 内掛税" & MyString.PadLeft(sum4.ToString("#,0.00"), 14)

        If partnerCodeType = 1 Then
            ' Mode 1 shows the total profit and its rate over sum1 + sum2 - sum5. This is Double
            ' division, so a zero base shows NaN or Infinity text rather than throwing.
            Label1.Text = profitAmount & "円" & vbCrLf & (profitAmount / (sum1 + sum2 - sum5) * 100).ToString("0.0") & "%"
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected row into add and the inputs so it can be edited and recommitted by
    ''' SetRow. The row must be within 1..item.Length; a selection past the end loads nothing. A
    ''' selection of 0 clears add and the inputs.
    ''' </summary>
    Private Sub RegisterGoodsTable1_SelectedRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RegisterGoodsTable1.SelectedRowChanged

        Dim ri As Integer = Me.RegisterGoodsTable1.SelectedRow
        If ri > 0 Then

            If Not Me.rowIndex = ri AndAlso ri <= item.Length Then
                add = item(ri - 1)
                If partnerCodeType = 1 Then
                    GoodsCodeBox.Text = add.goodsCode.ToString
                Else
                    ' In mode 2 with supplier codes on, the code box shows the line's supplier
                    ' code, or nothing when it has none. goodsType 8 lines always show the goods
                    ' code.
                    If Not CheckBox1.Checked Or add.goodsType = 8 Then
                        GoodsCodeBox.Text = add.goodsCode.ToString
                    Else
                        If add.supplierGoodsCode IsNot Nothing AndAlso add.supplierGoodsCode.Length > 0 Then
                            GoodsCodeBox.Text = add.supplierGoodsCode
                        Else
                            GoodsCodeBox.Text = ""
                        End If
                    End If
                End If
                ' goodsType 8 lines only need a price, so focus goes there; other lines start at
                ' the name.
                If add.goodsType = 8 Then
                    PriceBox.Select()
                    PriceBox.Focus()
                Else
                    GoodsNameBox.Select()
                    GoodsNameBox.Focus()
                End If
                GoodsNameBox.Text = add.goodsName
                QuantityBox.Value = add.goodsQuantity.ToString
                If add.goodsCaseQuantity <> 0 Then
                    RadioButton1.Checked = False
                    RadioButton2.Checked = True
                Else
                    RadioButton1.Checked = True
                    RadioButton2.Checked = False
                End If
                PriceBox.Value = add.goodsPrice.ToString
                ' A valid tax setting shows as is. Other values show none for goodsType 8 and
                ' outside (1) otherwise, the same default SetRow applies.
                If add.taxConfig >= 0 AndAlso add.taxConfig < 3 Then
                    TaxConfigBox.SelectedIndex = add.taxConfig
                Else
                    If add.goodsType = 8 Then
                        TaxConfigBox.SelectedIndex = -1
                    Else
                        TaxConfigBox.SelectedIndex = 1
                    End If
                End If
                Me.RegisterGoodsTable1.SelectedRow = ri

                CapCALabel.Text = "容量：" & add.capacity.ToString & vbCrLf & "入数：" & add.caseAmount.ToString
                Me.WriteProfit()
            End If
        Else
            add = Nothing

            GoodsCodeBox.Text = ""
            GoodsNameBox.Text = ""
            PriceBox.Value = ""
            QuantityBox.Value = ""
            RadioButton1.Checked = False
            RadioButton2.Checked = False
            TaxConfigBox.SelectedIndex = -1
            CapCALabel.Text = "容量：" & vbCrLf & "入数："
            ProfitLabel.Text = "利益額：" & vbCrLf & "利益率："
            Me.WriteProfit()
        End If

    End Sub

    Private Sub ButtonLabel5_Click(sender As System.Object, e As System.EventArgs) Handles ButtonLabel5.Click

        SetSpecialPrice()

    End Sub

    ''' <summary>
    ''' Registers the typed price for the loaded goods. In mode 1 it becomes this customer's special
    ''' loose or case price, and in mode 2 the goods master's loose or case cost. It needs a
    ''' partner, a goods line, a positive price and non-empty partner and goods names, plus a
    ''' confirm. On a 0 return the matching price in add is updated.
    ''' </summary>
    Private Sub SetSpecialPrice()
        If partnerCode > 0 AndAlso add.goodsCode > 0 Then
            Dim partnerName As String = PartnerNameLabel1.Text
            Dim goodsName As String = add.goodsName
            Dim price1 As Double = 0
            If Double.TryParse(PriceBox.Value, price1) AndAlso price1 > 0 AndAlso Not partnerName Is Nothing AndAlso Not partnerName.Length = 0 AndAlso Not goodsName Is Nothing AndAlso Not goodsName.Length = 0 Then
                Dim ans As Integer = 0
                Dim taxConfig As Integer = TaxConfigBox.SelectedIndex
                Dim taxConfigstr As String = ""
                If taxConfig = 0 Then
                    taxConfigstr = "非課税"
                ElseIf taxConfig = 2 Then
                    taxConfigstr = "内税"
                Else
                    ' Any tax index other than 0 or 2 is treated as outside tax (1) and written
                    ' back to the box.
                    taxConfig = 1
                    TaxConfigBox.SelectedIndex = taxConfig
                    taxConfigstr = "外税"
                End If
                If RadioButton1.Checked Then
                    If partnerCodeType = 1 Then
                        ans = MsgBoxForm.ShowBox(Me, "特単登録確認", partnerName & vbCrLf & goodsName & vbCrLf & vbCrLf & _
                                       "バラ単価：" & price1.ToString("#,0.000円 ") & "(" & taxConfigstr & ")" & _
                                       "   " & vbCrLf & vbCrLf & _
                                       "特単登録しますか？", _
                                      "登録", _
                                      "取消", 0, 0)
                        If ans = 1 Then
                            ' Only the loose side is flagged True; the case arguments are 0 and
                            ' False.
                            If DB.PutCustomerPrice(CInt(Config.GetStoreNo), partnerCode, add.goodsCode, price1, True, 0, False, taxConfig) = 0 Then
                                add.specialOnePrice = price1
                            End If
                        End If
                    ElseIf partnerCodeType = 2 Then
                        ans = MsgBoxForm.ShowBox(Me, "商品マスタ変更確認", goodsName & vbCrLf & vbCrLf & _
                                       "バラ単価：" & price1.ToString("#,0.000円 ") & "(" & taxConfigstr & ")" & _
                                       "   " & vbCrLf & "マスタ価格（バ　ラ）：" & add.costPrice & vbCrLf & "マスタ価格（ケース）：" & add.costCasePrice & vbCrLf & vbCrLf & _
                                       "商品マスタの仕入価格(バラ)を変更しますか？", _
                                      "登録", _
                                      "取消", 0, 0)
                        If ans = 1 Then
                            ' The last argument is False for the loose cost and True for the case
                            ' cost. On success, the suggestion price in add is updated so
                            ' UpdatePriceBoxValue offers it.
                            If DB.PutGoodsCost(add.goodsCode, price1, taxConfig, False) = 0 Then
                                add.onePrice = price1
                            End If
                        End If
                    End If
                ElseIf RadioButton2.Checked Then
                    If partnerCodeType = 1 Then
                        ans = MsgBoxForm.ShowBox(Me, "特単登録確認", partnerName & vbCrLf & goodsName & vbCrLf & vbCrLf & _
                                       "ケース単価：" & price1.ToString("#,0.000円 ") & "(" & taxConfigstr & ")" & _
                                       "   " & vbCrLf & vbCrLf & _
                                       "特単登録しますか？", _
                                      "登録", _
                                      "取消", 0, 0)
                        If ans = 1 Then
                            If DB.PutCustomerPrice(CInt(Config.GetStoreNo), partnerCode, add.goodsCode, 0, False, price1, True, taxConfig) = 0 Then
                                add.specialCasePrice = price1
                            End If
                        End If
                    ElseIf partnerCodeType = 2 Then
                        Dim price2 As Double = 0
                        price2 = add.costCasePrice
                        If price2 = 0 AndAlso add.caseAmount > 0 AndAlso Not add.costPrice = 0 Then
                            price2 = add.costPrice * add.caseAmount
                        End If
                        ans = MsgBoxForm.ShowBox(Me, "商品マスタ変更確認", goodsName & vbCrLf & vbCrLf & _
                                       "ケース単価：" & price1.ToString("#,0.000円 ") & "(" & taxConfigstr & ")" & _
                                       "   " & vbCrLf & "マスタ価格（バ　ラ）：" & add.costPrice & vbCrLf & "マスタ価格（ケース）：" & add.costCasePrice & vbCrLf & vbCrLf & _
                                       "商品マスタの仕入価格(ケース)を変更しますか？", _
                                      "登録", _
                                      "取消", 0, 0)
                        If ans = 1 Then
                            If DB.PutGoodsCost(add.goodsCode, price1, taxConfig, True) = 0 Then
                                add.casePrice = price1
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub ButtonLabel1_Click(sender As System.Object, e As System.EventArgs) Handles ButtonLabel1.Click

        If Not item Is Nothing AndAlso item.Length > 0 Then
            ' Selecting one past the last row loads nothing and makes the next SetRow append.
            Me.RegisterGoodsTable1.SelectedRow = item.Length + 1
        End If

    End Sub

    Private Sub NotesLabel_Click(sender As System.Object, e As System.EventArgs) Handles NotesLabel.Click

        SetNotes()

    End Sub

    ''' <summary>
    ''' Mode 1 only: edits the notes and their print flag once the partner box holds a positive
    ''' code. Config is written only when the flag actually changes, and the label color follows it.
    ''' </summary>
    Private Sub SetNotes()
        If partnerCodeType = 1 Then
            ' This local shadows the field, so only the box text is checked; the field is not
            ' changed.
            Dim partnerCode As Double = 0
            If Double.TryParse(PartnerCodeBox.Value, partnerCode) AndAlso partnerCode > 0 Then
                Dim notesPrint2 As Boolean = notesPrint
                If SetNotesForm.ShowForm(Me, notes, notesPrint2) = 0 Then
                    NotesLabel.Text = notes
                    If notesPrint2 Then
                        If Not notesPrint Then
                            Config.SetNotesPrint(True)
                            NotesLabel.BackColor = Color.White
                        End If
                    Else
                        If notesPrint Then
                            Config.SetNotesPrint(False)
                            NotesLabel.BackColor = System.Drawing.SystemColors.Control
                        End If
                    End If
                    notesPrint = notesPrint2
                End If
            End If
        End If
    End Sub

    Private Sub PartnerNameLabel1_DoubleClick(sender As System.Object, e As System.EventArgs) Handles PartnerNameLabel1.DoubleClick

        SetMaster()

    End Sub

    ''' <summary>
    ''' Opens the partner master for the code in the box (the store number in mode 1, 0 in mode 2).
    ''' A positive code afterwards reloads the partner as if Enter had been pressed in the code box.
    ''' </summary>
    Private Sub SetMaster()
        Dim partnerCode As Double = 0
        Dim partnerName As String = ""
        '得意先名
        If Double.TryParse(PartnerCodeBox.Value, partnerCode) Then
            If partnerCodeType = 1 Then
                PartnerMasterForm.ShowForm(Me, 1, CInt(Config.GetStoreNo), partnerCode, partnerName)
            ElseIf partnerCodeType = 2 Then
                PartnerMasterForm.ShowForm(Me, 2, 0, partnerCode, partnerName)
            End If
            If partnerCode > 0 Then

                PartnerCodeBox_PressEnter()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Popup of this partner's price history for the loaded goods. The five arrays must be
    ''' non-empty and of equal length, or the popup opens empty. Case rows show the case count,
    ''' count × price and the unit price from logPrice. Loose rows take the count from logGoodsCode
    ''' and the unit price from logCostPrice.
    ''' </summary>
    Private Sub SetChipLog1()

        Dim msg As String = Nothing
        Dim loc As Point = PriceBox.PointToScreen(PriceBox.ClientRectangle.Location)
        Dim logGoodsCode() As Integer = Nothing
        Dim logPrice() As Double = Nothing
        Dim logCostPrice() As Double = Nothing
        Dim logCaseQuantity() As Integer = Nothing
        Dim logDay() As Date = Nothing

        If (partnerCodeType = 1 AndAlso DB.GetCustomerPriceLog2(CInt(Config.GetStoreNo), partnerCode, add.goodsCode, logGoodsCode, logCaseQuantity, logCostPrice, logPrice, logDay) = 0) OrElse partnerCodeType = 2 AndAlso DB.GetSupplierCostLog2(CInt(Config.GetStoreNo), partnerCode, add.goodsCode, logGoodsCode, logCaseQuantity, logCostPrice, logPrice, logDay) = 0 Then
            If Not logGoodsCode Is Nothing AndAlso logGoodsCode.Length > 0 AndAlso _
               Not logCaseQuantity Is Nothing AndAlso logCaseQuantity.Length > 0 AndAlso _
               Not logCostPrice Is Nothing AndAlso logCostPrice.Length > 0 AndAlso _
               Not logPrice Is Nothing AndAlso logPrice.Length > 0 AndAlso _
               Not logDay Is Nothing AndAlso logDay.Length > 0 AndAlso _
               logGoodsCode.Length = logCaseQuantity.Length AndAlso _
               logGoodsCode.Length = logCostPrice.Length AndAlso _
               logGoodsCode.Length = logPrice.Length AndAlso _
               logGoodsCode.Length = logDay.Length Then
                For i As Integer = 0 To logGoodsCode.Length - 1
                    If logCaseQuantity(i) > 0 Then
                        msg &= logDay(i).ToString("yyyy/MM/dd") & "|" & "ｹｰｽ" & "|" & logCaseQuantity(i).ToString("#,0").PadLeft(6) & "|" & (logCaseQuantity(i) * logPrice(i)).ToString("#,0").PadLeft(10) & "|" & "@" & logPrice(i).ToString("#,0").PadLeft(10) & vbCrLf
                    Else
                        msg &= logDay(i).ToString("yyyy/MM/dd") & "|" & "ﾊﾞﾗ" & "|" & logGoodsCode(i).ToString("#,0").PadLeft(6) & "|" & (logGoodsCode(i) * logCostPrice(i)).ToString("#,0").PadLeft(10) & "|" & "@" & logCostPrice(i).ToString("#,0").PadLeft(10) & vbCrLf
                    End If
                Next
                ' The trailing line break is trimmed; with no rows, msg stays Nothing.
                msg = msg.Substring(0, msg.LastIndexOf(vbCrLf))
            End If
        End If

        ' The popup opens at the right edge of the price box.
        loc.X += PriceBox.Width
        If partnerCodeType = 1 Then
            ChipForm.ShowPopup(Me, "   売上日 |  個数    | 金額                     ", msg, loc, 0)
        Else
            ChipForm.ShowPopup(Me, "   納入日 |  個数    | 金額                     ", msg, loc, 0)
        End If
    End Sub

    ''' <summary>
    ''' Popup of every partner's history for the loaded goods over the clamped number of months.
    ''' Each row adds the partner code and name, padded to 19, in front of the same columns as
    ''' SetChipLog1. The name comes from a per-row lookup.
    ''' </summary>
    Private Sub SetChipLog2(Optional monthChange As Integer = 0)
        Dim msg As String = Nothing
        Dim loc As Point = PriceBox.PointToScreen(PriceBox.ClientRectangle.Location)
        Dim logMonth As Integer

        Dim logPartnerCode() As Double = Nothing
        Dim partnerName As String = Nothing
        Dim logGoodsCode() As Integer = Nothing
        Dim logPrice() As Double = Nothing
        Dim logCostPrice() As Double = Nothing
        Dim logCaseQuantity() As Integer = Nothing
        Dim logDay() As Date = Nothing

        logMonth = Config.GetLogMonth
        If logMonth <= 0 Then
            logMonth = 1
        ElseIf logMonth > 36 Then
            logMonth = 36
        End If

        If monthChange Then
        End If

        If (partnerCodeType = 1 AndAlso DB.GetCustomerPriceLog3(CInt(Config.GetStoreNo), add.goodsCode, logMonth, logPartnerCode, logGoodsCode, logCaseQuantity, logCostPrice, logPrice, logDay) = 0) OrElse (partnerCodeType = 2 AndAlso DB.GetSupplierCostLog3(CInt(Config.GetStoreNo), add.goodsCode, logMonth, logPartnerCode, logGoodsCode, logCaseQuantity, logCostPrice, logPrice, logDay) = 0) Then
            If Not logPartnerCode Is Nothing AndAlso logPartnerCode.Length > 0 AndAlso _
               Not logGoodsCode Is Nothing AndAlso logGoodsCode.Length > 0 AndAlso _
               Not logCaseQuantity Is Nothing AndAlso logCaseQuantity.Length > 0 AndAlso _
               Not logCostPrice Is Nothing AndAlso logCostPrice.Length > 0 AndAlso _
               Not logPrice Is Nothing AndAlso logPrice.Length > 0 AndAlso _
               Not logDay Is Nothing AndAlso logDay.Length > 0 AndAlso _
               logGoodsCode.Length = logCaseQuantity.Length AndAlso _
               logGoodsCode.Length = logCostPrice.Length AndAlso _
               logGoodsCode.Length = logPrice.Length AndAlso _
               logGoodsCode.Length = logDay.Length Then
                For i As Integer = 0 To logGoodsCode.Length - 1
                    Dim dr As DataRow = Nothing
                    If (partnerCodeType = 1 AndAlso DB.GetCustomerInfo(CInt(Config.GetStoreNo), logPartnerCode(i), dr) = 0 AndAlso Not dr Is Nothing) OrElse (partnerCodeType = 2 AndAlso DB.GetSupplierInfo(logPartnerCode(i), dr) = 0 AndAlso Not dr Is Nothing) Then
                        partnerName = dr("Name").ToString
                    End If
                    If logCaseQuantity(i) > 0 Then
                        msg &= logDay(i).ToString("yyyy/MM/dd") & "|" & MyString.PadRight(logPartnerCode(i) & " " & partnerName, 19) & "|" & "ｹｰｽ" & "|" & logCaseQuantity(i).ToString("#,0").PadLeft(6) & "|" & (logCaseQuantity(i) * logPrice(i)).ToString("#,0").PadLeft(10) & "|" & "@" & logPrice(i).ToString("#,0").PadLeft(10) & vbCrLf
                    Else
                        msg &= logDay(i).ToString("yyyy/MM/dd") & "|" & MyString.PadRight(logPartnerCode(i) & " " & partnerName, 19) & "|" & "ﾊﾞﾗ" & "|" & logGoodsCode(i).ToString("#,0").PadLeft(6) & "|" & (logGoodsCode(i) * logCostPrice(i)).ToString("#,0").PadLeft(10) & "|" & "@" & logCostPrice(i).ToString("#,0").PadLeft(10) & vbCrLf
                    End If
                Next
                ' The trailing line break is trimmed; with no rows, msg stays Nothing.
                msg = msg.Substring(0, msg.LastIndexOf(vbCrLf))
            End If
        End If

        loc.X += PriceBox.Width
        If partnerCodeType = 1 Then
            ChipForm.ShowPopup(Me, "   納品日 |  納品先           |  個数    | 金額                     ", msg, loc, 0)
        Else
            ChipForm.ShowPopup(Me, "   納入日 |  納入先           |  個数    | 金額                     ", msg, loc, 0)
        End If
    End Sub

    ''' <summary>
    ''' In mode 2, toggling supplier-code lookup saves the setting and shows the loaded line's
    ''' supplier or goods code to match. The mode and Enabled checks stop mode 1's setup in ShowForm
    ''' from saving it.
    ''' </summary>
    Private Sub CheckeBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If partnerCodeType = 2 Then
            If CheckBox1.Enabled Then
                Config.SetPartnerGoodsCodeSearch(CheckBox1.Checked)
                If CheckBox1.Checked Then
                    GoodsCodeBox.Text = add.supplierGoodsCode
                Else
                    GoodsCodeBox.Text = add.goodsCode.ToString
                End If
                GoodsCodeBox.Select()
                GoodsCodeBox.Focus()
            End If
        End If
    End Sub

    Private Sub TaxConfigBox_Enter(sender As Object, e As EventArgs) Handles TaxConfigBox.Enter

        ' The tax combo is highlighted while focused; Leave restores the system colors.
        TaxConfigBox.BackColor = Color.RoyalBlue
        TaxConfigBox.ForeColor = Color.White

    End Sub

    Private Sub TaxConfigBox_Leave(sender As Object, e As EventArgs) Handles TaxConfigBox.Leave

        TaxConfigBox.BackColor = System.Drawing.SystemColors.Window
        TaxConfigBox.ForeColor = System.Drawing.SystemColors.WindowText

    End Sub

    Private Sub PrintCancel_Click(sender As System.Object, e As System.EventArgs) Handles ButtonLabel2.Click

        ' Print cancel for the slip printer configured in Config.
        PrinterSub.PrnCanSub(Me, Config.GetOutSaleSlipPrinter)

    End Sub

    Private Sub PriceLabel_DoubleClick(sender As Object, e As EventArgs) Handles PriceLabel.DoubleClick
        ' A 0 return from the decimal-figures dialog reapplies the same format mapping as
        ' ShowForm.
        If PriceDecimalPointFigureForm.ShowForm(Me) = 0 Then
            If Config.GetDecimalPointFigures >= 3 Then
                PriceBox.Format = "0.000"
            ElseIf Config.GetDecimalPointFigures = 2 Then
                PriceBox.Format = "0.00"
            ElseIf Config.GetDecimalPointFigures = 1 Then
                PriceBox.Format = "0.0"
            ElseIf Config.GetDecimalPointFigures = 0 Then
                PriceBox.Format = "0"
            Else
                PriceBox.Format = "0"
            End If
        End If
    End Sub

    '登録中の伝票情報
    Public Structure goodsItemStructure
        ''' <summary>
        ''' One slip line. goodsCode 0 means empty and -2 the slip discount.
        ''' </summary>
        Dim goodsCode As Double
        Dim supplierGoodsCode As String
        Dim goodsName As String
        Dim sectionCode As Integer
        Dim sectionName As String
        Dim goodsPrice As Double
        ''' <summary>
        ''' Count entered by the user. On case lines it equals goodsCaseQuantity; a nonzero
        ''' goodsCaseQuantity is what marks a line as case.
        ''' </summary>
        Dim goodsQuantity As Integer
        Dim goodsCaseQuantity As Integer
        ''' <summary>
        ''' price × count, negated for goodsType 5 and 8.
        ''' </summary>
        Dim goodsAmount As Double
        Dim unit As Integer
        Dim capacity As Double
        ''' <summary>
        ''' Pieces per case. It derives case costs and prices from piece values and back again.
        ''' </summary>
        Dim caseAmount As Integer

        ''' <summary>
        ''' Piece costs; CalcNetCost prefers costPrice2 when it is nonzero. The case costs are per
        ''' case.
        ''' </summary>
        Dim costPrice As Double
        Dim costPrice2 As Double
        Dim costCasePrice As Double
        Dim costCasePrice2 As Double

        ''' <summary>
        ''' 0 untaxed, 1 outside, 2 included, -1 none, matching the TaxType chosen in WriteTableRow
        ''' and the print marks in F10.
        ''' </summary>
        Dim taxConfig As Integer
        Dim tax As Double
        Dim netGoodsPrice As Double
        ''' <summary>
        ''' Tax settings of the first and second costs; -1 means there is no second cost.
        ''' </summary>
        Dim netCostPriceTaxConfig As Integer
        Dim netCostPrice2TaxConfig As Integer

        ''' <summary>
        ''' Price suggestions for loose and case that UpdatePriceBoxValue puts in the price box.
        ''' </summary>
        Dim onePrice As Double
        Dim casePrice As Double
        Dim oneTaxConfig As Integer
        ''' <summary>
        ''' Special prices, compared by PriceBox_PressEnter and used for the special flag in
        ''' WriteTableRow.
        ''' </summary>
        Dim specialOnePrice As Double
        Dim specialCasePrice As Double

        Dim goodsType As Integer
        ''' <summary>
        ''' Date from the history picker, shown after the name and stored in the detail row.
        ''' </summary>
        Dim tegataDay As Date
        ''' <summary>
        ''' Set from the picker in mode 1; it appends (一部) to the name.
        ''' </summary>
        Dim tmpIn As Boolean
        Dim setType As Integer

        ''' <summary>
        ''' Set by WriteTableRow and summed into profitAmount by CalcLineTax.
        ''' </summary>
        Dim profit As Double
    End Structure

End Class
