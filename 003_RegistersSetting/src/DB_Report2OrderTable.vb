' Records supplier slip lines for a store, product and date range into a Supply summary table, and
' handles lookups and status changes on the order tables: price numbers, menus, categories,
' seating tables and customers. Every method works on DataSets and DataAdapters held as shared
' members of DB, and each one takes the shared syncObject lock before reading or changing them.
' Writes change rows in memory first, then push the whole named table through an
' OleDbCommandBuilder bound to that table's adapter. Failures are caught, logged through MyLog,
' and returned as a method-specific numeric code; 0 means success.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Public Class DB

    '''<summary>
    ''' 日付別売仮上取得（関数に機能追加）
    '''</summary>
    '''<param name="storeCode">店舗コード</param>
    '''<param name="goodsCode">商品コード</param>
    '''<param name="startDay">開始日</param>
    '''<param name="endDay">終了日</param>
    '''<param name="caseAmount1">ケース入数１</param>
    '''<param name="caseAmount2">ケース入数２</param>
    '''<param name="baseGoodsCode">基本商品コード</param>
    '''<param name="sectionCode">部門コード</param>
    '''<param name="capacity">容量</param>
    ''' <returns>
    ''' 0 : Success
    ''' <para>
    ''' 13078 : DB_PUT_REPORT2_ERR
    ''' </para>
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function PutReport2(ByVal storeCode As Integer, ByVal goodsCode As Double, _
                                      ByVal startDay As Date, ByVal endDay As Date, ByVal caseAmount1 As Integer, ByVal caseAmount2 As Integer, ByVal baseGoodsCode As Double, _
                                      ByVal sectionCode As Integer, ByVal capacity As Double) As Integer

        Dim Result As Integer

        Dim cnt As Integer

        Dim objDbCmB As OleDbCommandBuilder

        SyncLock syncObject
            ' Result starts at -1 and is only set inside the objFlg block, so when DB.objFlg is
            ' not 0 the method returns -1 and does no work.
            Result = -1

            Dim slipAmount As Double = 0        '仮売れ上げ点数 ⇒伝票データのサマリー

            Dim lapCnt2 As Integer = 0      '伝票の枚数（伝票明細数）
            Dim supplyRowCnt As Integer = 0 '納品書に印字することの出来る行数

            ' A non-positive first pack size is clamped to 1, so a loose-piece count of 5 with
            ' caseAmount1 = 0 still counts as 5 and not 0; caseAmount2 is not clamped.
            If caseAmount1 <= 0 Then caseAmount1 = 1

            ' All reading and writing below is skipped unless the shared objFlg is 0.
            If DB.objFlg = 0 Then
                Try
                    ' Comparing with Nothing compares with the default Date value, so the work
                    ' runs when at least one of startDay or endDay is set; when both are default
                    ' the method writes nothing and still returns 0.
                    If Date.Compare(startDay, Nothing) <> 0 Or _
                        Date.Compare(endDay, Nothing) <> 0 Then

                        '店舗別商品別日付別売上データの取得
                        Dim SIPDay() As Date = Nothing
                        ' SIPDay, SLNBR, SUPPL, Quantity and Amount are parallel arrays: index i
                        ' in each describes the same accepted slip line, and SIPDay.Length is the
                        ' count of accepted lines.
                        Dim SLNBR() As Double = Nothing
                        Dim SUPPL() As String = Nothing

                        Dim Quantity() As Double = Nothing
                        Dim Amount() As Double = Nothing

                        ' If the slip dataset is not loaded the arrays stay Nothing, and the check
                        ' before the write step then skips all writing. The filter keeps this
                        ' store and product with SlipDateTime from startDay up to, but not
                        ' including, midnight after endDay, so every time on endDay is included.
                        If _supplySlipDataSet IsNot Nothing Then

                            '条件で絞込とソート設定済
                            _supplySlipRDataView.RowFilter = "StoreCode='" & storeCode & _
                                                            "' AND GoodsCode='" & goodsCode & _
                                                            "' AND SlipDateTime>='" & startDay & _
                                                            "' AND SlipDateTime<'" & endDay.Date.AddDays(1) & "'"

                            ' SLCQS receives the parsed case count and, if that fails or is zero,
                            ' the parsed loose-piece count. Either way it is the multiplier for
                            ' the line's quantity.
                            Dim SLCQS As Integer = 0
                            Dim rowView As DataRowView

                            ' Each row of the filtered view is one slip line. A row is added to
                            ' the arrays only when its date, slip code, supplier code and amount
                            ' are all non-null.
                            For Each rowView In _supplySlipRDataView
                                ' The reset matters because a failed TryParse in the previous row
                                ' can leave a value that would otherwise carry into the case test.
                                SLCQS = 0
                                'ケース
                                If rowView("GoodsCaseQuantity") IsNot DBNull.Value AndAlso _
                                    Integer.TryParse(rowView("GoodsCaseQuantity").ToString(), SLCQS) AndAlso SLCQS <> 0 Then

                                    'ケース*入数２
                                    slipAmount += SLCQS * caseAmount2

                                    '納品書①
                                    If rowView("SlipDateTime") IsNot DBNull.Value AndAlso _
                                        rowView("SupplySlipCode") IsNot DBNull.Value AndAlso _
                                        rowView("SupplierCode") IsNot DBNull.Value AndAlso _
                                        rowView("GoodsAmount") IsNot DBNull.Value Then

                                        ' The arrays grow by one element for each accepted row.
                                        ' The first accepted row creates them with a single slot.
                                        If SIPDay Is Nothing OrElse SIPDay.Length = 0 Then
                                            ReDim SIPDay(0)
                                            ReDim SLNBR(0)
                                            ReDim SUPPL(0)
                                            ReDim Quantity(0)
                                            ReDim Amount(0)
                                        Else
                                            ' SIPDay is grown first, so the other four ReDim lines
                                            ' use its new length. For example, when SIPDay goes
                                            ' from length 1 to 2, SLNBR and the rest get upper
                                            ' bound 2 (length 3). Only indexes below SIPDay.Length
                                            ' are written or read later.
                                            ReDim Preserve SIPDay(SIPDay.Length)
                                            ReDim Preserve SLNBR(SIPDay.Length)
                                            ReDim Preserve SUPPL(SIPDay.Length)
                                            ReDim Preserve Quantity(SIPDay.Length)
                                            ReDim Preserve Amount(SIPDay.Length)
                                        End If

                                        ' SIPDay.Length - 1 is the slot just added, so date, slip
                                        ' code, supplier, quantity and amount for this row all
                                        ' land at the same index.
                                        SIPDay(SIPDay.Length - 1) = rowView("SlipDateTime")
                                        SLNBR(SIPDay.Length - 1) = rowView("SupplySlipCode")

                                        'SUPPLが取得できなかった(NULL)時は仕入先コードそのものを仮納品書にセット
                                        Dim row As DataRow = Nothing

                                        ' The supplier's Name is used when GetSupplierInfo returns
                                        ' 0 and a row; otherwise the raw supplier code text is
                                        ' stored. This value later becomes part of the Supply
                                        ' match key.
                                        If DB.GetSupplierInfo(rowView("SupplierCode"), row) = 0 AndAlso row IsNot Nothing Then
                                            SUPPL(SIPDay.Length - 1) = row("Name").ToString
                                        Else
                                            SUPPL(SIPDay.Length - 1) = rowView("SupplierCode").ToString
                                        End If

                                        '全てのDBにケースとバラにケース数をセット
                                        Quantity(SIPDay.Length - 1) = (SLCQS * caseAmount2)
                                        ' In the case branch the stored quantity is cases times
                                        ' caseAmount2. For example, 3 cases with caseAmount2 = 12
                                        ' store 36. Amount is copied from GoodsAmount unchanged
                                        ' and not multiplied.
                                        Amount(SIPDay.Length - 1) = rowView("GoodsAmount")
                                    End If

                                ElseIf rowView("GoodsQuantity") IsNot DBNull.Value AndAlso _
                                    Integer.TryParse(rowView("GoodsQuantity").ToString(), SLCQS) Then   'バラ

                                    'バラ*入数１
                                    slipAmount += SLCQS * caseAmount1

                                    '納品書①
                                    If rowView("SlipDateTime") IsNot DBNull.Value AndAlso _
                                        rowView("SupplySlipCode") IsNot DBNull.Value AndAlso _
                                        rowView("SupplierCode") IsNot DBNull.Value AndAlso _
                                        rowView("GoodsAmount") IsNot DBNull.Value Then

                                        ' This loose-piece branch is reached only when the case
                                        ' quantity is null, not an integer, or zero, and
                                        ' GoodsQuantity parses as an integer. Rows matching
                                        ' neither branch add nothing.
                                        If SIPDay Is Nothing OrElse SIPDay.Length = 0 Then
                                            ReDim SIPDay(0)
                                            ReDim SLNBR(0)
                                            ReDim SUPPL(0)
                                            ReDim Quantity(0)
                                            ReDim Amount(0)
                                        Else
                                            ReDim Preserve SIPDay(SIPDay.Length)
                                            ReDim Preserve SLNBR(SIPDay.Length)
                                            ReDim Preserve SUPPL(SIPDay.Length)
                                            ReDim Preserve Quantity(SIPDay.Length)
                                            ReDim Preserve Amount(SIPDay.Length)
                                        End If

                                        ' As in the case branch, the new last slot of every array
                                        ' receives this row's values.
                                        SIPDay(SIPDay.Length - 1) = rowView("SlipDateTime")
                                        SLNBR(SIPDay.Length - 1) = rowView("SupplySlipCode")

                                        'SUPPLが取得できなかった(NULL)時は仕入先コードそのものを仮納品書にセット
                                        Dim row As DataRow = Nothing

                                        If DB.GetSupplierInfo(rowView("SupplierCode"), row) = 0 AndAlso row IsNot Nothing Then
                                            SUPPL(SIPDay.Length - 1) = row("Name").ToString
                                        Else
                                            SUPPL(SIPDay.Length - 1) = rowView("SupplierCode").ToString
                                        End If

                                        'Quantityにバラの数をセット
                                        Quantity(SIPDay.Length - 1) = (SLCQS * caseAmount1)
                                        Amount(SIPDay.Length - 1) = rowView("GoodsAmount")
                                    End If
                                End If
                            Next

                        End If

                        'AAA  読込　DataRow    
                        Dim rowInOutSupply As DataRow = Nothing
                        ' The builder is bound to the Supply adapter only after all rows are
                        ' prepared, so it can generate the INSERT and UPDATE commands for the
                        ' single Update call.
                        objDbCmB = New OleDbCommandBuilder()

                        Dim tmpRowCnt() As DataRow = Nothing
                        Dim wkQuantity As Double = 0

                        '商品マスター検索（親データを取得する必要がある場合はデータを）
                        Dim tmpGoodsDataSet() As DataRow = Nothing
                        ' The product name is read from the master row and written into the Supply
                        ' key. The same name must therefore be found on later runs for an existing
                        ' row to match.
                        Dim tmpGoodsMasterGoodsName As String                                                           '商品名

                        'UPDATE用の商品コードの設定
                        '商品マスターの検索条件も同時に設定する
                        'UPDATEのキーは商品コード　なので商品コードの設定がかなり重要
                        If baseGoodsCode > 0 Then
                            '商品マスター検索（親データを取得する必要がある場合はデータを）
                            tmpGoodsDataSet = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & baseGoodsCode & "'")
                        Else
                            ' A positive baseGoodsCode replaces goodsCode both for the master
                            ' lookup and as the GoodsCode stored and matched in Supply. Slip lines
                            ' are still filtered by goodsCode, so a child product's slips
                            ' accumulate under the base product.
                            tmpGoodsDataSet = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & goodsCode & "'")
                        End If

                        'DataRowへのセット処理
                        If tmpGoodsDataSet IsNot Nothing AndAlso tmpGoodsDataSet.Length > 0 AndAlso SIPDay IsNot Nothing AndAlso SIPDay.Length > 0 Then

                            ' Writing happens only when the product master has a row and at least
                            ' one slip line was accepted. Otherwise nothing is saved and the
                            ' method still returns 0.
                            tmpGoodsMasterGoodsName = tmpGoodsDataSet(0).Item("GoodsName").ToString()                   '商品名称の設定

                            'DBにセットしておいた時間毎の売仮の数だけ処理
                            rowInOutSupply = Nothing
                            tmpRowCnt = Nothing

                            ' Each accepted slip line is merged into Supply separately, in the
                            ' order the filtered view returned them.
                            For cnt = 0 To SIPDay.Length - 1

                                '商品コードにより更新か新規追加かが分かる
                                '商品コードを書かない時は、goodsCodeを基として更新･新規追加を判断
                                If baseGoodsCode > 0 Then
                                    ' An existing row must match all ten columns: store, section,
                                    ' period, supply date, slip code, supplier name, product code,
                                    ' product name and capacity. Single quotes inside names are
                                    ' doubled so the filter expression stays valid.
                                    tmpRowCnt = _inOutSupplyDataSet.Tables("Supply").Select("StoreCode='" & storeCode & _
                                                                                            "' AND SectionCode='" & sectionCode & _
                                                                                            "' AND StartDay='" & startDay & _
                                                                                            "' AND EndDay='" & endDay & _
                                                                                            "' AND SupplyDay='" & SIPDay(cnt) & _
                                                                                            "' AND SlipCode='" & SLNBR(cnt) & _
                                                                                            "' AND SupplierName='" & SUPPL(cnt).Replace("'", "''") & _
                                                                                            "' AND GoodsCode='" & baseGoodsCode & _
                                                                                            "' AND GoodsName='" & tmpGoodsMasterGoodsName.Replace("'", "''") & _
                                                                                            "' AND Capacity='" & capacity & "'")    '更新データの検索
                                Else
                                    tmpRowCnt = _inOutSupplyDataSet.Tables("Supply").Select("StoreCode='" & storeCode & _
                                                                                            "' AND SectionCode='" & sectionCode & _
                                                                                            "' AND StartDay='" & startDay & _
                                                                                            "' AND EndDay='" & endDay & _
                                                                                            "' AND SupplyDay='" & SIPDay(cnt) & _
                                                                                            "' AND SlipCode='" & SLNBR(cnt) & _
                                                                                            "' AND SupplierName='" & SUPPL(cnt).Replace("'", "''") & _
                                                                                            "' AND GoodsCode='" & goodsCode & _
                                                                                            "' AND GoodsName='" & tmpGoodsMasterGoodsName.Replace("'", "''") & _
                                                                                            "' AND Capacity='" & capacity & "'")    '更新データの検索
                                End If


                                ' When a matching row exists, only ModifyDay is stamped here. Its
                                ' Quantity and Amount are added to below, not replaced.
                                If tmpRowCnt IsNot Nothing AndAlso tmpRowCnt.Length > 0 Then '更新
                                    rowInOutSupply = tmpRowCnt(0)
                                    rowInOutSupply.Item("ModifyDay") = Now
                                Else                                                        '新規追加
                                    ' A new row is added to the table before its columns are
                                    ' filled. CalcDay records its creation time, and Quantity and
                                    ' Amount start as null, which the next step reads as 0.
                                    rowInOutSupply = _inOutSupplyDataSet.Tables("Supply").NewRow
                                    _inOutSupplyDataSet.Tables("Supply").Rows.Add(rowInOutSupply)

                                    rowInOutSupply.Item("StoreCode") = storeCode
                                    rowInOutSupply.Item("SectionCode") = sectionCode
                                    rowInOutSupply.Item("StartDay") = startDay
                                    rowInOutSupply.Item("EndDay") = endDay
                                    rowInOutSupply.Item("SupplyDay") = SIPDay(cnt)
                                    rowInOutSupply.Item("SlipCode") = SLNBR(cnt)
                                    rowInOutSupply.Item("SupplierName") = SUPPL(cnt)

                                    If baseGoodsCode > 0 Then
                                        rowInOutSupply.Item("GoodsCode") = baseGoodsCode
                                    Else
                                        rowInOutSupply.Item("GoodsCode") = goodsCode
                                    End If

                                    rowInOutSupply.Item("GoodsName") = tmpGoodsMasterGoodsName
                                    rowInOutSupply.Item("Capacity") = capacity
                                    rowInOutSupply.Item("CalcDay") = Now
                                End If

                                ' A null or non-numeric stored Quantity counts as 0, and the slip
                                ' quantity is added to it. For example, a row holding 24 that
                                ' matches a 36 line ends at 60. Two slip lines with the same key
                                ' in one call also merge, because the second Select finds the row
                                ' the first one added.
                                wkQuantity = 0
                                If rowInOutSupply.Item("Quantity") Is DBNull.Value OrElse _
                                   Double.TryParse(rowInOutSupply.Item("Quantity").ToString(), wkQuantity) = False Then
                                    wkQuantity = 0
                                End If

                                'ここで0によって新規追加か更新データかが振り分けられる
                                rowInOutSupply.Item("Quantity") = Quantity(cnt) + wkQuantity

                                wkQuantity = 0
                                If rowInOutSupply.Item("Amount") Is DBNull.Value OrElse _
                                   Double.TryParse(rowInOutSupply.Item("Amount").ToString(), wkQuantity) = False Then
                                    wkQuantity = 0
                                End If

                                ' Amount is merged the same way as Quantity: the stored value (0
                                ' if null or unparsable) plus this line's GoodsAmount.
                                rowInOutSupply.Item("Amount") = Amount(cnt) + wkQuantity
                            Next

                            ' A single Update saves every added and modified row in the Supply
                            ' table, including changes made outside this call that are still
                            ' pending.
                            objDbCmB.DataAdapter = _inOutSupplyDataAdapter
                            objDbCmB.DataAdapter.Update(_inOutSupplyDataSet, "Supply")
                        End If
                    End If

                    ' Reached after a completed write, and also when there were no dates, no slip
                    ' dataset, no master row or no slip lines.
                    Result = 0
                Catch ex As Exception
                    ' Any exception, including a failed database update, is logged and returned as
                    ' 13078. Rows already changed in memory are left as they are.
                    Result = 13078
                    MyLog.WriteLog(Result & ":" & ex.Message, MyLog.LogType.Error)
                End Try
            End If

            Return Result
        End SyncLock
    End Function

    '===============================================================================
    '   機能：価格表番号取得
    ' 引数：(RET) 価格表番号
    ' 戻値：0=成功, 0以外=失敗
    '===============================================================================
    ''' <summary>
    ''' 価格表番号取得
    ''' </summary>
    ''' <param name="priceNumber">価格表番号</param>
    ''' <returns>
    ''' 0:success
    ''' <para> Excepition:Fail</para>
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetOrderPriceNumber(ByRef priceNumber As Integer) As Integer
        ' Returns 0 even when no price row matches; in that case priceNumber keeps the value the
        ' caller passed in.
        Dim Result As Integer = 0

        Try
            SyncLock syncObject
                '現在時間が時間帯に入る価格表番号を返す
                If Not _orderPriceNumberDataSet Is Nothing Then
                    Dim nowDateTime As Date = Now
                    ' Only price numbers greater than 0 are considered, sorted in descending
                    ' order. When time windows overlap, the highest number whose window contains
                    ' the current time is chosen.
                    Dim priceRows() As DataRow = _orderPriceNumberDataSet.Tables("PriceNumberMaster").Select("PriceNumber>'0'", "PriceNumber DESC")
                    If Not priceRows Is Nothing AndAlso priceRows.Length > 0 Then
                        Dim cnt As Integer
                        Dim startTime As Date
                        Dim endTime As Date
                        For cnt = 0 To priceRows.Length - 1
                            startTime = priceRows(cnt)("StartTime")
                            endTime = priceRows(cnt)("EndTime")
                            ' Only the time of day is compared, and both ends are inclusive. For
                            ' example, a row from 11:00 to 14:00 matches at 14:00:00 but not at
                            ' 14:00:01. A row whose end time is earlier than its start time never
                            ' satisfies both tests.
                            If startTime.TimeOfDay <= nowDateTime.TimeOfDay AndAlso endTime.TimeOfDay >= nowDateTime.TimeOfDay Then
                                ' The first match in the descending order is taken and the loop
                                ' stops.
                                priceNumber = priceRows(cnt)("PriceNumber")
                                Exit For
                            End If
                        Next
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            ' A failure such as a null StartTime or EndTime that cannot convert to Date ends in
            ' this error code.
            Result = 13107
        End Try

        Return Result
    End Function
    '===============================================================================
    '   機能：メニュー取得
    ' 引数：category : 区画
    '       [OUT]dataRow : メニューテーブルデータの配列
    ' 戻値：0=成功, 0以外=失敗
    '===============================================================================
    ''' <summary>
    ''' メニュー取得
    ''' </summary>
    ''' <param name="category">区画</param>
    ''' <param name="dataRow">メニューテーブルデータの配列</param>
    ''' <returns>
    ''' 0:success
    ''' <para> Excepition:Fail</para>
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetMenu(ByVal category As Integer, ByRef dataRow() As DataRow) As Integer
        Dim Result As Integer = 0

        Try
            SyncLock syncObject
                '指定された区画でメニューマスターをソートした配列を返す
                If Not _orderMenuDataSet Is Nothing Then
                    ' Rows come back ordered by Index ascending for the requested category. An
                    ' empty match gives an empty array, not Nothing.
                    Dim data() As DataRow = _orderMenuDataSet.Tables("MenuMaster").Select("Category='" & category & "'", "Index ASC")
                    If Not data Is Nothing Then
                        ' The caller's array is replaced only when the menu dataset is loaded;
                        ' otherwise it keeps whatever it held, and the method still returns 0.
                        dataRow = data
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            Result = 13108
        End Try

        Return Result
    End Function

    '===============================================================================
    '   機能：商品区画名称一覧取得
    ' 引数：[IN]categoryLength : 区画数
    '       [OUT]dataRow : 区画テーブルデータの配列
    ' 戻値：0=成功, 0以外=失敗
    '===============================================================================
    ''' <summary>
    ''' 商品区画名称一覧取得
    ''' </summary>
    ''' <param name="categoryLength">区画数</param>
    ''' <param name="dataRow">区画テーブルデータの配列</param>
    ''' <returns>
    ''' 0:success
    ''' <para> Excepition:Fail</para>
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetMenuCategoryName(ByVal categoryLength As Integer, ByRef dataRow() As DataRow) As Integer
        Dim Result As Integer = 0

        Try
            SyncLock syncObject
                '指定された区画数で区画マスターをソートした配列を返す
                If Not _orderCategoryDataSet Is Nothing Then
                    ' Every category number up to and including categoryLength is returned in
                    ' ascending order. For example, categoryLength = 3 returns categories 1, 2 and
                    ' 3 if they exist.
                    Dim data() As DataRow = _orderCategoryDataSet.Tables("CategoryMaster").Select("Category<='" & categoryLength & "'", "Category ASC")
                    If Not data Is Nothing Then
                        dataRow = data
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            Result = 13109
        End Try

        Return Result
    End Function
    '===============================================================================
    '   機能：テーブル状態一覧取得
    ' 引数：[OUT]dataRow : テーブルマスターデータの配列
    ' 戻値：0=成功, 0以外=失敗
    '===============================================================================
    ''' <summary>
    ''' テーブル状態一覧取得
    ''' </summary>
    ''' <param name="dataRow">テーブルマスターデータの配列</param>
    ''' <returns>
    ''' 0:success
    ''' <para> Excepition:Fail</para>
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetTableState(ByRef dataRow() As DataRow) As Integer
        Dim Result As Integer = 0

        Try
            SyncLock syncObject
                'テーブルマスターの全データの配列を返す
                If Not _orderTableDataSet Is Nothing Then
                    ' Select with no filter returns every TableMaster row in the table's current
                    ' order.
                    Dim data() As DataRow = _orderTableDataSet.Tables("TableMaster").Select()
                    ' An empty table leaves the caller's array unchanged, and the method still
                    ' returns 0.
                    If Not data Is Nothing AndAlso data.Length > 0 Then
                        dataRow = data
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            Result = 13110
        End Try

        Return Result
    End Function
    ''' <summary>
    ''' テーブル情報取得
    ''' </summary>
    ''' <param name="tableNumber">テーブル番号</param>
    ''' <param name="dataRow">テーブルマスターデータの配列</param>
    ''' <returns>
    ''' 0:success
    ''' <para> Excepition:Fail</para>
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetTableInfo(ByVal tableNumber As String, ByRef dataRow As DataRow) As Integer
        Dim Result As Integer = 0

        Try
            SyncLock syncObject
                '指定されたテーブル番号のテーブルマスターデータを返す
                If Not _orderTableDataSet Is Nothing Then
                    ' When more than one row has the same number, only the first match is
                    ' returned. With no match the caller's row is left as it was.
                    Dim data() As DataRow = _orderTableDataSet.Tables("TableMaster").Select("TableNumber='" & tableNumber & "'")
                    If Not data Is Nothing AndAlso data.Length > 0 Then
                        dataRow = data(0)
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            Result = 13111
        End Try

        Return Result
    End Function
    ''' <summary>
    ''' 指定された会員がいるテーブルを取得
    ''' </summary>
    ''' <param name="customerCode">会員コード</param>
    ''' <param name="tableNumber">テーブル番号配列</param>
    ''' <returns>
    ''' 0:success
    ''' <para> Excepition:Fail</para>
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetTableNumber(ByVal customerCode As String, ByRef tableNumber() As Integer) As Integer
        Dim Result As Integer = 0

        Try
            SyncLock syncObject
                'テーブルマスターをソートした配列を返す
                If Not _orderTableDataSet Is Nothing Then
                    ' Every table assigned to this customer is collected, ordered by table number.
                    ' This lists the tables one customer occupies.
                    Dim data() As DataRow = _orderTableDataSet.Tables("TableMaster").Select("CustomerCode='" & customerCode & "'", "TableNumber ASC")
                    If Not data Is Nothing AndAlso data.Length > 0 Then
                        ' The output array is sized exactly to the number of matches. With no
                        ' match it is left untouched, so the caller cannot tell "none" from
                        ' success by the return code alone.
                        ReDim tableNumber(data.Length - 1)
                        Dim cnt As Integer
                        For cnt = 0 To data.Length - 1
                            tableNumber(cnt) = data(cnt)("TableNumber")
                        Next
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            Result = 13112
        End Try

        Return Result
    End Function
    ''' <summary>
    ''' テーブル状態書込
    ''' </summary>
    ''' <param name="tableNumber">テーブル番号</param>
    ''' <param name="state">変更する状態
    ''' <para>ACCEPT_ON     : 仮受付開始</para>
    ''' <para>ACCEPT_CANCEL : 仮受付取止 </para>
    ''' <para>RESERVE_ON    : 予約開始</para>
    ''' <para>RESERVE_CANCEL: 予約取消</para>
    ''' <para>CLEAN         : 後片付け終了</para>
    ''' </param>
    ''' <returns>
    ''' 0:Success
    ''' <para>Exception:Fail</para>
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function PutTableState(ByVal tableNumber As String, ByVal state As String) As Integer
        ' Result stays 1 when the table dataset is missing or the table number is not found. It
        ' becomes 0 once the row is found, whether or not a state change was applied.
        Dim Result As Integer = 1

        Dim tableRows() As DataRow
        Dim objDbCmb As OleDbCommandBuilder

        Try
            SyncLock syncObject
                If Not _orderTableDataSet Is Nothing Then
                    '指定されたテーブル番号の状態を変更
                    tableRows = _orderTableDataSet.Tables("TableMaster").Select("TableNumber='" & tableNumber & "'")
                    If Not tableRows Is Nothing AndAlso tableRows.Length > 0 Then
                        ' Each state is applied only from its expected prior value. ACCEPT_ON
                        ' takes AcceptStatus 1 to 2 and ACCEPT_CANCEL takes 2 to 1, both only when
                        ' no customer is set; DBNull converts to an empty string here. RESERVE_ON
                        ' and RESERVE_CANCEL toggle ReserveStatus between 1 and 2. CLEAN needs
                        ' AcceptStatus above 2. Any other input changes nothing.
                        objDbCmb = New OleDbCommandBuilder
                        If state = "ACCEPT_ON" AndAlso _
                            tableRows(0)("CustomerCode").ToString = "" AndAlso _
                            tableRows(0)("AcceptStatus").ToString = "1" Then
                            '仮受付開始
                            tableRows(0)("AcceptStatus") = "2"
                            objDbCmb.DataAdapter = _orderTableDataAdapter
                            objDbCmb.DataAdapter.Update(_orderTableDataSet, "TableMaster")
                        ElseIf state = "ACCEPT_CANCEL" AndAlso _
                            tableRows(0)("CustomerCode").ToString = "" AndAlso _
                            tableRows(0)("AcceptStatus").ToString = "2" Then
                            '仮受付取止
                            tableRows(0)("AcceptStatus") = "1"
                            objDbCmb.DataAdapter = _orderTableDataAdapter
                            objDbCmb.DataAdapter.Update(_orderTableDataSet, "TableMaster")
                        ElseIf state = "RESERVE_ON" AndAlso _
                            tableRows(0)("ReserveStatus").ToString = "1" Then
                            '予約開始
                            tableRows(0)("ReserveStatus") = "2"
                            objDbCmb.DataAdapter = _orderTableDataAdapter
                            objDbCmb.DataAdapter.Update(_orderTableDataSet, "TableMaster")
                        ElseIf state = "RESERVE_CANCEL" AndAlso _
                            tableRows(0)("ReserveStatus").ToString = "2" Then
                            '予約取消
                            tableRows(0)("ReserveStatus") = "1"
                            objDbCmb.DataAdapter = _orderTableDataAdapter
                            objDbCmb.DataAdapter.Update(_orderTableDataSet, "TableMaster")
                        ElseIf state = "CLEAN" AndAlso _
                            CInt(tableRows(0)("AcceptStatus")) > 2 Then
                            '後片付け完了
                            tableRows(0)("CustomerCode") = System.DBNull.Value
                            ' Cleaning clears the customer and returns AcceptStatus to 1. A null
                            ' AcceptStatus makes the CInt above throw, so the method returns
                            ' 13113.
                            tableRows(0)("AcceptStatus") = "1"
                            objDbCmb.DataAdapter = _orderTableDataAdapter
                            objDbCmb.DataAdapter.Update(_orderTableDataSet, "TableMaster")
                        End If
                        ' The whole TableMaster table is sent to the database in each branch that
                        ' changed a row, so other pending edits to that table are saved too.
                        Result = 0
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            Result = 13113
        End Try

        Return Result
    End Function
    ''' <summary>
    ''' テーブル移動（会員情報移動）
    ''' </summary>
    ''' <param name="srcTableNumber">移動元テーブル番号</param>
    ''' <param name="destTableNumber">移動先テーブル番号</param>
    ''' <param name="userName">設定した値をPrinterに送る</param>
    ''' <returns>
    ''' 0:Success
    ''' <para>Exception:Fail</para>
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function MoveTable(ByVal srcTableNumber As Integer, ByVal destTableNumber As Integer, ByVal userName As String) As Integer
        ' Result 1 means one of the two tables was not found or the customer dataset is not
        ' loaded. Even in the latter case the table swap has already been saved.
        Dim Result As Integer = 1

        Dim dataRow1() As DataRow
        Dim dataRow2() As DataRow
        Dim objDbCmb As OleDbCommandBuilder

        Try
            SyncLock syncObject
                If Not _orderTableDataSet Is Nothing Then
                    dataRow1 = _orderTableDataSet.Tables("TableMaster").Select("TableNumber='" & srcTableNumber & "'")
                    If Not dataRow1 Is Nothing AndAlso dataRow1.Length > 0 Then
                        dataRow2 = _orderTableDataSet.Tables("TableMaster").Select("TableNumber='" & destTableNumber & "'")
                        If Not dataRow2 Is Nothing AndAlso dataRow2.Length > 0 Then
                            Dim srcCustomerCode As Integer = 0
                            ' A null customer code is read as 0, and 0 is written back as DBNull
                            ' below. This keeps empty tables empty after the swap.
                            If dataRow1(0)("CustomerCode") IsNot DBNull.Value Then srcCustomerCode = dataRow1(0)("CustomerCode")
                            Dim srcAcceptStatus As Integer = dataRow1(0)("AcceptStatus")

                            Dim destCustomerCode As Integer = 0
                            If dataRow2(0)("CustomerCode") IsNot DBNull.Value Then destCustomerCode = dataRow2(0)("CustomerCode")
                            Dim destAcceptStatus As Integer = dataRow2(0)("AcceptStatus")

                            ' The two tables exchange CustomerCode and AcceptStatus. For example,
                            ' moving customer 15 from table 3 to empty table 7 leaves table 3
                            ' empty and table 7 holding 15, each with the other's previous status.
                            If destCustomerCode = 0 Then
                                dataRow1(0)("CustomerCode") = System.DBNull.Value
                            Else
                                dataRow1(0)("CustomerCode") = destCustomerCode
                            End If
                            dataRow1(0)("AcceptStatus") = destAcceptStatus
                            If srcCustomerCode = 0 Then
                                dataRow2(0)("CustomerCode") = System.DBNull.Value
                            Else
                                dataRow2(0)("CustomerCode") = srcCustomerCode
                            End If
                            dataRow2(0)("AcceptStatus") = srcAcceptStatus

                            objDbCmb = New OleDbCommandBuilder
                            objDbCmb.DataAdapter = _orderTableDataAdapter
                            ' The table swap is saved before any customer work. A later failure
                            ' returns 13114, but the swapped tables stay saved.
                            objDbCmb.DataAdapter.Update(_orderTableDataSet, "TableMaster")

                            If Not _orderCustomerDataSet Is Nothing Then
                                Dim cnt As Integer = 0
                                Dim dataRow3() As DataRow
                                ' The source customer's record is looked up. When the source table
                                ' was empty the code is 0, which finds a row only if customer 0
                                ' exists.
                                dataRow3 = _orderCustomerDataSet.Tables("CustomerMaster").Select("CustomerCode='" & srcCustomerCode & "'")
                                If Not dataRow3 Is Nothing AndAlso dataRow3.Length > 0 Then
                                    '会員情報のメインテーブル番号が移動前の時、
                                    If CInt(dataRow3(0)("MainTableNumber")) = srcTableNumber Then
                                        ' MainTableNumber follows the move only if it pointed at
                                        ' the source table. A customer whose main table is
                                        ' elsewhere keeps it. cnt marks that CustomerMaster needs
                                        ' saving.
                                        dataRow3(0)("MainTableNumber") = destTableNumber
                                        cnt = 1
                                    End If
                                    '会員情報をプリンタに送る
                                    Dim Data(9) As String

                                    ' The ten-slot array carries table number, customer code, head
                                    ' counts, main table and user name in fixed positions, and the
                                    ' destination table in slot 9, for PutOrderSlip.
                                    Data(0) = srcTableNumber.ToString   'テーブルNo 
                                    Data(1) = srcCustomerCode.ToString  '会員コード
                                    Data(2) = dataRow3(0)("Man").ToString   '男
                                    Data(3) = dataRow3(0)("Woman").ToString '女
                                    Data(4) = dataRow3(0)("Child").ToString  '子供
                                    ' This is read after the update above, so it holds the main
                                    ' table as it stands after the move.
                                    Data(5) = dataRow3(0)("MainTableNumber").ToString   'メインのテーブル番号
                                    Data(6) = userName           'ユーザー名
                                    Data(7) = "0"
                                    Data(8) = "1"
                                    Data(9) = destTableNumber.ToString

                                    ' PutOrderSlip's result is stored in Result, but Result is set
                                    ' to 0 further down, so a failure reported by this call does
                                    ' not reach the caller.
                                    Result = PutOrderSlip(Data, Nothing)
                                End If
                                Dim dataRow4() As DataRow
                                ' The same update and slip are done for the customer who was at
                                ' the destination table. Its MainTableNumber moves to the source
                                ' table when it pointed at the destination.
                                dataRow4 = _orderCustomerDataSet.Tables("CustomerMaster").Select("CustomerCode='" & destCustomerCode & "'")
                                If Not dataRow4 Is Nothing AndAlso dataRow4.Length > 0 Then
                                    '会員情報のメインテーブル番号が移動前の時、
                                    If CInt(dataRow4(0)("MainTableNumber")) = destTableNumber Then
                                        dataRow4(0)("MainTableNumber") = srcTableNumber
                                        cnt = 1
                                    End If
                                    '会員情報をプリンタに送る
                                    Dim Data(9) As String

                                    Data(0) = destTableNumber.ToString      'テーブルNo 
                                    Data(1) = destCustomerCode.ToString     '会員コード 
                                    Data(2) = dataRow4(0)("Man").ToString   '男
                                    Data(3) = dataRow4(0)("Woman").ToString '女 
                                    Data(4) = dataRow4(0)("Child").ToString   '子供
                                    Data(5) = dataRow4(0)("MainTableNumber").ToString    'メインのテーブル番号
                                    Data(6) = userName           'ユーザー名
                                    Data(7) = "0"
                                    Data(8) = "1"
                                    Data(9) = destTableNumber.ToString

                                    Result = PutOrderSlip(Data, Nothing)
                                End If
                                ' CustomerMaster is saved only when at least one MainTableNumber
                                ' changed. The builder is rebound from the table adapter to the
                                ' customer adapter for this Update.
                                If cnt = 1 Then
                                    objDbCmb.DataAdapter = _orderCustomerDataAdapter
                                    objDbCmb.DataAdapter.Update(_orderCustomerDataSet, "CustomerMaster")
                                End If
                                ' Success is reported only when the customer dataset is loaded,
                                ' whatever the two PutOrderSlip calls returned.
                                Result = 0
                            End If
                        End If
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            Result = 13114
        End Try

        Return Result
    End Function
End Class
