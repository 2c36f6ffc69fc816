' Computes, for one store and one goods code, the stock as of a given date and, when a second date
' is given, the supplied and sold quantities between the two dates. All data comes from DataSets
' and DataViews held in shared fields of DB. The stock master row supplies the starting stock, the
' forced-input date and the forced-input count. Slip and receipt rows dated after stockDay are
' then summed so their movements can be undone from that stock. A second pass sums the same
' sources over the range after preStockDay up to stockDay into preSupply and preSold.
Imports System.Data.OleDb
Imports Microsoft.Win32

Partial Public Class DB

    '-----------------------------------------------------------------------
    '機能：在庫数取得
    '
    '引数：storeCode     :店舗                   (INPUT)
    '      goodsCode     :商品コード             (INPUT)
    '      stockDay      :指定日時               (INPUT)
    '      calcStock     :計算在庫数             (OUTPUT)
    '      stockInputDay :在庫強制入力日         (OUTPUT)
    '      stockInputDayStock :在庫強制入力在庫数(OUTPUT)
    ' 
    '返り値：0=正常、0以外=エラー
    '-----------------------------------------------------------------------
    Public Overloads Shared Function GetStock121( _
                                ByVal storeCode As Integer, _
                                ByVal goodsCode As Double, _
                                ByVal stockDay As DateTime, _
                                ByRef calcStock As Double, _
                                ByRef stockInputDay As DateTime, _
                                ByRef stockInputDayStock As Double, _
                                ByVal preStockDay As DateTime, _
                                ByRef preSupply As Double, _
                                ByRef preSold As Double _
                            ) As Integer

        ' The whole calculation runs inside this lock because it reassigns RowFilter on shared
        ' DataViews and then enumerates them. If two callers interleaved, each could enumerate
        ' rows filtered for the other's store, goods or date. Each filter stays on its view after
        ' the function returns.
        SyncLock syncObject

            ' Return code: it stays -1 when objFlg is not 0 and nothing is read, becomes 0 only
            ' when every pass in the Try block finishes, and becomes 13073 when any exception is
            ' caught.
            Dim blockKind As Integer = -1  '結果保存変数初期化

            ' Rows come back sorted by GoodsCode, and only element 0 is read. If several master
            ' rows match, only the first one counts.
            Dim rowStockMaster() As DataRow         '在庫マスター行配列

            ' Holds single units from supply-slip rows dated after stockDay; it is subtracted from
            ' the master stock. Case quantities are added as cases times case size, so everything
            ' here is in units.
            Dim outstock As Double      '出庫数
            ' Holds single units from outstore slips and from both receipt sources dated after
            ' stockDay; it is added back to the master stock.
            Dim instock As Double       '入庫数

            ' Despite its name, this holds a quantity total, not an amount of money. Only the Case
            ' 2 branches use it, and each of them resets it to 0 before summing.
            Dim totalPrice As Double    '合計金額

            ' Receives each parsed quantity. Integer.TryParse writes 0 when the cell text is not a
            ' whole number, so an unparsable cell adds nothing to any total.
            Dim Qty As Integer          '数量
            ' Case size for the current row. It is reset to 1 before each row, so a case row with
            ' no CaseAmount counts each case as one unit.
            Dim CaseMax As Integer      'ケース入数

            ' Each mode picks how one source is summed. Value 1 filters the shared DataView and
            ' loops over its rows; value 2 uses Compute and Select on the "JoinSlip" table of the
            ' matching DataSet. mode1 to mode4 drive the after-stockDay pass and mode5 to mode8
            ' drive the range pass.
            Dim mode1 As Integer
            Dim mode2 As Integer
            Dim mode3 As Integer
            Dim mode4 As Integer
            Dim mode5 As Integer
            Dim mode6 As Integer
            Dim mode7 As Integer
            Dim mode8 As Integer

            ' The outputs are cleared first, so the caller gets 0 and an empty date when objFlg is
            ' not 0, when no master row matches, or when a cell is null. preSupply and preSold are
            ' not cleared here; they are reset only inside the preStockDay branch, so otherwise
            ' they return the values the caller passed in.
            calcStock = 0                            '計算在庫数
            stockInputDay = New DateTime()           '強制入力日
            stockInputDayStock = 0                   '強制入力在庫数

            outstock = 0 '出庫数
            instock = 0 '入庫数

            Qty = 0
            totalPrice = 0   '合計金額

            CaseMax = 0

            ' objFlg is a shared field. When it is not 0, no table is touched and the function
            ' returns -1 with the outputs still at their cleared values.
            If objFlg = 0 Then
                Try
                    '<商品マスタから指定店舗の、指定商品に関する在庫の情報を取り出す>

                    '在庫マスタから行配列取得
                    rowStockMaster = _stockDataSet.Tables("StockMaster").Select( _
                                            "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "'", _
                                            "GoodsCode ASC")

                    ' When no master row matches, calcStock stays 0 and the slip passes still run.
                    ' The result is then only the net movement: for example, 5 units in and 2
                    ' units out after stockDay give 3.
                    If Not (rowStockMaster Is Nothing) AndAlso 0 < rowStockMaster.Length() Then  '該当する行が存在

                        '現在庫数＝在庫マスター.在庫数
                        If Not (rowStockMaster(0)("Stock") Is DBNull.Value) Then
                            ' The stock cell is converted through its text. Text that does not
                            ' parse leaves calcStock at 0, because Double.TryParse writes 0 on
                            ' failure.
                            Double.TryParse(rowStockMaster(0)("Stock").ToString(), calcStock)
                        End If

                        '在庫強制入力日
                        If Not (rowStockMaster(0)("ModifyDay") Is DBNull.Value) Then
                            ' A failed parse writes DateTime.MinValue, the same value as New
                            ' DateTime(). The caller therefore sees an unparsable ModifyDay and a
                            ' null one as the same empty date.
                            DateTime.TryParse(rowStockMaster(0)("ModifyDay").ToString(), stockInputDay)
                        End If

                        '在庫強制入力在庫数
                        If Not (rowStockMaster(0)("InputStock") Is DBNull.Value) Then
                            ' The forced-input count is only passed back to the caller; nothing
                            ' below uses it in the stock calculation.
                            Double.TryParse(rowStockMaster(0)("InputStock").ToString(), stockInputDayStock)
                        End If

                    End If

                    '指定日時が無効値の場合は、在庫数計算をしない
                    If Not (stockDay = New DateTime()) Then

                        '処理種別設定
                        mode1 = 1   '販売伝票集計（出庫伝票を集計）
                        ' Together with mode1 on the line above, every mode is set to 1 here, so
                        ' each Select Case below takes the DataView-based Case 1 branch.
                        mode2 = 1   '返品伝票集計（入庫伝票を集計）
                        mode3 = 1   '商品受領書集計（入庫伝票を集計）
                        mode4 = 1   '仕入返品伝票集計（出庫伝票を集計）
                        mode5 = 1   '売上伝票集計（出庫伝票を集計）
                        mode6 = 1   '売上返品伝票集計（入庫伝票を集計）
                        mode7 = 1   '受領書集計（入庫伝票を集計）
                        mode8 = 1   '受領返品伝票集計（出庫伝票を集計）

                        '-----------------------------------------------------------------------------------
                        '仕入伝票から
                        If Not (_supplySlipDataSet Is Nothing) Then
                            ' The check is on the DataSet field, while Case 1 works on the related
                            ' DataView field. When the DataSet is Nothing, this source adds
                            ' nothing to outstock.
                            Select Case mode1
                                Case 1

                                    '-- 処理1 ------------------------------------------------------------
                                    '商品数
                                    _supplySlipRDataView.RowFilter = "GoodsCode='" & goodsCode & _
                                                                        "' AND GoodsQuantity>'0' AND SlipDateTime>'" & stockDay & _
                                                                        "' AND StoreCode='" & storeCode & "'"

                                    ' The filter keeps rows for this goods code and store with
                                    ' SlipDateTime strictly after stockDay and GoodsQuantity above
                                    ' '0'. A row stamped exactly at stockDay is not counted in
                                    ' this pass. Each kept row's loose quantity is added to
                                    ' outstock.
                                    For Each rowItem As DataRowView In _supplySlipRDataView
                                        If Not (rowItem("GoodsQuantity") Is DBNull.Value) Then
                                            Qty = 0
                                            Integer.TryParse(rowItem("GoodsQuantity").ToString(), Qty)
                                            outstock += Qty
                                        End If
                                    Next

                                    'ケース数x入数
                                    _supplySlipRDataView.RowFilter = "GoodsCode='" & goodsCode & _
                                                                        "' AND GoodsCaseQuantity>'0' AND SlipDateTime>'" & stockDay & _
                                                                        "' AND StoreCode='" & storeCode & "'"
                                    ' Reassigning RowFilter replaces the loose-quantity filter, so
                                    ' this loop sees only rows with a case quantity. A row with
                                    ' both columns filled is counted once in each loop, once per
                                    ' column.
                                    For Each rowItem As DataRowView In _supplySlipRDataView
                                        If Not (rowItem("GoodsCaseQuantity") Is DBNull.Value) Then
                                            Qty = 0
                                            Integer.TryParse(rowItem("GoodsCaseQuantity").ToString(), Qty)
                                            CaseMax = 1
                                            If Not (rowItem("CaseAmount") Is DBNull.Value) Then
                                                Integer.TryParse(rowItem("CaseAmount").ToString(), CaseMax)
                                            End If
                                            ' Example: 3 cases with CaseAmount 12 add 36 units;
                                            ' the same row with a null CaseAmount adds 3. Both
                                            ' operands are Integer, so a product beyond the
                                            ' Integer range raises OverflowException, and the
                                            ' Catch turns it into 13073.
                                            outstock += (Qty * CaseMax)
                                        End If
                                    Next

                                ' Gives the same total as Case 1 without touching the shared view.
                                ' Compute sums the loose quantities and Select fetches the case
                                ' rows, both filtered on the "JoinSlip" table.
                                Case 2

                                    '-- 処理2 ------------------------------------------------------------
                                    '売上商品数
                                    totalPrice = 0
                                    ' Compute returns DBNull when no row matches. Its text is
                                    ' empty, so TryParse leaves totalPrice at 0 rather than
                                    ' failing.
                                    Double.TryParse(_supplySlipDataSet.Tables("JoinSlip").Compute("SUM(GoodsQuantity)", _
                                                                                "GoodsCode='" & goodsCode & _
                                                                                "' AND GoodsQuantity>'0' AND SlipDateTime>'" & stockDay & _
                                                                                "' AND StoreCode='" & storeCode & "'").ToString(), totalPrice)

                                    '売上ケース数x入数
                                    Dim rowSlip() As DataRow = _supplySlipDataSet.Tables("JoinSlip").Select( _
                                                                                    "GoodsCode='" & goodsCode & _
                                                                                    "' AND GoodsCaseQuantity>'0' AND SlipDateTime>'" & stockDay & _
                                                                                    "' AND StoreCode='" & storeCode & "'")
                                    ' The case rows are multiplied out into the same running total
                                    ' as the loose quantities, using the same default of 1 for a
                                    ' missing CaseAmount.
                                    If Not (rowSlip Is Nothing) AndAlso 0 < rowSlip.Length() Then
                                        For itemCount As Integer = 0 To rowSlip.Length() - 1
                                            If Not (rowSlip(itemCount)("GoodsCaseQuantity") Is DBNull.Value) Then
                                                Qty = 0
                                                Integer.TryParse(rowSlip(itemCount)("GoodsCaseQuantity").ToString(), Qty)
                                                CaseMax = 1
                                                If Not (rowSlip(itemCount)("CaseAmount") Is DBNull.Value) Then
                                                    Integer.TryParse(rowSlip(itemCount)("CaseAmount").ToString(), CaseMax)
                                                End If
                                                totalPrice += (Qty * CaseMax)
                                            End If
                                        Next
                                    End If
                                    ' Loose units plus case units for this source, added to
                                    ' outstock in one step.
                                    outstock += totalPrice 'mode1処理

                            End Select
                        End If
                        '-----------------------------------------------------------------------------------

                        '-----------------------------------------------------------------------------------
                        '出庫伝票から
                        If Not (_outstoreSlipDataSet Is Nothing) Then
                            Select Case mode2
                                Case 1

                                    '-- 処理1 ------------------------------------------------------------
                                    '返品商品数
                                    _outstoreSlipRDataView.RowFilter = "GoodsCode='" & goodsCode & _
                                                                        "' AND GoodsQuantity>'0' AND SlipDateTime>'" & stockDay & _
                                                                        "' AND StoreCode='" & storeCode & "'"
                                    ' This uses the same filter shape as the supply-slip pass, but
                                    ' on the outstore view, and the quantities go to instock. They
                                    ' are added back to the master stock instead of being
                                    ' subtracted.
                                    For Each rowItem As DataRowView In _outstoreSlipRDataView
                                        If Not (rowItem("GoodsQuantity") Is DBNull.Value) Then
                                            Qty = 0
                                            Integer.TryParse(rowItem("GoodsQuantity").ToString(), Qty)
                                            instock += Qty
                                        End If
                                    Next

                                    '返品ケース数x入数
                                    _outstoreSlipRDataView.RowFilter = "GoodsCode='" & goodsCode & _
                                                                        "' AND GoodsCaseQuantity>'0' AND SlipDateTime>'" & stockDay & _
                                                                        "' AND StoreCode='" & storeCode & "'"

                                    ' Outstore case rows are converted to units as cases times
                                    ' CaseAmount (default 1). For example, 2 cases of 6 add 12
                                    ' units to instock.
                                    For Each rowItem As DataRowView In _outstoreSlipRDataView
                                        If Not (rowItem("GoodsCaseQuantity") Is DBNull.Value) Then
                                            Qty = 0
                                            Integer.TryParse(rowItem("GoodsCaseQuantity").ToString(), Qty)
                                            CaseMax = 1
                                            If Not (rowItem("CaseAmount") Is DBNull.Value) Then
                                                Integer.TryParse(rowItem("CaseAmount").ToString(), CaseMax)
                                            End If
                                            instock += (Qty * CaseMax)
                                        End If
                                    Next

                                ' This mirrors Case 2 of the supply-slip pass on the outstore
                                ' "JoinSlip" table. The total is added to instock.
                                Case 2

                                    '-- 処理2 ------------------------------------------------------------
                                    '仕入返品商品数
                                    totalPrice = 0
                                    ' When no outstore row matches, the empty DBNull text from
                                    ' Compute leaves totalPrice at 0.
                                    Double.TryParse(_outstoreSlipDataSet.Tables("JoinSlip").Compute("SUM(GoodsQuantity)", _
                                                                                "GoodsCode='" & goodsCode & _
                                                                                "' AND GoodsQuantity>'0' AND SlipDateTime>'" & stockDay & _
                                                                                "' AND StoreCode='" & storeCode & "'").ToString(), totalPrice)

                                    '仕入返品ケース数x入数
                                    Dim rowSlip() As DataRow = _outstoreSlipDataSet.Tables("JoinSlip").Select( _
                                                                                "GoodsCode='" & goodsCode & _
                                                                                "' AND GoodsCaseQuantity>'0' AND SlipDateTime>'" & stockDay & _
                                                                                "' AND StoreCode='" & storeCode & "'")

                                    If Not (rowSlip Is Nothing) AndAlso 0 < rowSlip.Length() Then
                                        For itemCount As Integer = 0 To rowSlip.Length() - 1
                                            If Not (rowSlip(itemCount)("GoodsCaseQuantity") Is DBNull.Value) Then
                                                Qty = 0
                                                Integer.TryParse(rowSlip(itemCount)("GoodsCaseQuantity").ToString(), Qty)
                                                CaseMax = 1
                                                If Not (rowSlip(itemCount)("CaseAmount") Is DBNull.Value) Then
                                                    Integer.TryParse(rowSlip(itemCount)("CaseAmount").ToString(), CaseMax)
                                                End If
                                                totalPrice += (Qty * CaseMax)
                                            End If
                                        Next
                                    End If
                                    ' Loose units plus case units from outstore slips, added to
                                    ' instock.
                                    instock += totalPrice 'mode2処理

                            End Select
                        End If
                        '-----------------------------------------------------------------------------------

                        '-----------------------------------------------------------------------------------
                        '受領書（チェックあり）（入庫伝票）から
                        If Not (_receiptSlipSumCheckedDataSet Is Nothing) Then
                            Select Case mode3
                                Case 1

                                    '-- 処理1 ------------------------------------------------------------
                                    '受領書商品数
                                    _receiptSlipSumCheckedRDataView.RowFilter = "GoodsCode='" & goodsCode & _
                                                                        "' AND ReceiptDateTime>'" & stockDay & _
                                                                        "' AND StoreCode='" & storeCode & "'"

                                    ' Checked receipts are filtered on ReceiptDateTime, with no
                                    ' quantity condition and no case column. Every matching row's
                                    ' GoodsQuantity is added as single units, including zero or
                                    ' negative values as they stand.
                                    For Each rowItem As DataRowView In _receiptSlipSumCheckedRDataView
                                        If Not (rowItem("GoodsQuantity") Is DBNull.Value) Then
                                            Qty = 0
                                            Integer.TryParse(rowItem("GoodsQuantity").ToString(), Qty)
                                            instock += Qty
                                        End If
                                    Next

                                ' This branch sums the checked receipts with Compute instead of
                                ' looping over the view.
                                Case 2

                                    '-- 処理2 ------------------------------------------------------------
                                    '受領書商品数
                                    totalPrice = 0
                                    ' Compute runs on the view's underlying table with its own
                                    ' filter expression, so the RowFilter set on the view does not
                                    ' affect this sum.
                                    Double.TryParse(_receiptSlipSumCheckedRDataView.Table.Compute("SUM(GoodsQuantity)", _
                                            "GoodsCode='" & goodsCode & _
                                            "' AND ReceiptDateTime>'" & stockDay & _
                                            "' AND StoreCode='" & storeCode & "'").ToString(), totalPrice)

                                    ' The checked-receipt total is added to instock, like the
                                    ' view-based branch.
                                    instock += totalPrice 'mode3処理

                            End Select
                        End If
                        '-----------------------------------------------------------------------------------

                        '-----------------------------------------------------------------------------------
                        '受領書（チェック無し）（入庫伝票）から
                        If Not (_receiptSlipSumUncheckedDataSet Is Nothing) Then
                            Select Case mode4
                                ' Unchecked receipts are handled exactly like the checked ones, on
                                ' their own view, and their units also go to instock.
                                Case 1

                                    '-- 処理1 ------------------------------------------------------------
                                    '返品商品数
                                    _receiptSlipSumUncheckedRDataView.RowFilter = "GoodsCode='" & goodsCode & _
                                                                        "' AND ReceiptDateTime>'" & stockDay & _
                                                                        "' AND StoreCode='" & storeCode & "'"

                                    ' Each unchecked receipt row after stockDay adds its
                                    ' GoodsQuantity to instock. A null quantity is skipped, and
                                    ' text that does not parse adds 0.
                                    For Each rowItem As DataRowView In _receiptSlipSumUncheckedRDataView
                                        If Not (rowItem("GoodsQuantity") Is DBNull.Value) Then
                                            Qty = 0
                                            Integer.TryParse(rowItem("GoodsQuantity").ToString(), Qty)
                                            instock += Qty
                                        End If
                                    Next

                                ' This branch uses Compute on the unchecked "JoinSlip" table with
                                ' the same ReceiptDateTime filter.
                                Case 2

                                    '-- 処理2 ------------------------------------------------------------
                                    '返品商品数
                                    totalPrice = 0
                                    Double.TryParse(_receiptSlipSumUncheckedDataSet.Tables("JoinSlip").Compute("SUM(GoodsQuantity)", _
                                                                                "GoodsCode='" & goodsCode & _
                                                                                "' AND ReceiptDateTime>'" & stockDay & _
                                                                                "' AND StoreCode='" & storeCode & "'").ToString(), totalPrice)

                                    ' The unchecked-receipt total is added to instock. The stock
                                    ' line that follows uses the totals from all four sources.
                                    instock += totalPrice 'mode4処理

                            End Select
                        End If
                        '-----------------------------------------------------------------------------------

                        '計算在庫数＝ 入庫－出庫＋在庫数
                        calcStock = calcStock - outstock + instock

                        '<自前集計在庫数を計算>
                        '最終在庫日付<>空日付の場合
                        If Not (preStockDay = New DateTime()) Then

                            ' At this point calcStock is the master stock with every movement
                            ' after stockDay undone. For example, master 100, outstock 30 and
                            ' instock 12 give 100 - 30 + 12 = 82. The range pass runs only when
                            ' preStockDay is not empty, and only then are preSupply and preSold
                            ' cleared before summing.
                            preSupply = 0
                            preSold = 0

                            '-----------------------------------------------------------------------------------
                            '仕入伝票から売上と返品を取り出し集計
                            If Not (_supplySlipDataSet Is Nothing) Then
                                Select Case mode5
                                    Case 1

                                        '-- 処理1 ------------------------------------------------------------
                                        '商品数
                                        _supplySlipRDataView.RowFilter = "GoodsCode='" & goodsCode & _
                                                        "' AND GoodsQuantity>'0' AND SlipDateTime>'" & preStockDay & _
                                                        "' AND SlipDateTime<='" & stockDay & _
                                                        "' AND StoreCode='" & storeCode & "'"

                                        ' Range filters are half-open: rows after preStockDay up
                                        ' to and including stockDay count. A row stamped exactly
                                        ' at stockDay lands in preSupply here although the first
                                        ' pass left it out of outstock. Supply-slip loose units go
                                        ' to preSupply.
                                        For Each rowItem As DataRowView In _supplySlipRDataView
                                            If Not (rowItem("GoodsQuantity") Is DBNull.Value) Then
                                                Qty = 0
                                                Integer.TryParse(rowItem("GoodsQuantity").ToString(), Qty)
                                                preSupply = preSupply + Qty
                                            End If
                                        Next

                                        'ケース数x入数
                                        _supplySlipRDataView.RowFilter = "GoodsCode='" & goodsCode & _
                                                            "' AND GoodsCaseQuantity>'0' AND SlipDateTime>'" & preStockDay & _
                                                            "' AND SlipDateTime<='" & stockDay & _
                                                            "' AND StoreCode='" & storeCode & "'"

                                        ' Supply-slip case rows in the range add cases times
                                        ' CaseAmount to preSupply. For example, 4 cases with no
                                        ' CaseAmount add 4.
                                        For Each rowItem As DataRowView In _supplySlipRDataView
                                            If Not (rowItem("GoodsCaseQuantity") Is DBNull.Value) Then
                                                Qty = 0
                                                Integer.TryParse(rowItem("GoodsCaseQuantity").ToString(), Qty)
                                                CaseMax = 1
                                                If Not (rowItem("CaseAmount") Is DBNull.Value) Then
                                                    Integer.TryParse(rowItem("CaseAmount").ToString(), CaseMax)
                                                End If
                                                preSupply = preSupply + (Qty * CaseMax)
                                            End If
                                        Next

                                    ' This mirrors the range filter on the supply "JoinSlip"
                                    ' table, using Compute for loose quantities and Select for
                                    ' case rows.
                                    Case 2

                                        '-- 処理2 ------------------------------------------------------------
                                        '商品数
                                        totalPrice = 0
                                        ' When no row falls in the range, the DBNull text from
                                        ' Compute leaves totalPrice at 0.
                                        Double.TryParse(_supplySlipDataSet.Tables("JoinSlip").Compute("SUM(GoodsQuantity)", _
                                                    "GoodsCode='" & goodsCode & _
                                                    "' AND SlipDateTime>'" & preStockDay & _
                                                    "' AND SlipDateTime<='" & stockDay & _
                                                    "' AND StoreCode='" & storeCode & "'").ToString(), totalPrice)

                                        'ケース数x入数
                                        Dim rowSlip() As DataRow = _supplySlipDataSet.Tables("JoinSlip").Select( _
                                                    "GoodsCode='" & goodsCode & _
                                                    "' AND GoodsCaseQuantity>'0' AND SlipDateTime>'" & preStockDay & _
                                                    "' AND SlipDateTime<='" & stockDay & _
                                                    "' AND StoreCode='" & storeCode & "'")
                                        ' Case rows in the range are multiplied out into the same
                                        ' total before it is added to preSupply.
                                        If Not (rowSlip Is Nothing) AndAlso 0 < rowSlip.Length() Then
                                            For itemCount As Integer = 0 To rowSlip.Length() - 1
                                                If Not (rowSlip(itemCount)("GoodsCaseQuantity") Is DBNull.Value) Then
                                                    Qty = 0
                                                    Integer.TryParse(rowSlip(itemCount)("GoodsCaseQuantity").ToString(), Qty)
                                                    CaseMax = 1
                                                    If Not (rowSlip(itemCount)("CaseAmount") Is DBNull.Value) Then
                                                        Integer.TryParse(rowSlip(itemCount)("CaseAmount").ToString(), CaseMax)
                                                    End If
                                                    totalPrice += (Qty * CaseMax)
                                                End If
                                            Next
                                        End If
                                        ' Supply-slip units in the range, loose plus case, are
                                        ' added to preSupply.
                                        preSupply = preSupply + totalPrice 'mode5処理

                                End Select
                            End If
                            '-----------------------------------------------------------------------------------

                            '-----------------------------------------------------------------------------------
                            '出庫伝票から売上と返品を取り出し集計
                            If Not (_outstoreSlipDataSet Is Nothing) Then
                                ' From here on, every range total goes to preSold. This includes
                                ' outstore slips and both receipt sources, which the first pass
                                ' added to instock.
                                Select Case mode6

                                    Case 1
                                        '-- 処理1 ------------------------------------------------------------
                                        '商品数
                                        _outstoreSlipRDataView.RowFilter = "GoodsCode='" & goodsCode & _
                                                        "' AND GoodsQuantity>'0' AND SlipDateTime>'" & preStockDay & _
                                                        "' AND SlipDateTime<='" & stockDay & _
                                                        "' AND StoreCode='" & storeCode & "'"

                                        ' Outstore loose quantities dated after preStockDay and up
                                        ' to stockDay are added to preSold.
                                        For Each rowItem As DataRowView In _outstoreSlipRDataView
                                            If Not (rowItem("GoodsQuantity") Is DBNull.Value) Then
                                                Qty = 0
                                                Integer.TryParse(rowItem("GoodsQuantity").ToString(), Qty)
                                                preSold = preSold + Qty
                                            End If
                                        Next

                                        'ケース数x入数
                                        _outstoreSlipRDataView.RowFilter = "GoodsCode='" & goodsCode & _
                                                            "' AND GoodsCaseQuantity>'0' AND SlipDateTime>'" & preStockDay & _
                                                            "' AND SlipDateTime<='" & stockDay & _
                                                            "' AND StoreCode='" & storeCode & "'"

                                        ' Outstore case rows in the range add cases times
                                        ' CaseAmount to preSold. For example, 2 cases of 10 add
                                        ' 20.
                                        For Each rowItem As DataRowView In _outstoreSlipRDataView
                                            If Not (rowItem("GoodsCaseQuantity") Is DBNull.Value) Then
                                                Qty = 0
                                                Integer.TryParse(rowItem("GoodsCaseQuantity").ToString(), Qty)
                                                CaseMax = 1
                                                If Not (rowItem("CaseAmount") Is DBNull.Value) Then
                                                    Integer.TryParse(rowItem("CaseAmount").ToString(), CaseMax)
                                                End If
                                                preSold = preSold + (Qty * CaseMax)
                                            End If
                                        Next

                                    ' This mirrors the range sum on the outstore "JoinSlip" table.
                                    Case 2

                                        '-- 処理2 ------------------------------------------------------------
                                        '商品数
                                        totalPrice = 0
                                        ' When no outstore row falls in the range, the DBNull text
                                        ' from Compute leaves totalPrice at 0.
                                        Double.TryParse(_outstoreSlipDataSet.Tables("JoinSlip").Compute("SUM(GoodsQuantity)", _
                                                    "GoodsCode='" & goodsCode & _
                                                    "' AND SlipDateTime>'" & preStockDay & _
                                                    "' AND SlipDateTime<='" & stockDay & _
                                                    "' AND StoreCode='" & storeCode & "'").ToString(), totalPrice)

                                        'ケース数x入数
                                        Dim rowSlip() As DataRow = _outstoreSlipDataSet.Tables("JoinSlip").Select( _
                                                    "GoodsCode='" & goodsCode & _
                                                    "' AND GoodsCaseQuantity>'0' AND SlipDateTime>'" & preStockDay & _
                                                    "' AND SlipDateTime<='" & stockDay & _
                                                    "' AND StoreCode='" & storeCode & "'")
                                        ' Outstore case rows in the range are multiplied out into
                                        ' the same total before it is added to preSold.
                                        If Not (rowSlip Is Nothing) AndAlso 0 < rowSlip.Length() Then
                                            For itemCount As Integer = 0 To rowSlip.Length() - 1
                                                If Not (rowSlip(itemCount)("GoodsCaseQuantity") Is DBNull.Value) Then
                                                    Qty = 0
                                                    Integer.TryParse(rowSlip(itemCount)("GoodsCaseQuantity").ToString(), Qty)
                                                    CaseMax = 1
                                                    If Not (rowSlip(itemCount)("CaseAmount") Is DBNull.Value) Then
                                                        Integer.TryParse(rowSlip(itemCount)("CaseAmount").ToString(), CaseMax)
                                                    End If
                                                    totalPrice += (Qty * CaseMax)
                                                End If
                                            Next
                                        End If
                                        ' Outstore units in the range, loose plus case, are added
                                        ' to preSold.
                                        preSold = preSold + totalPrice 'mode6処理

                                End Select
                            End If
                            '-----------------------------------------------------------------------------------

                            '-----------------------------------------------------------------------------------
                            '受領書（チェックあり）（入庫伝票）から
                            If Not (_receiptSlipSumCheckedDataSet Is Nothing) Then
                                Select Case mode7
                                    ' Checked receipts in the range count loose GoodsQuantity only
                                    ' and add it to preSold, with the same half-open
                                    ' ReceiptDateTime bounds.
                                    Case 1
                                        '-- 処理1 ------------------------------------------------------------
                                        '受領書商品数
                                        _receiptSlipSumCheckedRDataView.RowFilter = "GoodsCode='" & goodsCode & _
                                                        "' AND ReceiptDateTime>'" & preStockDay & _
                                                        "' AND ReceiptDateTime<='" & stockDay & _
                                                        "' AND StoreCode='" & storeCode & "'"

                                        ' Each checked receipt row in the range adds its quantity
                                        ' to preSold. Null cells are skipped, and text that does
                                        ' not parse adds 0.
                                        For Each rowItem As DataRowView In _receiptSlipSumCheckedRDataView
                                            If Not (rowItem("GoodsQuantity") Is DBNull.Value) Then
                                                Qty = 0
                                                Integer.TryParse(rowItem("GoodsQuantity").ToString(), Qty)
                                                preSold = preSold + Qty
                                            End If
                                        Next

                                    ' Here the checked-receipt range sum comes from Compute on the
                                    ' DataSet's "JoinSlip" table rather than from the view.
                                    Case 2

                                        '-- 処理2 ------------------------------------------------------------
                                        '受領書商品数
                                        totalPrice = 0
                                        ' When no checked receipt falls in the range, the DBNull
                                        ' text from Compute leaves totalPrice at 0.
                                        Double.TryParse(_receiptSlipSumCheckedDataSet.Tables("JoinSlip").Compute("SUM(GoodsQuantity)", _
                                                    "GoodsCode='" & goodsCode & _
                                                    "' AND ReceiptDateTime>'" & preStockDay & _
                                                    "' AND ReceiptDateTime<='" & stockDay & _
                                                    "' AND StoreCode='" & storeCode & "'").ToString(), totalPrice)

                                        ' The checked-receipt range total is added to preSold.
                                        preSold = preSold + totalPrice 'mode7処理

                                End Select
                            End If
                            '-----------------------------------------------------------------------------------

                            '-----------------------------------------------------------------------------------
                            '受領書（チェック無し）（入庫伝票）から
                            If Not (_receiptSlipSumUncheckedDataSet Is Nothing) Then
                                Select Case mode8

                                    ' Unchecked receipts in the range are summed the same way as
                                    ' the checked ones and also go to preSold.
                                    Case 1
                                        '-- 処理1 ------------------------------------------------------------
                                        '返品商品数
                                        _receiptSlipSumUncheckedRDataView.RowFilter = "GoodsCode='" & goodsCode & _
                                                        "' AND ReceiptDateTime>'" & preStockDay & _
                                                        "' AND ReceiptDateTime<='" & stockDay & _
                                                        "' AND StoreCode='" & storeCode & "'"

                                        ' Each unchecked receipt row in the range adds its
                                        ' GoodsQuantity to preSold. A null cell is skipped.
                                        For Each rowItem As DataRowView In _receiptSlipSumUncheckedRDataView
                                            If Not (rowItem("GoodsQuantity") Is DBNull.Value) Then
                                                Qty = 0
                                                Integer.TryParse(rowItem("GoodsQuantity").ToString(), Qty)
                                                preSold = preSold + Qty
                                            End If
                                        Next

                                    ' Here the unchecked-receipt range sum comes from Compute on
                                    ' its "JoinSlip" table.
                                    Case 2

                                        '-- 処理2 ------------------------------------------------------------
                                        '返品商品数
                                        totalPrice = 0
                                        ' When no unchecked receipt falls in the range, the DBNull
                                        ' text from Compute leaves totalPrice at 0.
                                        Double.TryParse(_receiptSlipSumUncheckedDataSet.Tables("JoinSlip").Compute("SUM(GoodsQuantity)", _
                                                    "GoodsCode='" & goodsCode & _
                                                    "' AND ReceiptDateTime>'" & preStockDay & _
                                                    "' AND ReceiptDateTime<='" & stockDay & _
                                                    "' AND StoreCode='" & storeCode & "'").ToString(), totalPrice)

                                        ' The unchecked-receipt range total is added to preSold,
                                        ' which completes the range pass.
                                        preSold = preSold + totalPrice 'mode8処理

                                End Select
                            End If
                            '-----------------------------------------------------------------------------------

                        End If

                    End If

                    ' 0 is set only after both passes finish. Any exception skips this line, so
                    ' the caller can trust the outputs only on a 0 return.
                    blockKind = 0

                Catch ex As Exception
                    '----------------------------------------------------------- 
                    'エラーログ記録 
                    '----------------------------------------------------------- 
                    blockKind = 13073
                    ' This logs the code together with the exception message. Any exception ends
                    ' up here, such as a missing table or column, a bad filter expression or an
                    ' Integer overflow. The outputs keep what was accumulated so far: calcStock
                    ' may still hold the unadjusted master stock, and preSupply or preSold may be
                    ' partial.
                    MyLog.WriteLog(blockKind & ":" & ex.Message(), MyLog.LogType.Err)

                End Try
            End If

            ' The return sits inside the SyncLock, so the lock is released as the function exits,
            ' whether it returns -1, 0 or 13073.
            Return blockKind

        End SyncLock

    End Function

End Class
