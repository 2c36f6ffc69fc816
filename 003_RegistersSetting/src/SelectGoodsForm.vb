''' <summary>
''' Shows a modal, owner-drawn list of goods for a customer or supplier and hands the chosen goods
''' code back to the caller. ShowForm is the entry point: it reuses one shared instance and loads
''' either goods-master rows into item2 (goodsType 5 or 8) or price-list rows into item1, each with
''' its previous quantities, amount and date from the log lookups. When the partner and goods type
''' match an earlier load, it skips the database and only rebuilds the list. AddListBox1Items turns
''' the arrays into pipe-separated text whose first ten characters are the goods code and whose last
''' character is a goods type digit, and DrawItem, AddGoods and DeleteGoods all parse that text
''' back. Choosing a row runs DoInputTegata, which sets okFlag and closes the dialog, after which
''' ShowForm copies goodsCode, tegataDay and the radio choice into its ByRef arguments.
''' </summary>
Public NotInheritable Class SelectGoodsForm
    Inherits BaseSmallForm2

    ''' <summary>
    ''' The one instance is created once and reused by every ShowForm call, so item1, item2,
    ''' searchType and the list contents survive between calls; the reuse check in ShowForm depends
    ''' on this.
    ''' </summary>
    Private Shared _instance As SelectGoodsForm = New SelectGoodsForm
    ''' <summary>
    ''' Reset to 0 at each ShowForm call. DoInputTegata sets it to 1 when a goods code is accepted
    ''' and to -2 when the date selection does not return 0. Only 1 makes ShowForm write results
    ''' back.
    ''' </summary>
    Private Shared okFlag As Integer = 0
    ''' <summary>
    ''' Starts True, so the first ShowForm call always loads from the database. It is set True again
    ''' when a price load fails or is cancelled, forcing the next call to reload.
    ''' </summary>
    Private Shared cancelCalc As Boolean = True
    Private Shared storeCode As Integer = 0

    ''' <summary>
    ''' The partner of the last price-list load, set only on that path. The first reuse test in
    ''' ShowForm compares against these rather than against the values from the last call.
    ''' </summary>
    Private Shared partnerCode1 As Double = 0
    Private Shared partnerCodeType1 As Integer = 0
    ''' <summary>
    ''' Arguments of the most recent ShowForm call. ChangeSize, DrawItem, AddListBox1Items and
    ''' DeleteGoods read them, so they must be set before those run.
    ''' </summary>
    Private Shared partnerCode As Double = 0
    Private Shared partnerCodeType As Integer = 0
    Private Shared goodsType As Integer = 0
    ''' <summary>
    ''' Filled by AddGoods from the selected line or by SearchGoodsForm. ShowForm returns it when
    ''' okFlag is 1.
    ''' </summary>
    Private Shared goodsCode As Double = 0
    Private Shared tegataDay As Date = Nothing
    Private Shared tmpIn As Boolean = False

    Private Shared salesDayNothingIndex As Integer = 0

    ''' <summary>
    ''' Sort key as a single bit (1, 2, 4, 8, 16 or 32) or 0. The Label click handlers toggle it and
    ''' save it through Config, and ShowForm reads it back on the next full load.
    ''' </summary>
    Private searchType As Integer = 0
    Private characterSize As Integer = 0

    ''' <summary>
    ''' Set after a successful delete so that the next ShowForm call skips both reuse branches and
    ''' reloads the price list.
    ''' </summary>
    Private deleteFlag As Boolean = False

    ''' <summary>
    ''' Filled only on the price-list path and item2 only on the goodsType 5/8 path;
    ''' AddListBox1Items picks one of them by goodsType.
    ''' </summary>
    Private item1() As GoodsLog1  '商品情報（価格マスタ）
    Private item2() As GoodsLog2  '商品情報（商品マスタから）

    Private Structure GoodsLog
        Public goodsDR As DataRow  '商品マスタ行
        Public priceDR As DataRow   '価格マスタ行
        Public price1 As Double '販売・仕入価格1
        Public sp1 As String     '同上特売フラグ
        Public price2 As Double '販売・仕入単価2
        Public sp2 As String      '同上特売フラグ
        Public quantityLog As Integer
        Public caseQuantityLog As Integer
        Public priceLog As Double
        Public casePriceLog As Double
        Public salesDay As Date
        Public preInfo As String
        Public preInfo1 As String
        Public preInfo2 As String
        Public preInfo3 As String
        Public preInfo4 As String
        Public slipCode As Double
        Public slipIndex As Integer
    End Structure

    '明示的コンストラクタ
    Private Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' 一覧表示
    ''' </summary>
    Public Shared Function ShowForm(ByVal owner As Form, _
        ByVal partnerCode As Double, _
        ByVal partnerCodeType As Integer, _
        ByVal goodsType As Integer, _
        ByRef goodsCode As Double, _
        ByRef tegataDay As Date, _
        ByRef tmpIn As Boolean, _
        ByRef selectedIndex As Integer _
        ) As Integer

        ' The return value stays 1 unless the user accepted a goods code (okFlag = 1), in which
        ' case it becomes 0.
        Dim refresh As Integer = 1 '（再表示なし）

        okFlag = 0

        ' The window title depends on goodsType: 5 and 8 each get their own title, and every other
        ' type gets the history title.
        If goodsType = 5 Then
            _instance.Text = "空瓶"
        ElseIf goodsType = 8 Then
            _instance.Text = "金種"
        Else
            _instance.Text = "商品履歴"
        End If

        '2015.07.08
        If Not cancelCalc AndAlso Not _instance.deleteFlag Then
            ' First reuse branch, only for goodsType 1: if the same customer or supplier (type 1
            ' or 2, positive code) as the last price load is asked for again, item1 is kept and
            ' only the list text is rebuilt.
            If (partnerCodeType = 1 Or partnerCodeType = 2) _
                    AndAlso partnerCodeType = partnerCodeType1 _
                    AndAlso partnerCode > 0 _
                    AndAlso partnerCode = partnerCode1 _
                    AndAlso goodsType = 1 Then
                '計算済で、発生条件が同じ場合には再計算しない
                '判定は商品売上から呼ばれた場合に限る
                SelectGoodsForm.partnerCode = partnerCode
                SelectGoodsForm.partnerCodeType = partnerCodeType
                SelectGoodsForm.goodsType = goodsType
                SelectGoodsForm.tegataDay = tegataDay
                ' The shared fields are set before ChangeSize and AddListBox1Items because both
                ' read goodsType, partnerCodeType and characterSize to pick the layout.
                _instance.ChangeSize()
                _instance.ListBox1.Items.Clear()
                _instance.AddListBox1Items()
                _instance.ListBox1.Select()
                _instance.ListBox1.Focus()
                ' Jumps past the database load and the progress form straight to showing the
                ' dialog.
                GoTo ShowList
            ElseIf (partnerCodeType = 1 Or partnerCodeType = 2) _
                    AndAlso partnerCodeType = SelectGoodsForm.partnerCodeType _
                    AndAlso partnerCode > 0 _
                    AndAlso partnerCode = SelectGoodsForm.partnerCode _
                    AndAlso goodsType = SelectGoodsForm.goodsType Then
                '計算済で、発生条件が同じ場合には再計算しない
                '判定は（空瓶・金種）商品売上から呼ばれた場合に限る
                SelectGoodsForm.goodsType = goodsType
                ' Second reuse branch: partner and goods type equal the previous call's arguments
                ' (for example goodsType 5 twice for the same customer), so the loaded arrays are
                ' reused as they are.
                SelectGoodsForm.tegataDay = tegataDay
                _instance.ChangeSize()
                _instance.ListBox1.Items.Clear()
                _instance.AddListBox1Items()
                _instance.ListBox1.Select()
                _instance.ListBox1.Focus()
                GoTo ShowList
            End If
        End If

        ' A full load begins here, so both reuse blockers are cleared. A load failure or cancel
        ' below sets cancelCalc back to True.
        cancelCalc = False
        _instance.deleteFlag = False

        '初期化
        storeCode = Config.GetStoreNo()
        ' These are recorded before loading, so the second reuse branch can match them on the next
        ' call.
        SelectGoodsForm.partnerCode = partnerCode
        SelectGoodsForm.partnerCodeType = partnerCodeType
        SelectGoodsForm.goodsType = goodsType
        SelectGoodsForm.tegataDay = tegataDay
        'ラジオボタン
        If partnerCodeType = 1 AndAlso goodsType = 8 Then
            ' The two radio buttons appear only for a customer (partnerCodeType 1) with goodsType
            ' 8. Otherwise both are hidden and unchecked, which makes tmpIn come back False.
            _instance.RadioButton1.Visible = True
            _instance.RadioButton1.Enabled = True
            _instance.RadioButton1.Checked = True
            _instance.RadioButton2.Visible = True
            _instance.RadioButton2.Enabled = True
            _instance.RadioButton2.Checked = False
        Else
            _instance.RadioButton1.Visible = False
            _instance.RadioButton1.Enabled = False
            _instance.RadioButton1.Checked = False
            _instance.RadioButton2.Visible = False
            _instance.RadioButton2.Enabled = False
            _instance.RadioButton2.Checked = False
        End If
        '履歴情報
        _instance.ListBox1.Items.Clear()
        ' OwnerDrawVariable makes the list call ListBox1_MeasureItem for each row's height and
        ' ListBox1_DrawItem12 for its painting.
        _instance.ListBox1.SelectionMode = SelectionMode.One
        _instance.ListBox1.DrawMode = DrawMode.OwnerDrawVariable
        ' The saved text size decides both the checkbox state and, through ChangeSize, the font
        ' and header layout.
        _instance.characterSize = Config.GetCharacterSize1
        If _instance.characterSize = 0 Then
            _instance.CheckBox1.Checked = False
        Else
            _instance.CheckBox1.Checked = True
        End If
        _instance.ChangeSize()
        ' Goods types 5 and 8 list goods straight from the goods master, with no prices or
        ' history.
        If goodsType = 5 OrElse goodsType = 8 Then
            '商品マスタから
            _instance.item2 = Nothing
            Dim goodsDRs() As DataRow = Nothing
            ' A status of 0 counts as success. On any other status, or with no rows, item2 stays
            ' Nothing and the list stays empty.
            If DB.GetGoodsInfoByGoodsType(goodsType, goodsDRs) = 0 Then
                If goodsDRs IsNot Nothing AndAlso goodsDRs.Length > 0 Then
                    ReDim _instance.item2(goodsDRs.Length - 1)
                    For i As Integer = 0 To goodsDRs.Length - 1
                        _instance.item2(i) = New GoodsLog2(goodsDRs(i).Item("GoodsCode").ToString, goodsDRs(i).Item("GoodsName").ToString)
                        _instance.Label3.Text = ""
                    Next
                    _instance.AddListBox1Items()
                End If
            End If
        Else
            '価格マスタから
            partnerCode1 = partnerCode
            partnerCodeType1 = partnerCodeType

            Dim price1 As Double = 0
            Dim sp1 As Boolean = False
            Dim price2 As Double = 0
            Dim sp2 As Boolean = False
            ' These defaults are overwritten for every row, so they never reach the list.
            Dim textDate As String = "*1"
            Dim textSpecial As String = "*2"
            Dim quantityLog As Integer = 0
            Dim caseQuantityLog As Integer = 0
            Dim priceLog As Double = 0
            Dim casePriceLog As Double = 0
            Dim salesDay As Date = Nothing
            Dim preInfo As String = ""
            Dim preInfo1 As String = ""
            Dim preInfo2 As String = ""
            Dim preInfo3 As String = ""
            Dim preInfo4 As String = ""
            Dim slipcode As Double = 0
            Dim slipindex As Integer = 0

            Dim priceDR() As DataRow = Nothing
            Dim priceLogDR() As DataRow = Nothing

            Dim statusC As Integer = 0
            statusC = 0
            _instance.item1 = Nothing

            ' The progress form is shown before the long lookups, and DoEvents lets it paint. Its
            ' cancel flag is polled inside the row loop.
            CalcForm.ShowForm(owner, "処理中", True)
            Application.DoEvents()

            '２）中止－キャンセル
            If partnerCodeType = 1 Then
                '得意先価格マスタから獲得
                statusC = DB.GetCustomerPriceList(owner, storeCode, partnerCode, 1, False, priceDR, priceLogDR)
                ' A non-zero status cancels the whole display: the dialog is not shown at ShowList
                ' and ShowForm returns 1.
                If statusC <> 0 Then
                    cancelCalc = True
                End If
                '前回情報
                _instance.Label3.Text = "前回情報" + vbCrLf + "売上日    バラ   ケース    金  額"
            Else
                '仕入先原価マスタから獲得
                statusC = DB.GetSupplierCostList(owner, storeCode, partnerCode, 1, False, priceDR, priceLogDR)
                If statusC <> 0 Then
                    cancelCalc = True
                End If
                '前回情報
                _instance.Label3.Text = "前回情報" + vbCrLf + "仕入日    バラ   ケース    金  額"
            End If

            ' Rows go into item1 at the same index as in priceDR. A slot whose priceLogDR entry is
            ' Nothing is not filled.
            If statusC = 0 Then
                '取得成功
                If priceDR IsNot Nothing AndAlso priceDR.Length > 0 Then
                    'GoodsLog配列を設定
                    ReDim _instance.item1(priceDR.Length - 1)
                    For ii As Integer = 0 To priceDR.Length - 1
                        '新しい値が代入されるまでの情報を保持
                        price1 = 0
                        price2 = 0
                        ' Null prices stay 0, and 0 later prints as a blank price column.
                        If priceDR(ii).Item("Price") IsNot DBNull.Value Then
                            Double.TryParse(priceDR(ii).Item("Price").ToString, price1)
                        End If
                        If priceDR(ii).Item("CasePrice") IsNot DBNull.Value Then
                            Double.TryParse(priceDR(ii).Item("CasePrice").ToString, price2)
                        End If
                        ' A null Special or CaseSpecial column is treated as False.
                        sp1 = IIf(priceDR(ii).Item("Special") IsNot DBNull.Value, priceDR(ii).Item("Special"), False)
                        sp2 = IIf(priceDR(ii).Item("CaseSpecial") IsNot DBNull.Value, priceDR(ii).Item("CaseSpecial"), False)
                        ' The marker is "* " only when the price is non-zero and flagged special.
                        ' For example, price1 120 with Special True gives "* ", while price1 0
                        ' gives blanks even if flagged.
                        If price1 <> 0 AndAlso sp1 <> False Then
                            textDate = "* "
                        Else
                            textDate = "  "
                        End If
                        If price2 <> 0 AndAlso sp2 <> False Then
                            textSpecial = "* "
                        Else
                            textSpecial = "  "
                        End If

                        '前変数初期化
                        If priceLogDR(ii) IsNot Nothing Then
                            ' Nulls are replaced with defaults in the row itself before it goes
                            ' into item1, so that the Capacity and CaseAmount conversions in
                            ' AddListBox1Items have values and the GoodsType digit appended to
                            ' each line is present (1 when null).
                            If priceLogDR(ii).Item("Capacity") Is DBNull.Value Then
                                priceLogDR(ii).Item("Capacity") = 0
                            End If
                            If priceLogDR(ii).Item("CaseAmount") Is DBNull.Value Then
                                priceLogDR(ii).Item("CaseAmount") = 0
                            End If
                            If priceLogDR(ii).Item("GoodsType") Is DBNull.Value Then
                                priceLogDR(ii).Item("GoodsType") = 1
                            End If
                            If priceLogDR(ii).Item("SectionCode") Is DBNull.Value Then
                                priceLogDR(ii).Item("SectionCode") = 0
                            End If

                            'GoodsLog変数初期化
                            quantityLog = 0
                            ' Reset for every row, so an item with no history shows zeros and a
                            ' Nothing date instead of the previous item's values.
                            caseQuantityLog = 0
                            priceLog = 0
                            casePriceLog = 0
                            salesDay = Nothing
                            slipcode = 0
                            slipindex = 0
                            '選択商品の前回情報を取得
                            Application.DoEvents()
                            ' The progress text is "current/total (2/2)"; for example, the 5th of
                            ' 20 rows shows "5/20 (2/2)".
                            CalcForm.SetText((ii + 1).ToString + "/" + priceDR.Length.ToString + " (2/2)")
                            Application.DoEvents()
                            ' On cancel the loop stops and cancelCalc makes ShowForm skip sorting,
                            ' the list and the dialog.
                            If CalcForm.GetCancelFlag Then
                                '中止
                                cancelCalc = True
                                Exit For
                            End If
                            Dim statusB As Integer = 0
                            statusB = 0
                            ' Customers (type 1) use the customer log lookup and every other type
                            ' uses the supplier one, with the variables reset above passed in for
                            ' the results.
                            If partnerCodeType = 1 Then
                                '得意先価格マスタから獲得
                                statusB = DB.GetCustomerPriceLog(storeCode, partnerCode, priceLogDR(ii).Item("GoodsCode"), quantityLog, caseQuantityLog, priceLog, casePriceLog, salesDay, slipcode, slipindex)
                            Else
                                '仕入先原価マスタから獲得
                                statusB = DB.GetSupplierCostLog(storeCode, partnerCode, priceLogDR(ii).Item("GoodsCode"), quantityLog, caseQuantityLog, priceLog, casePriceLog, salesDay, slipcode, slipindex)
                            End If
                            ' With no previous date, a blank date of the same width is used, which
                            ' keeps the columns aligned.
                            If Not salesDay = Nothing Then
                                preInfo = salesDay.ToString("yyyy/MM/dd")
                                preInfo3 = salesDay.ToString(" yyyy/MM/dd(ddd)")
                            Else
                                preInfo = "    /  /  "
                                preInfo3 = "     /  /  (  )"
                            End If
                            ' The amount is quantity times price plus cases times case price. For
                            ' example, 3 × 100 + 2 × 1500 gives 3300, shown as "3,300" padded to
                            ' 11. The "#,#" format turns a quantity of 0 into an empty string.
                            preInfo = preInfo _
                                      + "|" + quantityLog.ToString("#,#").PadLeft(7) _
                                      + "|" + caseQuantityLog.ToString("#,#").PadLeft(7) _
                                      + "|" + (quantityLog * priceLog + (caseQuantityLog * casePriceLog)).ToString("#,0").PadLeft(11)
                            ' preInfo1, preInfo2, preInfo3 and preInfo4 are the pieces used by the
                            ' two-line large-text layout, and preInfo is used by the one-line
                            ' layout.
                            preInfo1 = quantityLog.ToString("#,#").PadLeft(7)
                            preInfo2 = caseQuantityLog.ToString("#,#").PadLeft(7)
                            preInfo4 = ("\" + (quantityLog * priceLog + (caseQuantityLog * casePriceLog)).ToString("#,0")).PadLeft(15)

                            'GoodsLog型にデータを登録
                            _instance.item1(ii) = New GoodsLog1(priceLogDR(ii), _
                                                             priceDR(ii), _
                                                             price1, _
                                                             textDate, _
                                                             price2, _
                                                             textSpecial, _
                                                             quantityLog, _
                                                             caseQuantityLog, _
                                                             priceLog, _
                                                             casePriceLog, _
                                                             salesDay, _
                                                             preInfo, _
                                                             preInfo3, _
                                                             preInfo1, _
                                                             preInfo2, _
                                                             preInfo4, _
                                                             slipcode, _
                                                             slipindex)
                        End If
                    Next
                    ' The full list is sorted with the saved searchType only when the load was not
                    ' cancelled.
                    If Not cancelCalc Then
                        _instance.searchType = Config.GetSearchType()
                        Array.Sort(_instance.item1, New GoodsLogComparerSalesDay(_instance.searchType))
                        _instance.AddListBox1Items()
                    End If
                End If
            End If

            ' The progress form is closed on success, failure and cancel alike.
            CalcForm.CloseForm()
        End If

' Both reuse branches and the full load meet here.
ShowList:
        If Not cancelCalc Then
            ' The caller's previous selection is restored only if it still indexes an existing
            ' row. Afterwards the new selection is written back through the same ByRef argument.
            If selectedIndex >= 0 AndAlso selectedIndex < _instance.ListBox1.Items.Count Then
                _instance.ListBox1.SelectedIndex = selectedIndex
            End If
            _instance.ListBox1.Select()
            _instance.ListBox1.Focus()

            ' Blocks until the dialog closes, through DoInputTegata, Close or Escape.
            _instance.ShowDialog(owner)

            selectedIndex = _instance.ListBox1.SelectedIndex
        End If
        '戻り値を設定
        If okFlag = 1 Then
            goodsCode = SelectGoodsForm.goodsCode
            tegataDay = SelectGoodsForm.tegataDay
            ' tmpIn reports whether the second radio button was chosen; it can only be True when
            ' the buttons were shown (customer with goodsType 8).
            If _instance.RadioButton2.Checked Then
                tmpIn = True
            Else
                tmpIn = False
            End If
            refresh = 0
        End If
        Return refresh
    End Function

    Private Sub ListBox1_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles ListBox1.MeasureItem
        ' Each row's height comes from measuring its text, so the two-line rows of the large
        ' layout, which contain a line break, get about twice the height.
        e.ItemHeight = TextRenderer.MeasureText(e.Graphics, ListBox1.Items(e.Index).ToString, ListBox1.Font).Height
    End Sub

    Private Sub ListBox1_DrawItem12(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ListBox1.DrawItem
        Dim brush As Brush
        Dim detailNo As Integer

        ' An index of -1 arrives when the list is empty; nothing is drawn then.
        If e.Index = -1 Then Return
        e.DrawBackground()
        If e.Index > -1 Then
            ' Unselected odd rows get an Azure background to stripe the list.
            If e.Index Mod 2 = 1 AndAlso (e.State And DrawItemState.Selected) = 0 Then
                e.Graphics.FillRectangle(Brushes.Azure, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            End If
            brush = New SolidBrush(e.ForeColor)
            Dim text As String = CType(sender, ListBox).Items(e.Index).ToString
            detailNo = 0
            ' The last character of each line is the goods type digit added by AddListBox1Items.
            ' It picks the colour and is stripped, and the pipes become spaces. Lines ending in
            ' something else, such as rows marked deleted, are drawn unchanged with type 1
            ' colouring.
            If Integer.TryParse(text.Substring(text.Length - 1), detailNo) Then
                text = text.Substring(0, text.Length - 1)
                text = text.Replace("|", " ")
            Else
                detailNo = 1
            End If
            ' Unselected rows are coloured by type: 5 is blue, 8 is brown, 1 uses the list's
            ' colour, and other types keep the item's fore colour. Selected rows always use the
            ' selection fore colour.
            If Not (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
                'まず色を変更
                Select Case detailNo
                    Case 1
                        brush.Dispose()
                        brush = New SolidBrush(ListBox1.ForeColor)
                    Case 2
                        'Goods
                    Case 3
                        'Capacity
                    Case 4
                        'CaseAmount
                    Case 5
                        '空瓶
                        brush.Dispose()
                        brush = New SolidBrush(Color.Blue)
                    Case 6
                        'PriceLog1
                    Case 7
                        'PriceLog2
                    Case 8
                        '金種
                        brush.Dispose()
                        brush = New SolidBrush(Color.Brown)
                End Select
            Else
                brush.Dispose()
                brush = New SolidBrush(e.ForeColor)
            End If
            'テキスト描画
            e.Graphics.DrawString(text, e.Font, brush, CType(e.Bounds.X, Single), CType(e.Bounds.Y, Single))
            ' Green vertical column lines are drawn at fixed pixel offsets from the row's left
            ' edge. The offsets differ by layout and have to move with the padding widths in
            ' AddListBox1Items and the header positions in ChangeSize.
            Dim sepa As Integer = 0
            sepa = 0
            e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
            If goodsType = 5 OrElse goodsType = 8 Then
                sepa = 132
                e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
            Else
                If characterSize = 0 Then
                    sepa = 83
                    e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
                    sepa = 121
                    e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
                    sepa = 438
                    e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
                    sepa = 523
                    e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
                    sepa = 585
                    e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
                    sepa = 732
                    e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
                    sepa = 755
                    e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
                    sepa = 902
                    e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
                    sepa = 925
                    e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
                    sepa = 1010
                    e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
                    sepa = 1072
                    e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
                    sepa = 1134
                    e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
                Else
                    sepa = 132
                    e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
                    sepa = 650
                    e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
                    sepa = 875
                    e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
                    sepa = 925
                    e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
                    sepa = 1115
                    e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
                End If
            End If
            ' Every row gets the line at offset 1224, and the brush made for this row is disposed
            ' here.
            sepa = 1224
            e.Graphics.DrawLine(Pens.Green, e.Bounds.X + sepa, e.Bounds.Y, e.Bounds.X + sepa, e.Bounds.Y + e.Bounds.Height)
            brush.Dispose()
        End If
        ' Draws the focus rectangle in all cases, including for index -1.
        e.DrawFocusRectangle()
    End Sub

    Private Shared Sub QsortName(ByRef item() As GoodsLog, ByVal left As Integer, ByVal right As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim pivot As String
        If item Is Nothing OrElse item.Length = 0 Then Return
        i = left : j = right
        pivot = item((i + j) / 2).goodsDR("GoodsName").ToString
        Do
            Do While item(i).goodsDR("GoodsName").ToString.CompareTo(pivot) < 0
                i += 1
            Loop
            Do While pivot.CompareTo(item(j).goodsDR("GoodsName").ToString) < 0
                j -= 1
            Loop
            If i >= j Then
                Exit Do
            End If
            QSwap(i, j, item)
            i += 1
            j -= 1
        Loop
        If left < (i - 1) Then
            QsortName(item, left, i - 1)
        End If
        If (j + 1) < right Then
            QsortName(item, j + 1, right)
        End If
    End Sub

    Private Shared Sub QSwap(ByVal i As Integer, ByVal j As Integer, ByRef item() As GoodsLog)
        Dim t As GoodsLog
        t = item(i)
        item(i) = item(j)
        item(j) = t
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        'ソート
        If ListBox1.Items IsNot Nothing AndAlso ListBox1.Items.Count > 0 Then
            ListBox1.Items.Clear()
            ' Toggles this column's bit and drops any others. For example, 0 becomes 1 and 1
            ' becomes 0, while a state of 2 from another column gives Not 2 = -3, and -3 And 1 =
            ' 1.
            searchType = (Not searchType) And 1
            If item1 IsNot Nothing Then
                Array.Sort(item1, New GoodsLogComparerGoodsCode(searchType))
            End If
            ' The key is saved so that the next full load in ShowForm sorts the same way.
            Config.SetSearchType(searchType)
            AddListBox1Items()
            ListBox1.Select()
            ListBox1.Focus()
        End If
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click
        'ソート
        If ListBox1.Items IsNot Nothing AndAlso ListBox1.Items.Count > 0 Then
            ListBox1.Items.Clear()
            ' Same toggle as Label4 with bit 2 (for example, 0 to 2 and 2 to 0), sorting item1
            ' with the section-code comparer.
            searchType = (Not searchType) And 2
            Array.Sort(item1, New GoodsLogComparerSectionCode(searchType))
            Config.SetSearchType(searchType)
            AddListBox1Items()
            ListBox1.Select()
            ListBox1.Focus()
        End If
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        'ソート
        If ListBox1.Items IsNot Nothing AndAlso ListBox1.Items.Count > 0 Then
            ListBox1.Items.Clear()
            ' Same toggle with bit 4; the goods-name comparer sorts item1 only when it exists.
            searchType = (Not searchType) And 4
            If item1 IsNot Nothing Then
                Array.Sort(item1, New GoodsLogComparerGoodsName(searchType))
            End If
            Config.SetSearchType(searchType)
            AddListBox1Items()
            ListBox1.Select()
            ListBox1.Focus()
        End If
    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        'ソート
        If ListBox1.Items IsNot Nothing AndAlso ListBox1.Items.Count > 0 Then
            ListBox1.Items.Clear()
            ' Same toggle with bit 8, using the capacity comparer.
            searchType = (Not searchType) And 8
            Array.Sort(item1, New GoodsLogComparerCapacity(searchType))
            Config.SetSearchType(searchType)
            AddListBox1Items()
            ListBox1.Select()
            ListBox1.Focus()
        End If
    End Sub

    Private Sub Label8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.Click
        'ソート
        If ListBox1.Items IsNot Nothing AndAlso ListBox1.Items.Count > 0 Then
            ListBox1.Items.Clear()
            ' Same toggle with bit 16, using the case-amount comparer.
            searchType = (Not searchType) And 16
            Array.Sort(item1, New GoodsLogComparerCaseAmount(searchType))
            Config.SetSearchType(searchType)
            AddListBox1Items()
            ListBox1.Select()
            ListBox1.Focus()
        End If
    End Sub

    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label13.Click
        'ソート
        If ListBox1.Items IsNot Nothing AndAlso ListBox1.Items.Count > 0 Then
            ListBox1.Items.Clear()
            ' Same toggle with bit 32, using the sales-day comparer, the same one ShowForm applies
            ' after loading.
            searchType = (Not searchType) And 32
            Array.Sort(item1, New GoodsLogComparerSalesDay(searchType))
            Config.SetSearchType(searchType)
            AddListBox1Items()
            ListBox1.Select()
            ListBox1.Focus()
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' The text size is saved and the list is rebuilt straight away from the arrays already
        ' loaded, with no new database reads.
        If CheckBox1.Checked Then
            characterSize = 1
        Else
            characterSize = 0
        End If
        Config.SetCharacterSize1(characterSize)
        ChangeSize()
        ListBox1.Items.Clear()
        AddListBox1Items()
        ListBox1.Select()
        ListBox1.Focus()
    End Sub

    Private Sub ChangeSize()
        ' Goods types 5 and 8 use a two-column header (code and name) at either font size, and
        ' Label3, the previous-info caption, is shrunk to nothing.
        If goodsType = 5 OrElse goodsType = 8 Then
            If characterSize = 0 Then
                ListBox1.Font = New Font(ListBox1.Font.FontFamily, 11.25)
                Label1.Text = vbCrLf + " 商 品 コ ー ド   商    品    名"
                Label1.Location = New Point(12, 23)
                Label3.Size = New Size(0, 0)
                Label4.Text = "商 品 コ ー ド"
                Label4.Location = New Point(20, 38)
                Label5.Text = ""
                Label6.Text = "商     品     名"
                Label6.Location = New Point(156, 38)
                Label7.Text = ""
                Label8.Text = ""
                Label13.Text = ""
            Else
                ListBox1.Font = New Font(ListBox1.Font.FontFamily, 18.0)
                Label1.Text = vbCrLf + " 商 品 コ ー ド   商    品    名"
                Label1.Location = New Point(12, 23)
                Label3.Size = New Size(0, 0)
                Label4.Text = "商 品 コ ー ド"
                Label4.Location = New Point(20, 38)
                Label5.Text = ""
                Label6.Text = "商     品     名"
                Label6.Location = New Point(156, 38)
                Label7.Text = ""
                Label8.Text = ""
                Label13.Text = ""
            End If
        Else
            If characterSize = 0 Then
                ListBox1.Font = New Font(ListBox1.Font.FontFamily, 11.25)
                ' The one-line header spans every column of the small layout, from goods code to
                ' amount, matching the pipe-separated fields built in AddListBox1Items.
                Label1.Text = "商品コード 部門           商    品    名                  容  量   入 数        バラ価格    特      ケース価格   特    売上日   バラ  ケース     金  額"
                Label1.Location = New Point(12, 38)
                If partnerCodeType = 1 Then
                    '得意先
                    Label3.Text = "前回情報" + vbCrLf + "売上日    バラ  ケース     金  額"
                Else
                    '仕入先
                    Label3.Text = "前回情報" + vbCrLf + "仕入日    バラ  ケース     金  額"
                End If
                Label3.Size = New Size(297, 31)
                Label3.Location = New Point(941, 23)
                Label4.Text = "商品コード"
                Label4.Location = New Point(12, 38)
                Label5.Text = "部門"
                Label5.Location = New Point(100, 38)
                Label6.Text = "商    品    名"
                Label6.Location = New Point(220, 38)
                Label7.Text = "容  量"
                Label7.Location = New Point(476, 38)
                Label8.Text = "入 数"
                Label8.Location = New Point(548, 38)
                If partnerCodeType = 1 Then
                    Label13.Text = "売上日"
                Else
                    Label13.Text = "仕入日"
                End If
                Label13.Location = New Point(958, 38)
            Else
                ListBox1.Font = New Font(ListBox1.Font.FontFamily, 18.0)
                ' The large layout splits each item over two lines, so the header also has two
                ' lines: code, capacity, case count and unit price over section, name and case
                ' price.
                Label1.Text = " 商 品 コ ー ド   容  量                                                  入 数           バ    ラ 価 格       特" + vbCrLf + " 部          門   商    品    名                                                          ケ ー ス 価 格       特"
                Label1.Location = New Point(12, 23)
                If partnerCodeType = 1 Then
                    '得意先
                    Label3.Text = "前回情報" + vbCrLf + "売     上     日       バ      ラ" + vbCrLf + "金            額       ケ  ー  ス"
                Else
                    '仕入先
                    Label3.Text = "前回情報" + vbCrLf + "仕     入     日       バ      ラ" + vbCrLf + "金            額       ケ  ー  ス"
                End If
                Label3.Size = New Size(297, 45)
                Label3.Location = New Point(941, 9)
                Label4.Text = "商 品 コ ー ド"
                Label4.Location = New Point(20, 23)
                Label5.Text = "部          門"
                Label5.Location = New Point(20, 38)
                Label6.Text = "商     品     名"
                Label6.Location = New Point(156, 38)
                Label7.Text = "容  量"
                Label7.Location = New Point(156, 23)
                Label8.Text = "入 数"
                Label8.Location = New Point(604, 23)
                If partnerCodeType = 1 Then
                    '得意先
                    Label13.Text = "売     上     日"
                Else
                    '仕入先
                    Label13.Text = "仕     入     日"
                End If
                Label13.Location = New Point(954, 24)
            End If
        End If
    End Sub

    Private Sub AddListBox1Items()
        Dim i As Integer
        Dim ii As Integer

        ' Every line starts with the goods code padded to 10 characters, read back by AddGoods and
        ' DeleteGoods, and ends with one goods type digit, read back by DrawItem. For example,
        ' code 123 gives "       123".
        If characterSize = 0 Then
            If goodsType = 5 OrElse goodsType = 8 Then
                '空瓶
                If item2 IsNot Nothing AndAlso item2.Length > 0 Then
                    For i = 0 To item2.Length - 1
                        ' For types 5 and 8, goodsType itself is appended as the digit, so all
                        ' these rows are coloured by the requested type.
                        ListBox1.Items.Add( _
                            (item2(i).goodsCode.ToString.PadLeft(10) _
                             + "       |" _
                             + MyString.PadRight(item2(i).goodsName, 30) _
                             + goodsType.ToString _
                            ))
                    Next
                End If
            Else
                If item1 IsNot Nothing AndAlso item1.Length > 0 Then
                    For ii = 0 To item1.Length - 1
                        ListBox1.Items.Add(( _
                     item1(ii).goodsDR("GoodsCode").ToString.PadLeft(10) _
                + "|" + item1(ii).goodsDR("SectionCode").ToString.PadLeft(4) _
                + "|" + MyString.PadRight(item1(ii).goodsDR("GoodsName").ToString, 40) _
                + "|" + CType(item1(ii).goodsDR("Capacity"), Double).ToString("#,#").PadLeft(10) _
                + "|" + CType(item1(ii).goodsDR("CaseAmount"), Integer).ToString("#,#").PadLeft(7) _
                + "|" + CType(IIf(item1(ii).price1 <> 0, "\" + item1(ii).price1.ToString("#,0.00"), ""), String).PadLeft(18) _
                + "|" + item1(ii).sp1 _
                + "|" + CType(IIf(item1(ii).price2 <> 0, "\" + item1(ii).price2.ToString("#,0.00"), ""), String).PadLeft(18) _
                + "|" + item1(ii).sp2 _
                + "|" + Me.item1(ii).preInfo _
                + item1(ii).goodsDR("GoodsType").ToString _
               ))
                    Next
                End If
            End If
        Else
            If goodsType = 5 OrElse goodsType = 8 Then
                '空瓶
                If item2 IsNot Nothing AndAlso item2.Length > 0 Then
                    For i = 0 To item2.Length - 1
                        ListBox1.Items.Add( _
                            (item2(i).goodsCode.PadLeft(10) _
                             + "|" + MyString.PadRight(item2(i).goodsName, 30) _
                             + goodsType.ToString _
                            ))
                    Next
                End If
            Else
                If item1 IsNot Nothing AndAlso item1.Length > 0 Then
                    For i = 0 To item1.Length - 1
                        ' The large layout puts vbCrLf inside one item, which is why MeasureItem
                        ' gives these rows double height.
                        ListBox1.Items.Add( _
                     item1(i).goodsDR("GoodsCode").ToString.PadLeft(10) _
                + "|" + CType(item1(i).goodsDR("Capacity"), Double).ToString("#").PadRight(10) _
                + Space(20) _
                + CType(item1(i).goodsDR("CaseAmount"), Integer).ToString("#,#").PadLeft(10) _
                + "|" + CType(IIf(item1(i).price1 <> 0, "\" + item1(i).price1.ToString("#,0.00"), ""), String).PadLeft(18) _
                + "|" + item1(i).sp1 _
                + "|" + Me.item1(i).preInfo1 _
                + "|" + Me.item1(i).preInfo2 _
                + vbCrLf _
                + item1(i).goodsDR("SectionCode").ToString.PadLeft(10) _
                + "|" + MyString.PadRight(item1(i).goodsDR("GoodsName").ToString, 40) _
                + "|" + CType(IIf(item1(i).price2 <> 0, "\" + item1(i).price2.ToString("#,0.00"), ""), String).PadLeft(18) _
                + "|" + item1(i).sp2 _
                + "|" + Me.item1(i).preInfo4 _
                + "|" + Me.item1(i).preInfo3 _
                + item1(i).goodsDR("GoodsType").ToString _
               )
                    Next
                End If
            End If
        End If
    End Sub

    Protected Overrides Sub F7Button_Click()
        '追加しない
    End Sub

    ''' <summary>
    ''' The function keys and the matching button labels lead to the same four actions: add, search,
    ''' print and delete.
    ''' </summary>
    Protected Overrides Sub F1Button_Click()
        AddGoods()
    End Sub

    Protected Overrides Sub F3Button_Click()
        SearchGoods()
    End Sub

    Protected Overrides Sub F6Button_Click()
        PrintAllGoods()
    End Sub

    Protected Overrides Sub F8Button_Click()
        DeleteGoods()
    End Sub

    Protected Overrides Sub F12Button_Click()
        Close()
    End Sub

    Protected Overrides Sub EscapeKeyPress()
        Close()
    End Sub

    Private Sub AddButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButtonLabel.Click
        AddGoods()
    End Sub

    Private Sub ButtonLabel3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel3.Click
        SearchGoods()
    End Sub

    Private Sub DeleteButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButtonLabel.Click
        DeleteGoods()
    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Close()
    End Sub

    Private Sub PrintAllGoodsButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel1.Click
        PrintAllGoods()
    End Sub

    ''' <summary>
    ''' Prints what the list shows, not the underlying arrays, so the current sort order and any
    ''' deleted markers are printed too.
    ''' </summary>
    Private Sub PrintAllGoods()
        If ListBox1.Items.Count > 0 Then
            Dim ans As Integer = MsgBoxForm.ShowBox(Me, "印刷確認", "印刷しますか", "取消", "印刷", "プレビュー", 0, 0)
            ' Only the second and third answers (print and preview) continue; any other answer
            ' does nothing.
            If ans = 2 OrElse ans = 3 Then
                ' Two header lines plus two lines per item; for example, 3 items give an array of
                ' 8 lines.
                Dim lines(ListBox1.Items.Count * 2 + 1 + 1 - 1) As String
                Dim undelines(ListBox1.Items.Count * 2 + 1 + 1 - 1) As Boolean
                lines(0) = "商品コード|部門|          商       品       名          |  容  量  | 入 数 |"
                lines(1) = "          |    |       |    バ  ラ価格    |特|    ケース価格    |特| 売 上 日 |  バラ | ケース|     金  額 |"
                undelines(0) = False
                undelines(1) = True
                For i As Integer = 0 To ListBox1.Items.Count - 1
                    ' Each item is split at character 76. The rest goes on a second line under
                    ' blank code and section columns, and that second line is the one underlined.
                    lines(i * 2 + 2) = MyString.SubString(ListBox1.Items(i).ToString, 0, 76)
                    undelines(i * 2 + 2) = False
                    lines(i * 2 + 3) = "          |    |       |" + MyString.SubString(ListBox1.Items(i).ToString, 76) + "|"
                    undelines(i * 2 + 3) = True
                Next

                '印刷
                Dim vp880 As VP880
                Dim printer As Printer2
                Dim copyNum As Integer

                ' Printing passes a copy count of 1 and preview passes 0.
                copyNum = IIf(ans = 2, 1, 0)

                ' The printer class is chosen by the configured slip printer type, "VP880" or "1"
                ' selecting VP880 and anything else Printer2.
                If Config.GetOutSaleSlipPrinterType = "VP880" OrElse Config.GetOutSaleSlipPrinterType = "1" Then
                    vp880 = New VP880 '20110622
                    vp880.Start4(lines, Me, copyNum, undelines) '20110622
                Else
                    printer = New Printer2()
                    printer.Start4(lines, Me, copyNum, undelines) '20110622
                End If

            End If
        End If
    End Sub

    Private Sub DeleteGoods()
        ' Deleting is allowed only for goodsType 1, and only when the owner form is one of the two
        ' named forms.
        If goodsType = 1 AndAlso Owner IsNot Nothing Then
            '得意先価格マスタ：商品売上　
            If Owner.Name = "PartnerRegisterForm" OrElse Owner.Name = "CustomerPriceMasterForm" Then
                Dim ans As Integer = MsgBoxForm.ShowBox(Me, "削除", "削除しますか？", "取消", "１件削除", "全件削除", 0, 0)
                Dim goodsCode As Double = 0
                ' "All" (answer 3) needs no selection. "One" (answer 2) needs a selected row whose
                ' first 10 characters parse to a positive code and that is not already marked
                ' deleted at characters 11–12.
                If ans = 3 OrElse (ans = 2 _
                                   AndAlso ListBox1.SelectedIndex >= 0 _
                                   AndAlso Double.TryParse(ListBox1.SelectedItem.ToString.Substring(0, 10), goodsCode) _
                                   AndAlso goodsCode > 0 _
                                   AndAlso ListBox1.SelectedItem.ToString.Substring(11, 2) <> "削除") Then
                    Dim slide As Integer = 0
                    If ans = 2 Then
                        If partnerCodeType = 1 Then
                            ' Customers use the customer price table and every other type the
                            ' supplier cost table. Passing -1 instead of a code deletes all of the
                            ' partner's entries.
                            slide = DB.DeleteCustomerPriceItem(storeCode, partnerCode, goodsCode)
                        Else
                            slide = DB.DeleteSupplierCostItem(storeCode, partnerCode, goodsCode)
                        End If
                    Else
                        If partnerCodeType = 1 Then
                            slide = DB.DeleteCustomerPriceItem(storeCode, partnerCode, -1)
                        Else
                            slide = DB.DeleteSupplierCostItem(storeCode, partnerCode, -1)
                        End If
                    End If
                    ' A status of 0 means success. The list is not reloaded; instead the affected
                    ' rows are replaced by "code|削除", and those rows no longer end in a digit.
                    If slide = 0 Then
                        ' Forces the next ShowForm call to reload rather than reuse item1, which
                        ' still holds the deleted rows.
                        deleteFlag = True
                        If ans = 2 Then
                            ListBox1.Items(ListBox1.SelectedIndex) = goodsCode.ToString.PadLeft(10) + "|" + "削除"
                        Else
                            ' Rows already marked are skipped, and every other row keeps only its
                            ' 10-character code before the marker.
                            For i As Integer = 0 To ListBox1.Items.Count - 1
                                If ListBox1.Items(i).ToString.Substring(11, 2) <> "削除" Then
                                    ListBox1.Items(i) = ListBox1.Items(i).ToString.Substring(0, 10) + "|" + "削除"
                                End If
                            Next
                        End If
                    Else
                        ' A failure shows the status code returned by the delete call.
                        MsgBoxForm.ShowBox(Me, "削除", "失敗しました" + vbCrLf + "(" + slide.ToString + ")", "了解", 0, 0)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub AddGoods()
        ' The parse writes straight into the shared goodsCode, so a selected row whose code is not
        ' positive leaves the dialog open.
        If ListBox1.SelectedIndex >= 0 AndAlso Double.TryParse(ListBox1.SelectedItem.ToString.Substring(0, 10), goodsCode) AndAlso goodsCode > 0 Then
            DoInputTegata()
        End If
    End Sub

    Private Sub SearchGoods()
        Dim statusC As Integer
        statusC = SearchGoodsForm.ShowForm(Me, goodsCode, -1)
        ' Continues only when the search form returns 0 and a positive code.
        If statusC = 0 AndAlso goodsCode > 0 Then
            DoInputTegata()
        End If
    End Sub

    Private Sub DoInputTegata()
        Dim goodsDR As DataRow = Nothing
        ' The goods row is read again, so the special date step depends on the item's current
        ' GoodsType and name.
        Dim statusB As Integer = DB.GetGoodsInfo(goodsCode.ToString, True, goodsDR)
        If statusB = 0 AndAlso goodsDR IsNot Nothing Then
            Dim goodsType As Integer = 0
            Dim goodsName As String = Nothing
            ' Type 8 goods whose name contains "手形" need a date from SelectDateForm before being
            ' accepted; all other goods are accepted at once with okFlag 1.
            If Not goodsDR("GoodsType") Is DBNull.Value AndAlso Integer.TryParse(goodsDR("GoodsType").ToString, goodsType) AndAlso goodsType = 8 Then
                goodsName = goodsDR("GoodsName").ToString
                If goodsName.IndexOf("手形") >= 0 Then '20130419
                    '手形の日付選択
                    Dim tegata As Integer = SelectDateForm.ShowForm(Me, tegataDay)
                    ' A result of 0 accepts the goods. Anything else sets okFlag to -2, which
                    ' keeps this dialog open for another choice.
                    If tegata = 0 Then
                        okFlag = 1
                    Else
                        okFlag = -2
                    End If
                Else
                    okFlag = 1
                End If
            Else
                okFlag = 1
            End If
        End If
        ' The dialog closes unless okFlag is -2. This includes the case where GetGoodsInfo failed,
        ' in which okFlag keeps its previous value.
        If Not okFlag = -2 Then
            Close()
        End If
    End Sub

    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            ' Enter accepts the selected row only while shiftFlag is not set.
            If Not shiftFlag Then
                AddGoods()
            End If
        ElseIf e.KeyChar = Chr(Keys.Escape) Then
            Close()
        End If
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        ' A double-click works the same as Enter or the add button.
        AddGoods()
    End Sub
End Class
