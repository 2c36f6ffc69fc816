' Works out one goods item's share of a stocktaking (棚卸) period report and writes it into shared
' in-memory tables and, through OleDb adapters, to the database. PutReport1 first finds the
' opening stock for the day before startDay. It takes the StockMaster quantity recorded at its
' ModifyDay and rolls it forward or back through supply slips, which add, and through outstore
' slips and checked and unchecked receipt sums, which subtract. It stores that opening stock in
' StockMonthMaster. It then totals the same four sources inside startDay..endDay, adds them into
' the section-level InOut row and the per-slip Supply rows, and stores the closing stock in
' StockMonthMaster for endDay. All of this runs under the shared syncObject lock and only when
' objFlg is 0, because it refilters shared DataViews and changes shared DataSets.
Imports System.Data.OleDb

Partial Public Class DB

#Region "一時処理用定義"

    '------------------------------------------------------------------------------
    ' Purpose   :  棚卸表
    ' Inputs    :  storeCode    - 店コード
    '              goodsCode    - 商品コード
    '              startDay     - 棚卸開始日
    '              endDay       - 棚卸終了日
    '              caseAmount1  - 入数1
    '              caseAmount2  - 入数2
    '              baseGoodsCode - 単品在庫計算対象基準商品コード
    '              sectionCode  - 部門コード
    '              capacity     - 容量
    ' Outputs   :  0 - 成功, else - エラー
    '------------------------------------------------------------------------------
    Public Shared Function PutReport1(ByVal storeCode As Integer, ByVal goodsCode As Double, _
                                    ByVal startDay As Date, ByVal endDay As Date, _
                                    ByVal caseAmount1 As Integer, ByVal caseAmount2 As Integer, _
                                    ByVal baseGoodsCode As Double, ByVal sectionCode As Integer, _
                                    ByVal capacity As Double) As Integer

        ' The lock covers the whole calculation, because the four RowFilter-driven loops and the
        ' DataSet updates use shared views and tables; a second caller changing a RowFilter
        ' mid-loop would change which rows are counted.
        SyncLock syncObject
            ' Stays -1 when objFlg is not 0, so callers see a non-zero result without any work
            ' having been done.
            Dim result As Integer = -1
            Dim modifyDay As Date = New Date
            Dim inputStock As Double = 0.0
            Dim inputStock_2 As Double = 0.0
            Dim plusStock As Double = 0.0
            Dim minusStock As Double = 0.0
            Dim tmpstock As Double = 0.0
            Dim amount As Integer = 0
            Dim i As Integer = 0

            ' caseAmount1 is the multiplier for piece quantities, and it is forced to at least 1
            ' so a zero or negative value cannot wipe out or flip piece counts; caseAmount2 (the
            ' multiplier for case quantities) is used as passed.
            If caseAmount1 <= 0 Then caseAmount1 = 1

            ' データ参照フラグにより処理を分岐
            If objFlg = 0 Then
                Try
                    Dim stockRows() As DataRow
                    ' Only the first matching StockMaster row is used. Its ModifyDay is the day
                    ' the recorded InputStock was valid, and the slip totals below move the stock
                    ' from that day to the target day.
                    stockRows = _stockDataSet.Tables("StockMaster").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "'", "GoodsCode ASC")
                    If Not stockRows Is Nothing AndAlso stockRows.Length > 0 Then

                        ' A ModifyDay that is null or cannot be parsed leaves modifyDay at
                        ' Date.MinValue, which later means "no anchor day": slips are then counted
                        ' from the beginning up to the target day.
                        If Not stockRows(0).Item("ModifyDay") Is DBNull.Value Then
                            If Date.TryParse(stockRows(0).Item("ModifyDay").ToString(), modifyDay) = False Then
                                modifyDay = New Date
                            End If
                        End If

                        ' InputStock falls back to 0 when it is null or cannot be parsed, so the
                        ' opening stock then comes only from the slip movements.
                        If Not stockRows(0).Item("InputStock") Is DBNull.Value Then
                            If Double.TryParse(stockRows(0).Item("InputStock").ToString(), inputStock) = False Then
                                inputStock = 0.0
                            End If
                        End If

                    Else
                        ' When the item has no stock row of its own, only the anchor day is
                        ' borrowed from the base goods row. InputStock stays 0, so the item's
                        ' stock is rebuilt from its own slips counted from the base item's
                        ' ModifyDay.
                        If baseGoodsCode > 0 Then
                            stockRows = _stockDataSet.Tables("StockMaster").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & baseGoodsCode & "'", "GoodsCode ASC")
                            If Not stockRows Is Nothing AndAlso stockRows.Length > 0 Then

                                If Not stockRows(0).Item("ModifyDay") Is DBNull.Value Then
                                    If Date.TryParse(stockRows(0).Item("ModifyDay").ToString(), modifyDay) = False Then
                                        modifyDay = New Date
                                    End If
                                End If

                            End If
                        End If
                    End If

                    ' The opening-stock step runs only with a real start day. Without one,
                    ' inputStock_2 stays 0 for the period totals below.
                    If startDay <> Date.MinValue Then
                        ' The opening stock is wanted as of the end of the day before the
                        ' stocktaking starts; everything on startDay itself belongs to the period.
                        Dim currentDay As Date = startDay.AddDays(-1)   '必ず取得するように前日で

                        ' Each of the four source blocks has the same shape: pick a date window
                        ' between the anchor day and currentDay, then sum that window into
                        ' plusStock or minusStock.
                        If Not _supplySlipDataSet Is Nothing Then
                            If modifyDay <> Date.MinValue Then

                                ' Same calendar day: the recorded InputStock already is the
                                ' opening stock, so no window is set and the loop below is
                                ' skipped.
                                If modifyDay.Date = currentDay.Date Then
                                ElseIf modifyDay.Date < currentDay.Date Then
                                    ' Anchor before the target: the window covers the days after
                                    ' the anchor up to and including currentDay. For example,
                                    ' anchor day 3 and currentDay day 9 give SlipDateTime >= day 4
                                    ' and < day 10.
                                    _supplySlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime<'" & currentDay.Date.AddDays(1) & "' AND SlipDateTime>='" & modifyDay.Date.AddDays(1) & "'"
                                Else
                                    ' Anchor after the target: the window covers the days after
                                    ' currentDay up to and including the anchor day. These
                                    ' movements are later undone by reversing the signs. For
                                    ' example, currentDay day 4 and anchor day 10 give >= day 5
                                    ' and < day 11.
                                    _supplySlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime>='" & currentDay.Date.AddDays(1) & "' AND SlipDateTime<'" & modifyDay.Date.AddDays(1) & "'"
                                End If

                            Else
                                ' With no anchor day, every slip up to and including currentDay is
                                ' counted, on top of an InputStock that is then 0 or whatever the
                                ' stock row held.
                                _supplySlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime<'" & currentDay.Date.AddDays(1) & "'"
                            End If

                            ' The sum runs only when a window was just set above; in the same-day
                            ' case the view still has whatever filter it had before, and summing
                            ' it would count unrelated rows.
                            If modifyDay = Date.MinValue OrElse modifyDay.Date <> currentDay.Date Then
                                If Not _supplySlipRDataView Is Nothing Then
                                    For Each row As DataRowView In _supplySlipRDataView
                                        amount = 0
                                        ' Each slip row counts once. A parsable, non-zero case
                                        ' quantity is converted with caseAmount2; otherwise the
                                        ' piece quantity is converted with caseAmount1. For
                                        ' example, 3 cases with caseAmount2 = 12 add 36, and 5
                                        ' pieces with caseAmount1 = 1 add 5. Rows where neither
                                        ' parses add nothing.
                                        If Not row("GoodsCaseQuantity") Is DBNull.Value AndAlso _
                                                Integer.TryParse(row("GoodsCaseQuantity").ToString(), amount) = True AndAlso _
                                                amount <> 0 Then
                                            plusStock += amount * caseAmount2
                                        ElseIf Not row("GoodsQuantity") Is DBNull.Value AndAlso _
                                                Integer.TryParse(row("GoodsQuantity").ToString(), amount) = True Then
                                            plusStock += amount * caseAmount1
                                        End If
                                    Next
                                End If
                            End If
                        End If

                        ' Outstore slips use the same windows as supply slips but go into
                        ' minusStock.
                        If Not _outstoreSlipDataSet Is Nothing Then
                            If modifyDay <> Date.MinValue Then

                                If modifyDay.Date = currentDay.Date Then
                                ElseIf modifyDay.Date < currentDay.Date Then
                                    _outstoreSlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime<'" & currentDay.Date.AddDays(1) & "' AND SlipDateTime>='" & modifyDay.Date.AddDays(1) & "'"
                                Else
                                    _outstoreSlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime>='" & currentDay.Date.AddDays(1) & "' AND SlipDateTime<'" & modifyDay.Date.AddDays(1) & "'"
                                End If
                            Else
                                _outstoreSlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime<'" & currentDay.Date.AddDays(1) & "'"
                            End If

                            If modifyDay = Date.MinValue OrElse modifyDay.Date <> currentDay.Date Then
                                If Not _outstoreSlipRDataView Is Nothing Then
                                    For Each row As DataRowView In _outstoreSlipRDataView
                                        amount = 0
                                        If Not row("GoodsCaseQuantity") Is DBNull.Value AndAlso _
                                                Integer.TryParse(row("GoodsCaseQuantity").ToString(), amount) = True AndAlso _
                                                amount <> 0 Then
                                            minusStock += amount * caseAmount2
                                        ElseIf Not row("GoodsQuantity") Is DBNull.Value AndAlso _
                                                Integer.TryParse(row("GoodsQuantity").ToString(), amount) = True Then
                                            minusStock += amount * caseAmount1
                                        End If
                                    Next
                                End If
                            End If
                        End If

                        ' Checked receipt sums are filtered on ReceiptDateTime instead of
                        ' SlipDateTime, and otherwise follow the same windowing and case/piece
                        ' rule, subtracting from stock.
                        If Not _receiptSlipSumCheckedDataSet Is Nothing Then
                            If modifyDay <> Date.MinValue Then

                                If modifyDay.Date = currentDay.Date Then

                                ElseIf modifyDay.Date < currentDay.Date Then
                                    _receiptSlipSumCheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime<'" & currentDay.Date.AddDays(1) & "' AND ReceiptDateTime>='" & modifyDay.Date.AddDays(1) & "'"
                                Else
                                    _receiptSlipSumCheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime>='" & currentDay.Date.AddDays(1) & "' AND ReceiptDateTime<'" & modifyDay.Date.AddDays(1) & "'"
                                End If
                            Else
                                _receiptSlipSumCheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime<'" & currentDay.Date.AddDays(1) & "'"
                            End If

                            If modifyDay = Date.MinValue OrElse modifyDay.Date <> currentDay.Date Then
                                If Not _receiptSlipSumCheckedRDataView Is Nothing Then
                                    For Each row As DataRowView In _receiptSlipSumCheckedRDataView
                                        amount = 0
                                        If Not row("GoodsCaseQuantity") Is DBNull.Value AndAlso _
                                                Integer.TryParse(row("GoodsCaseQuantity").ToString(), amount) = True AndAlso _
                                                amount <> 0 Then
                                            minusStock += amount * caseAmount2
                                        ElseIf Not row("GoodsQuantity") Is DBNull.Value AndAlso _
                                                Integer.TryParse(row("GoodsQuantity").ToString(), amount) = True Then
                                            minusStock += amount * caseAmount1
                                        End If
                                    Next
                                End If
                            End If
                        End If

                        ' Unchecked receipt sums are handled like the checked ones and also
                        ' subtract. Both receipt sources are counted, so one receipt must not
                        ' appear in both sets.
                        If Not _receiptSlipSumUncheckedDataSet Is Nothing Then
                            If modifyDay <> Date.MinValue Then
                                If modifyDay.Date = currentDay.Date Then

                                ElseIf modifyDay.Date < currentDay.Date Then
                                    _receiptSlipSumUncheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime<'" & currentDay.Date.AddDays(1) & "' AND ReceiptDateTime>='" & modifyDay.Date.AddDays(1) & "'"
                                Else
                                    _receiptSlipSumUncheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime>='" & currentDay.Date.AddDays(1) & "' AND ReceiptDateTime<'" & modifyDay.Date.AddDays(1) & "'"
                                End If
                            Else
                                _receiptSlipSumUncheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime<'" & currentDay.Date.AddDays(1) & "'"
                            End If

                            If modifyDay = Date.MinValue OrElse modifyDay.Date <> currentDay.Date Then
                                If Not _receiptSlipSumUncheckedRDataView Is Nothing Then
                                    For Each row As DataRowView In _receiptSlipSumUncheckedRDataView
                                        amount = 0
                                        If Not row("GoodsCaseQuantity") Is DBNull.Value AndAlso _
                                                Integer.TryParse(row("GoodsCaseQuantity").ToString(), amount) = True AndAlso _
                                                amount <> 0 Then
                                            minusStock += amount * caseAmount2
                                        ElseIf Not row("GoodsQuantity") Is DBNull.Value AndAlso _
                                                Integer.TryParse(row("GoodsQuantity").ToString(), amount) = True Then
                                            minusStock += amount * caseAmount1
                                        End If
                                    Next
                                End If
                            End If
                        End If

                        '在庫(マスタ)
                        Dim row_stockMonth As DataRow = Nothing
                        Dim rows_stockMonth() As DataRow = Nothing

                        If baseGoodsCode > 0 Then
                            rows_stockMonth = _stockMonthDataSet.Tables("StockMonthMaster").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND InputDay='" & currentDay & "'")
                        Else
                            rows_stockMonth = _stockMonthDataSet.Tables("StockMonthMaster").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND InputDay='" & currentDay & "'")
                        End If


                        ' Find or create the StockMonthMaster row for this store, item and
                        ' currentDay. A new row is added to the table before its key columns are
                        ' filled, and the key columns are filled before the adapter Update.
                        If Not rows_stockMonth Is Nothing AndAlso rows_stockMonth.Length > 0 Then
                            row_stockMonth = rows_stockMonth(0)
                        Else

                            ' A new row has no Stock yet, so the comparison at the next step reads
                            ' it as 0 and the write below is always done for it.
                            row_stockMonth = _stockMonthDataSet.Tables("StockMonthMaster").NewRow

                            _stockMonthDataSet.Tables("StockMonthMaster").Rows.Add(row_stockMonth)

                            row_stockMonth.Item("StoreCode") = storeCode
                            row_stockMonth.Item("GoodsCode") = goodsCode
                            row_stockMonth.Item("InputDay") = currentDay
                        End If

                        ' If the anchor day is later than the target day, the window held
                        ' movements after the target, so they are undone: supplies are taken back
                        ' off and outgoing amounts added back. For example, InputStock 50 on day
                        ' 10, currentDay day 4, supply 20 and outgoing 5 on days 5–10 give 50 − 20
                        ' + 5 = 35. Otherwise the movements are applied forward.
                        If modifyDay <> Date.MinValue AndAlso modifyDay > currentDay Then
                            inputStock_2 = inputStock - plusStock + minusStock
                        Else
                            inputStock_2 = inputStock + plusStock - minusStock
                        End If

                        Dim stock1 As Double = 0.0
                        ' An existing Stock value that is null or cannot be parsed is read as 0,
                        ' only for the comparison below.
                        If row_stockMonth.Item("Stock") Is DBNull.Value OrElse Double.TryParse(row_stockMonth.Item("Stock").ToString(), stock1) = False Then
                            stock1 = 0.0
                        End If

                        ' The database write is skipped only when an existing row already holds
                        ' this exact opening stock. New rows and changed values are always
                        ' written.
                        If Not rows_stockMonth Is Nothing AndAlso rows_stockMonth.Length > 0 AndAlso stock1 = inputStock_2 Then

                        Else
                            row_stockMonth.Item("Stock") = inputStock_2

                            If inputStock_2 < -10 Then

                            End If

                            Dim stockMonthDataCommandBuilder As OleDbCommandBuilder

                            ' The command builder is bound to the shared StockMonth adapter so
                            ' that Update can generate insert and update commands for the rows
                            ' added or changed above. This write is done before the period totals
                            ' are computed.
                            stockMonthDataCommandBuilder = New OleDbCommandBuilder
                            stockMonthDataCommandBuilder.DataAdapter = _stockMonthDataAdapter
                            stockMonthDataCommandBuilder.DataAdapter.Update(_stockMonthDataSet, "StockMonthMaster")
                        End If
                    End If

                    ' The counters are reset because plusStock and minusStock now collect only the
                    ' movements inside the stocktaking period. inputStock_2 keeps the opening
                    ' stock.
                    plusStock = 0.0
                    minusStock = 0.0

                    ' 棚卸開始日と終了日の情報がある場合
                    If startDay <> Date.MinValue OrElse endDay <> Date.MinValue Then
                        ' Parallel arrays, one entry per supply slip line inside the period, later
                        ' written as Supply detail rows. Index k in every array refers to the same
                        ' slip line.
                        Dim supplyDay() As Date = Nothing
                        Dim slipCode() As Double = Nothing
                        Dim supplierName() As String = Nothing
                        Dim quantity() As Double = Nothing
                        Dim goodsAmount() As Double = Nothing

                        If Not _supplySlipDataSet Is Nothing Then
                            ' Period window: from startDay up to the end of endDay. With only an
                            ' end day, startDay is Date.MinValue and the window starts at the
                            ' earliest possible date.
                            _supplySlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime>='" & startDay & "' AND SlipDateTime<'" & endDay.Date.AddDays(1) & "'"
                            For Each row As DataRowView In _supplySlipRDataView
                                amount = 0
                                ' Every supply row that parses adds to plusStock. It is also
                                ' recorded as a detail entry only when its date, slip code,
                                ' supplier code and amount are all present.
                                If Not row("GoodsCaseQuantity") Is DBNull.Value AndAlso _
                                    Integer.TryParse(row("GoodsCaseQuantity").ToString(), amount) = True AndAlso _
                                    amount <> 0 Then
                                    plusStock += amount * caseAmount2
                                    If Not row("SlipDateTime") Is DBNull.Value AndAlso _
                                        Not row("SupplySlipCode") Is DBNull.Value AndAlso _
                                        Not row("SupplierCode") Is DBNull.Value AndAlso _
                                        Not row("GoodsAmount") Is DBNull.Value Then

                                        ' The first entry creates one-element arrays; later
                                        ' entries grow each array with ReDim Preserve, so earlier
                                        ' entries are kept.
                                        If supplyDay Is Nothing OrElse supplyDay.Length = 0 Then
                                            ReDim supplyDay(0)
                                            ReDim slipCode(0)
                                            ReDim supplierName(0)
                                            ReDim quantity(0)
                                            ReDim goodsAmount(0)
                                        Else
                                            ' After this line supplyDay.Length is the entry count
                                            ' including the new one. All arrays are written at
                                            ' supplyDay.Length − 1 and read only up to that count,
                                            ' so that length is the one that matters.
                                            ReDim Preserve supplyDay(supplyDay.Length)
                                            ReDim Preserve slipCode(supplyDay.Length)
                                            ReDim Preserve supplierName(supplyDay.Length)
                                            ReDim Preserve quantity(supplyDay.Length)
                                            ReDim Preserve goodsAmount(supplyDay.Length)
                                        End If

                                        ' The CType conversions assume these non-null columns hold
                                        ' a date and numbers. A value that cannot be converted
                                        ' throws, and the whole call ends with the error result.
                                        supplyDay(supplyDay.Length - 1) = CType(row("SlipDateTime"), Date)
                                        slipCode(supplyDay.Length - 1) = CType(row("SupplySlipCode"), Double)
                                        Dim supplierRow As DataRow = Nothing
                                        ' GetSupplierInfo returning 0 with a row gives the
                                        ' supplier's Name. On any other outcome the supplier code
                                        ' as text is stored, so the name column is never left
                                        ' empty for a recorded line.
                                        If DB.GetSupplierInfo(CType(row("SupplierCode"), Double), supplierRow) = 0 AndAlso Not supplierRow Is Nothing Then
                                            supplierName(supplyDay.Length - 1) = supplierRow.Item("Name").ToString()
                                        Else
                                            supplierName(supplyDay.Length - 1) = row("SupplierCode").ToString()
                                        End If
                                        ' The detail quantity uses the same conversion that was
                                        ' added to plusStock, so the Quantity totals of the Supply
                                        ' rows for this item match its supply total.
                                        quantity(supplyDay.Length - 1) = amount * caseAmount2
                                        goodsAmount(supplyDay.Length - 1) = CType(row("GoodsAmount"), Double)
                                    End If

                                ElseIf Not row("GoodsQuantity") Is DBNull.Value AndAlso _
                                    Integer.TryParse(row("GoodsQuantity").ToString(), amount) = True Then
                                    ' Piece-quantity branch: the same recording as above, with
                                    ' caseAmount1 as the multiplier.
                                    plusStock += amount * caseAmount1
                                    If Not row("SlipDateTime") Is DBNull.Value AndAlso _
                                        Not row("SupplySlipCode") Is DBNull.Value AndAlso _
                                        Not row("SupplierCode") Is DBNull.Value AndAlso _
                                        Not row("GoodsAmount") Is DBNull.Value Then

                                        If supplyDay Is Nothing OrElse supplyDay.Length = 0 Then
                                            ReDim supplyDay(0)
                                            ReDim slipCode(0)
                                            ReDim supplierName(0)
                                            ReDim quantity(0)
                                            ReDim goodsAmount(0)
                                        Else
                                            ReDim Preserve supplyDay(supplyDay.Length)
                                            ReDim Preserve slipCode(supplyDay.Length)
                                            ReDim Preserve supplierName(supplyDay.Length)
                                            ReDim Preserve quantity(supplyDay.Length)
                                            ReDim Preserve goodsAmount(supplyDay.Length)
                                        End If

                                        supplyDay(supplyDay.Length - 1) = CType(row("SlipDateTime"), Date)
                                        slipCode(supplyDay.Length - 1) = CType(row("SupplySlipCode"), Double)
                                        Dim supplierRow As DataRow = Nothing
                                        If DB.GetSupplierInfo(CType(row("SupplierCode"), Double), supplierRow) = 0 AndAlso Not supplierRow Is Nothing Then
                                            supplierName(supplyDay.Length - 1) = supplierRow.Item("Name").ToString()
                                        Else
                                            supplierName(supplyDay.Length - 1) = row("SupplierCode").ToString()
                                        End If
                                        quantity(supplyDay.Length - 1) = amount * caseAmount1
                                        goodsAmount(supplyDay.Length - 1) = CType(row("GoodsAmount"), Double)
                                    End If
                                End If
                            Next
                        End If

                        If Not _outstoreSlipDataSet Is Nothing Then
                            ' Outgoing sources in the period only reduce stock; no per-slip detail
                            ' is kept for them.
                            _outstoreSlipRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND SlipDateTime>='" & startDay.Date & "' AND SlipDateTime<'" & endDay.Date.AddDays(1) & "'"
                            For Each row As DataRowView In _outstoreSlipRDataView
                                amount = 0
                                If Not row("GoodsCaseQuantity") Is DBNull.Value AndAlso _
                                    Integer.TryParse(row("GoodsCaseQuantity").ToString(), amount) = True AndAlso _
                                    amount <> 0 Then
                                    minusStock += amount * caseAmount2
                                ElseIf Not row("GoodsQuantity") Is DBNull.Value AndAlso _
                                    Integer.TryParse(row("GoodsQuantity").ToString(), amount) = True Then
                                    minusStock += amount * caseAmount1
                                End If
                            Next
                        End If

                        ' Checked receipt sums in the period add to the outgoing total, which
                        ' later lands in Sold2.
                        If Not _receiptSlipSumCheckedDataSet Is Nothing Then
                            _receiptSlipSumCheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime>='" & startDay.Date & "' AND ReceiptDateTime<'" & endDay.Date.AddDays(1) & "'"
                            For Each row As DataRowView In _receiptSlipSumCheckedRDataView
                                amount = 0
                                If Not row("GoodsCaseQuantity") Is DBNull.Value AndAlso _
                                    Integer.TryParse(row("GoodsCaseQuantity").ToString(), amount) = True AndAlso _
                                    amount <> 0 Then
                                    minusStock += amount * caseAmount2
                                ElseIf Not row("GoodsQuantity") Is DBNull.Value AndAlso _
                                    Integer.TryParse(row("GoodsQuantity").ToString(), amount) = True Then
                                    minusStock += amount * caseAmount1
                                End If
                            Next
                        End If

                        ' Unchecked receipt sums are also added to the outgoing total, next to the
                        ' checked ones.
                        If Not _receiptSlipSumUncheckedDataSet Is Nothing Then
                            _receiptSlipSumUncheckedRDataView.RowFilter = "StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND ReceiptDateTime>='" & startDay.Date & "' AND ReceiptDateTime<'" & endDay.Date.AddDays(1) & "'"
                            For Each row As DataRowView In _receiptSlipSumUncheckedRDataView
                                amount = 0
                                If Not row("GoodsCaseQuantity") Is DBNull.Value AndAlso _
                                    Integer.TryParse(row("GoodsCaseQuantity").ToString(), amount) = True AndAlso _
                                    amount <> 0 Then
                                    minusStock += amount * caseAmount2
                                ElseIf Not row("GoodsQuantity") Is DBNull.Value AndAlso _
                                    Integer.TryParse(row("GoodsQuantity").ToString(), amount) = True Then
                                    minusStock += amount * caseAmount1
                                End If
                            Next
                        End If

                        Dim row_inout As DataRow = Nothing
                        Dim dataCommandBuilder_inout As New OleDbCommandBuilder
                        Dim rows_inout() As DataRow = Nothing

                        ' InOutの処理
                        Dim value As Double = 0.0
                        ' InOut is touched when the opening stock, supply or outgoing total is
                        ' non-zero. If all of them are zero, the section row is left as it
                        ' was.
                        If inputStock_2 <> 0.0 OrElse plusStock <> 0.0 OrElse minusStock <> 0.0 Then
                            ' The InOut row is keyed by store, section, period and capacity, not
                            ' by goods item. Each call adds this item's figures into the shared
                            ' section row.
                            rows_inout = _inOutDataSet.Tables("InOut").Select("StoreCode='" & storeCode & "' AND SectionCode='" & sectionCode & "' AND StartDay='" & startDay & "' AND EndDay='" & endDay & "' AND Capacity='" & capacity & "'")

                            If Not rows_inout Is Nothing AndAlso rows_inout.Length > 0 Then
                                row_inout = rows_inout(0)
                                ' An existing row only gets its ModifyDay refreshed here; its
                                ' totals are added to below.
                                row_inout.Item("ModifyDay") = Now
                            Else
                                ' A new row gets its key columns and CalcDay; its total columns
                                ' start as null and count as 0 in the additions below.
                                row_inout = _inOutDataSet.Tables("InOut").NewRow
                                _inOutDataSet.Tables("InOut").Rows.Add(row_inout)

                                row_inout.Item("StoreCode") = storeCode
                                row_inout.Item("SectionCode") = sectionCode
                                row_inout.Item("StartDay") = startDay
                                row_inout.Item("EndDay") = endDay
                                row_inout.Item("Capacity") = capacity
                                row_inout.Item("CalcDay") = Now
                            End If

                            ' Pre accumulates opening stock. For example, an existing Pre of 100
                            ' plus this item's 35 gives 135. Calling this method twice for the
                            ' same item and period counts that item twice.
                            If row_inout.Item("Pre") Is DBNull.Value OrElse Double.TryParse(row_inout.Item("Pre").ToString(), value) = False Then
                                value = 0
                            End If
                            ' Pre accumulates the opening stock (inputStock_2) onto the value read
                            ' above.
                            row_inout.Item("Pre") = inputStock_2 + value

                            value = 0
                            If row_inout.Item("Supply") Is DBNull.Value OrElse Double.TryParse(row_inout.Item("Supply").ToString(), value) = False Then
                                value = 0
                            End If
                            ' Supply accumulates this item's in-period supplies the same way.
                            row_inout.Item("Supply") = plusStock + value

                            ' Sold1 is reset to 0 on every call rather than accumulated.
                            row_inout.Item("Sold1") = 0

                            value = 0
                            If row_inout.Item("Sold2") Is DBNull.Value OrElse Double.TryParse(row_inout.Item("Sold2").ToString(), value) = False Then
                                value = 0
                            End If
                            ' Sold2 accumulates the in-period outgoing total (outstore plus both
                            ' receipt sums).
                            row_inout.Item("Sold2") = minusStock + value

                            value = 0
                            If row_inout.Item("Stock") Is DBNull.Value OrElse Double.TryParse(row_inout.Item("Stock").ToString(), value) = False Then
                                value = 0
                            End If
                            ' Stock accumulates this item's closing stock, opening + supply −
                            ' outgoing. For example, 35 + 12 − 7 adds 40 to the existing value.
                            row_inout.Item("Stock") = inputStock_2 + plusStock - minusStock + value

                            dataCommandBuilder_inout.DataAdapter = _inOutDataAdapter
                            ' The InOut changes are written right away; later failures in this
                            ' call do not roll them back.
                            dataCommandBuilder_inout.DataAdapter.Update(_inOutDataSet, "InOut")
                        End If

                        ' InOutSupplyの処理
                        Dim rows_inOutSupply() As DataRow = Nothing
                        Dim rows_goods() As DataRow = Nothing
                        Dim goodsName As String = ""

                        ' Supply detail rows are filed under the base goods code and its name when
                        ' one is given, so several items can share the base item's detail lines.
                        If baseGoodsCode > 0 Then
                            rows_goods = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & baseGoodsCode & "'")
                        Else
                            rows_goods = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & goodsCode & "'")
                        End If
                        ' Detail rows are written only when the goods master row is found and at
                        ' least one supply line was recorded. Otherwise this section does nothing,
                        ' even if plusStock is non-zero.
                        If Not rows_goods Is Nothing AndAlso rows_goods.Length > 0 AndAlso _
                            Not supplyDay Is Nothing AndAlso supplyDay.Length > 0 Then
                            goodsName = rows_goods(0).Item("GoodsName").ToString()

                            row_inout = Nothing
                            rows_inOutSupply = Nothing
                            ' Each recorded supply line is merged into its own Supply row; lines
                            ' that share every key column add into the same row.
                            For i = 0 To supplyDay.Length - 1
                                If baseGoodsCode > 0 Then
                                    ' Single quotes in supplier and goods names are doubled, so
                                    ' names containing an apostrophe still form a valid filter
                                    ' expression and still match the stored text.
                                    rows_inOutSupply = _inOutSupplyDataSet.Tables("Supply").Select("StoreCode='" & storeCode & "' AND SectionCode='" & sectionCode & "' AND StartDay='" & startDay & "' AND EndDay='" & endDay & "' AND SupplyDay='" & supplyDay(i) & "' AND SlipCode='" & slipCode(i) & "' AND SupplierName='" & supplierName(i).Replace("'", "''") & "' AND GoodsCode='" & baseGoodsCode & "' AND GoodsName='" & goodsName.Replace("'", "''") & "' AND Capacity='" & capacity & "'")
                                Else
                                    rows_inOutSupply = _inOutSupplyDataSet.Tables("Supply").Select("StoreCode='" & storeCode & "' AND SectionCode='" & sectionCode & "' AND StartDay='" & startDay & "' AND EndDay='" & endDay & "' AND SupplyDay='" & supplyDay(i) & "' AND SlipCode='" & slipCode(i) & "' AND SupplierName='" & supplierName(i).Replace("'", "''") & "' AND GoodsCode='" & goodsCode & "' AND GoodsName='" & goodsName.Replace("'", "''") & "' AND Capacity='" & capacity & "'")
                                End If

                                ' When a row matches, its ModifyDay is refreshed; otherwise a new
                                ' row is added and all of its key columns are filled.
                                If Not rows_inOutSupply Is Nothing AndAlso rows_inOutSupply.Length > 0 Then
                                    row_inout = rows_inOutSupply(0)
                                    row_inout.Item("ModifyDay") = Now
                                Else
                                    row_inout = _inOutSupplyDataSet.Tables("Supply").NewRow
                                    _inOutSupplyDataSet.Tables("Supply").Rows.Add(row_inout)
                                    row_inout.Item("StoreCode") = storeCode
                                    row_inout.Item("SectionCode") = sectionCode
                                    row_inout.Item("StartDay") = startDay
                                    row_inout.Item("EndDay") = endDay
                                    row_inout.Item("SupplyDay") = supplyDay(i)
                                    row_inout.Item("SlipCode") = slipCode(i)
                                    row_inout.Item("SupplierName") = supplierName(i)
                                    If baseGoodsCode > 0 Then
                                        row_inout.Item("GoodsCode") = baseGoodsCode
                                    Else
                                        row_inout.Item("GoodsCode") = goodsCode
                                    End If
                                    row_inout.Item("GoodsName") = goodsName
                                    row_inout.Item("Capacity") = capacity
                                    row_inout.Item("CalcDay") = Now
                                End If

                                ' Quantity and Amount add onto any existing values, with null or
                                ' unparsable values counting as 0.
                                value = 0
                                If row_inout.Item("Quantity") Is DBNull.Value OrElse Double.TryParse(row_inout.Item("Quantity").ToString(), value) = False Then
                                    value = 0
                                End If
                                ' Quantity adds this line's converted amount, as set from the case
                                ' or piece branch.
                                row_inout.Item("Quantity") = quantity(i) + value

                                value = 0
                                If row_inout.Item("Amount") Is DBNull.Value OrElse Double.TryParse(row_inout.Item("Amount").ToString(), value) = False Then
                                    value = 0
                                End If
                                ' Amount adds the slip line's GoodsAmount as read from the row.
                                row_inout.Item("Amount") = goodsAmount(i) + value
                            Next

                            ' A single Update after the loop writes every Supply row added or
                            ' changed above.
                            dataCommandBuilder_inout.DataAdapter = _inOutSupplyDataAdapter
                            dataCommandBuilder_inout.DataAdapter.Update(_inOutSupplyDataSet, "Supply")
                        End If

                        ' 棚卸のための在庫更新
                        Dim row_stockMonth As DataRow = Nothing
                        Dim rows_stockMonth() As DataRow = Nothing

                        ' The closing stock for the period is stored in StockMonthMaster under
                        ' endDay, using the same find-or-create and compare-before-write steps as
                        ' the opening stock under currentDay.
                        If baseGoodsCode > 0 Then
                            rows_stockMonth = _stockMonthDataSet.Tables("StockMonthMaster").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND InputDay='" & endDay & "'")
                        Else
                            rows_stockMonth = _stockMonthDataSet.Tables("StockMonthMaster").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "' AND InputDay='" & endDay & "'")
                        End If


                        If Not rows_stockMonth Is Nothing AndAlso rows_stockMonth.Length > 0 Then
                            row_stockMonth = rows_stockMonth(0)
                        Else

                            row_stockMonth = _stockMonthDataSet.Tables("StockMonthMaster").NewRow

                            _stockMonthDataSet.Tables("StockMonthMaster").Rows.Add(row_stockMonth)

                            row_stockMonth.Item("StoreCode") = storeCode
                            row_stockMonth.Item("GoodsCode") = goodsCode
                            row_stockMonth.Item("InputDay") = endDay
                        End If

                        ' An existing Stock value that is null or cannot be parsed counts as 0 for
                        ' the comparison.
                        Dim stock As Double = 0.0
                        If row_stockMonth.Item("Stock") Is DBNull.Value OrElse Double.TryParse(row_stockMonth.Item("Stock").ToString(), stock) = False Then
                            stock = 0.0
                        End If

                        ' The closing stock is opening + in-period supplies − in-period outgoing.
                        ' The write is skipped only when an existing row already holds exactly
                        ' that value.
                        If Not rows_stockMonth Is Nothing AndAlso rows_stockMonth.Length > 0 AndAlso stock = inputStock_2 + plusStock - minusStock Then

                        Else
                            row_stockMonth.Item("Stock") = inputStock_2 + plusStock - minusStock

                            dataCommandBuilder_inout.DataAdapter = _stockMonthDataAdapter
                            ' The same command builder is rebound from the Supply adapter to the
                            ' StockMonth adapter, so commands are generated for this table.
                            dataCommandBuilder_inout.DataAdapter.Update(_stockMonthDataSet, "StockMonthMaster")
                        End If
                    End If

                    ' 0 is reached only when every step, including all the adapter Updates that
                    ' were attempted, finished without throwing.
                    result = 0
                Catch ex As Exception
                    ' Any exception gives this fixed error code and a log entry. Updates that
                    ' already reached the database before the exception stay in place.
                    result = 13078
                    MyLog.WriteLog(result & ":" & ex.Message, MyLog.LogType.Reg)
                End Try
            End If

            ' Returned inside the lock: 0 on success, 13078 after an exception, -1 when objFlg is
            ' not 0.
            Return result
        End SyncLock
    End Function


#End Region


End Class
