' Corrects stored data in shared in-memory tables and writes the changes back through their OleDb
' adapters, and also builds a report that compares customer special prices with sales and price
' history. Each of the four correction functions takes the shared syncObject lock and edits rows
' returned by DataTable.Select. It then attaches an OleDbCommandBuilder to the matching adapter so
' that Update can generate the SQL and save the changed rows. They return 0 after the final save
' and 12290 after any exception, which is logged through MyLog; otherwise they return 1. AddTest14
' checks each customer price row against the goods master, the per-store goods price, the old
' price table and the purchase history, appends lines to four ByRef report texts, and calls
' PutCustomerPrice if the user chooses to in a dialog.
Partial Public Class DB


    '-------------------------------------------------------
    '引数     : なし
    '戻り値   : 0    = 成功
    '           12290= 失敗
    '機能説明 : 部門の消費税区分と軽減税率区分を変更する
    '作成日   : 2021/12/11
    '-------------------------------------------------------
    Public Shared Function sectionPoint0TaxConfig2() As Integer

        ' nResult starts at 1, so the result stays 1 when _sectionDataSet is Nothing and nothing
        ' is changed or saved.
        Dim nResult As Integer = 1
        Dim objOleDbCommandBuilder As OleDb.OleDbCommandBuilder

        Dim dataRows As DataRow()
        Dim I As Integer

        Try

            ' Holding syncObject keeps other code that locks the same object from reading or
            ' editing the shared section dataset and adapter while rows are rewritten and saved.
            SyncLock syncObject

                If _sectionDataSet Is Nothing = False Then

                    ' Select with no filter returns every row of SectionMaster, so every section
                    ' gets TaxConfig 2 and Point 1 with no condition.
                    dataRows = _sectionDataSet.Tables("SectionMaster").Select

                    If dataRows Is Nothing = False AndAlso dataRows.Length > 0 Then
                        For I = 0 To dataRows.Length - 1
                            dataRows(I).Item("TaxConfig") = 2
                            dataRows(I).Item("Point") = 1
                        Next
                    End If

                    ' The command builder derives the update command from the adapter's select
                    ' command, which needs a primary key or unique column in the source table;
                    ' Update then sends only the rows whose RowState changed.
                    objOleDbCommandBuilder = New OleDb.OleDbCommandBuilder()
                    objOleDbCommandBuilder.DataAdapter = _sectionDataAdapter
                    objOleDbCommandBuilder.DataAdapter.Update(_sectionDataSet, "SectionMaster")

                    ' Success is reported only after Update returns; an exception from Update
                    ' skips this line and goes to the Catch.
                    nResult = 0

                End If

            End SyncLock

        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.ERROR)
            ' Any failure, including a save error, is logged and reported as 12290; rows edited
            ' before the failure remain changed in the in-memory dataset.
            nResult = 12290
        End Try

        Return nResult

    End Function


    '-------------------------------------------------------
    '引数     : なし
    '戻り値   : 0    = 成功
    '           12290= 失敗
    '機能説明 : タバコポイント0変更
    '作成日   : 2021/12/16
    '-------------------------------------------------------
    Public Shared Function tabacoPoint0() As Integer

        ' Works in two phases. First it sets Point 2 on every goods row whose SectionCode is 22
        ' and saves. Then it loads the old goods table and copies Capacity and CaseAmount onto
        ' matching GoodsMaster rows, and saves again. nResult stays 1 if _goodsDataSet is Nothing
        ' or openDB does not return 0, and in the second case the Point change has already been
        ' saved.
        Dim nResult As Integer = 1
        Dim objOleDbCommandBuilder As OleDb.OleDbCommandBuilder

        Dim dataRows As DataRow()
        Dim I As Integer
        Dim sectionCode As Integer

        Dim dataRows_c As DataRow()
        Dim II As Integer

        Dim goodsCode As Double
        Dim dataRowsRef_c As DataRow()

        Try

            SyncLock syncObject

                If _goodsDataSet Is Nothing = False Then

                    'タバコ部門は変わらないと思うので、決め打ちする
                    sectionCode = 22

                    dataRows = _goodsDataSet.Tables("GoodsMaster").Select()

                    If dataRows Is Nothing = False AndAlso dataRows.Length > 0 Then

                        For I = 0 To dataRows.Length - 1

                            ' Rows with a null SectionCode are skipped before CInt, which would
                            ' throw on DBNull and send the whole run to the Catch.
                            If dataRows(I).Item("SectionCode") Is DBNull.Value = False Then
                                If CInt(dataRows(I).Item("SectionCode")) = sectionCode Then
                                    dataRows(I).Item("Point") = 2
                                End If
                            End If

                        Next
                    End If

                    objOleDbCommandBuilder = New OleDb.OleDbCommandBuilder()
                    objOleDbCommandBuilder.DataAdapter = _goodsDataAdapter
                    ' This first save commits the Point change before the old table is opened, so
                    ' a later openDB failure does not undo it.
                    objOleDbCommandBuilder.DataAdapter.Update(_goodsDataSet, "GoodsMaster")

                    ' The copy step reads the table 商品マスタ from _goodsPriceOldDataSet, so it runs
                    ' only when openDB, given that dataset, its adapter and the path
                    ' goodsPricePath(1), returns 0.
                    If openDB(1, goodsPricePath(1), "商品マスタ", _goodsPriceOldDataAdapter, _goodsPriceOldDataSet) = 0 Then

                        dataRows_c = _goodsPriceOldDataSet.Tables("商品マスタ").Select

                        If dataRows_c Is Nothing = False AndAlso dataRows_c.Length > 0 Then

                            goodsCode = 0

                            For II = 0 To dataRows_c.Length - 1

                                ' goodsCode is reset for each row. Rows with a null, non-numeric,
                                ' zero or negative code are skipped.
                                goodsCode = 0

                                If dataRows_c(II).Item("GoodsCode") Is DBNull.Value = False AndAlso Double.TryParse(dataRows_c(II).Item("GoodsCode").ToString(), goodsCode) Then
                                    If goodsCode > 0 Then

                                        ' The filter uses goodsCode's string form, so 4901234
                                        ' becomes GoodsCode='4901234'. Only the first matching
                                        ' GoodsMaster row is updated, and old rows with no match
                                        ' are ignored.
                                        dataRowsRef_c = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & goodsCode & "'")

                                        If dataRowsRef_c Is Nothing = False AndAlso dataRowsRef_c.Length > 0 Then
                                            dataRowsRef_c(0).Item("Capacity") = dataRows_c(II).Item("Capacity")
                                            dataRowsRef_c(0).Item("CaseAmount") = dataRows_c(II).Item("CaseAmount")
                                        End If

                                    End If

                                End If

                                ' Prints progress about every twentieth of the rows. With 101 rows
                                ' the step is CInt(100/20)=5, so indices 0, 5, 10 and so on print,
                                ' and II=50 prints CInt(50/100*100)=50%. Math.Max keeps the step
                                ' at least 1 for fewer than 21 rows, which avoids Mod by zero, and
                                ' the Length > 1 test avoids dividing by zero in the percentage.
                                ' DoEvents lets the UI process messages during the long loop.
                                If dataRows_c.Length > 1 AndAlso (II Mod Math.Max(1, CInt((dataRows_c.Length - 1) / 20))) = 0 Then
                                    Console.WriteLine((CInt((II / (dataRows_c.Length - 1)) * 100) & "%"))
                                    Application.DoEvents()
                                End If

                            Next
                        End If

                        ' This reuses the builder made above on the same adapter to save the
                        ' Capacity and CaseAmount changes.
                        objOleDbCommandBuilder.DataAdapter = _goodsDataAdapter
                        ' The second save sends the Capacity and CaseAmount edits, and nResult
                        ' becomes 0 only on this path.
                        objOleDbCommandBuilder.DataAdapter.Update(_goodsDataSet, "GoodsMaster")
                        nResult = 0

                    End If

                End If

            End SyncLock

        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.ERROR)
            nResult = 12290
        End Try

        Return nResult

    End Function

    '-------------------------------------------------------
    '引数     : なし
    '戻り値   : 0    = 成功
    '           12290= 失敗
    '機能説明 : DBバージョン20120404　売上税区分の変更
    '作成日   : 2021/12/16
    '-------------------------------------------------------
    Public Shared Function a20120404() As Integer

        ' Applies a fixed list of TaxConfig corrections to OutStoreSlipItemMaster rows for store 1
        ' and register 1. Returns 1 without saving when _outstoreSlipDataSet is Nothing.
        Dim nResult As Integer = 1
        Dim objOleDbCommandBuilder As OleDb.OleDbCommandBuilder


        Dim regiCode As Integer
        Dim storeCode As Integer

        Dim outStroreSlipCodeArray As Integer()
        Dim slipIndexArray As Integer()
        Dim taxConfigArray As Integer()

        Dim I As Integer

        Dim dataRows As DataRow()

        Try

            SyncLock syncObject

                If _outstoreSlipDataSet Is Nothing = False Then

                    storeCode = 1
                    regiCode = 1

                    outStroreSlipCodeArray = New Integer() {3964, 4172, 4173, 4293, 4507, 4677, 4763, 4854, 4908, 4977, 5166}
                    slipIndexArray = New Integer() {8, 5, 3, 12, 15, 7, 9, 14, 3, 5, 18}
                    taxConfigArray = New Integer() {10, 10, 1, 1, 1, 1, 1, 1, 1, 1, 1}

                    For I = 0 To outStroreSlipCodeArray.Length - 1

                        ' The filter matches all four key columns, with each value quoted. Only
                        ' the first returned row is changed, so any further rows with the same
                        ' keys keep their old TaxConfig.
                        dataRows = _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").Select("StoreCode='" & storeCode & "'" & _
                                                                                            " AND RegiCode='" & regiCode & "'" & _
                                                                                            " AND OutStoreSlipCode='" & outStroreSlipCodeArray(I) & "'" & _
                                                                                            " AND SlipIndex='" & slipIndexArray(I) & "'")
                        ' A missing row is skipped, so the function still saves and returns 0 when
                        ' none of the listed slips exist.
                        If dataRows Is Nothing = False AndAlso dataRows.Length > 0 Then
                            dataRows(0).Item("TaxConfig") = taxConfigArray(I)
                        Else
                            'データがないよう
                        End If

                    Next

                    ' The rows live in _outstoreSlipDataSet but are saved through
                    ' _outstoreSlipItemDataAdapter, whose select command has to read the same item
                    ' table for the generated update to match these rows.
                    objOleDbCommandBuilder = New OleDb.OleDbCommandBuilder()
                    objOleDbCommandBuilder.DataAdapter = _outstoreSlipItemDataAdapter
                    objOleDbCommandBuilder.DataAdapter.Update(_outstoreSlipDataSet, "OutStoreSlipItemMaster")

                    nResult = 0

                End If

            End SyncLock

        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.ERROR)
            nResult = 12290
        End Try

        Return nResult

    End Function

    '-------------------------------------------------------
    '引数     : なし
    '戻り値   : 0    = 成功
    '           12290= 失敗
    '機能説明 : 値引き２％非課税の消費税区分変更
    '作成日   : 2021/12/21
    '-------------------------------------------------------
    Public Shared Function discountTax2modify() As Integer

        ' Follows the same pattern as a20120404, with a single target (store 1, register 1, slip
        ' 3879, SlipIndex 2) set to TaxConfig 10. To add targets, extend both arrays together;
        ' taxConfig stays one value shared by all of them.
        Dim nResult As Integer = 1
        Dim objOleDbCommandBuilder As OleDb.OleDbCommandBuilder


        Dim regiCode As Integer
        Dim storeCode As Integer

        Dim outStroreSlipCodeArray As Integer()
        Dim slipIndexArray As Integer()
        Dim taxConfig As Integer

        Dim I As Integer

        Dim dataRows As DataRow()

        Try

            SyncLock syncObject

                If _outstoreSlipDataSet Is Nothing = False Then

                    storeCode = 1
                    regiCode = 1

                    outStroreSlipCodeArray = New Integer() {3879}
                    slipIndexArray = New Integer() {2}
                    taxConfig = 10

                    For I = 0 To outStroreSlipCodeArray.Length - 1

                        dataRows = _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").Select("StoreCode='" & storeCode & "'" & _
                                                                                            " AND RegiCode='" & regiCode & "'" & _
                                                                                            " AND OutStoreSlipCode='" & outStroreSlipCodeArray(I) & "'" & _
                                                                                            " AND SlipIndex='" & slipIndexArray(I) & "'")
                        If dataRows Is Nothing = False AndAlso dataRows.Length > 0 Then
                            dataRows(0).Item("TaxConfig") = taxConfig
                        Else
                            'データがないよう
                        End If

                    Next

                    objOleDbCommandBuilder = New OleDb.OleDbCommandBuilder()
                    objOleDbCommandBuilder.DataAdapter = _outstoreSlipItemDataAdapter
                    objOleDbCommandBuilder.DataAdapter.Update(_outstoreSlipDataSet, "OutStoreSlipItemMaster")

                    nResult = 0

                End If

            End SyncLock

        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.ERROR)
            nResult = 12290
        End Try

        Return nResult

    End Function

    ''' <summary>
    ''' Walks every CustomerPriceMaster row and sorts it into four report texts returned through
    ''' txt1 to txt4, whose headings are set below. It needs _customerPriceDataSet and
    ''' _goodsPriceOldDataSet to be loaded, and it expects _goodsDataSet and _goodsPriceDataSet to
    ''' be loaded as well. Writing through PutCustomerPrice happens only if the user chooses it in
    ''' the dialog.
    ''' </summary>
    Public Shared Function AddTest14(ByRef txt1 As String, ByRef txt2 As String, ByRef txt3 As String, ByRef txt4 As String) As Integer

        Dim nReturn As Integer = 1

        Try

            If _customerPriceDataSet Is Nothing = False AndAlso _goodsPriceOldDataSet Is Nothing = False Then

                Dim I As Integer = 0
                Dim dtRows As DataRow() = _customerPriceDataSet.Tables("CustomerPriceMaster").Select()

                If dtRows Is Nothing = False AndAlso dtRows.Length > 0 Then

                    ' 確認メッセージ
                    Dim isNotInsert As Boolean = False
                    ' Answering No sets isNotInsert, and only then do the branches below call
                    ' PutCustomerPrice; answering Yes builds the reports without writing anything.
                    ' The dialog is shown once, before the loop, and only when there is at least
                    ' one customer price row.
                    If System.Windows.Forms.MessageBox.Show("特単登録せずに見ますか？" & vbCrLf & _
                                                              "「いいえ」で、登録します", _
                                                              "確認", _
                                                              Windows.Forms.MessageBoxButtons.YesNo, _
                                                              Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        isNotInsert = True
                    End If
                    Dim flgCurrentIsBaraZero As Boolean = False
                    Dim flgCurrentIsCaseZero As Boolean = False

                    Dim buyHistIds As Integer() = Nothing
                    Dim buyHistCaseQty As Integer() = Nothing
                    Dim buyHistBaras As Double() = Nothing
                    Dim buyHistCases As Double() = Nothing
                    Dim buyHistDates As DateTime() = Nothing

                    ' These price holders live outside the loop. The two master prices are reset
                    ' for each row, and the two old prices are overwritten by TryParse whenever an
                    ' old price row exists; a failed parse yields 0.
                    Dim customerPriceBaraInOld As Double = 0
                    Dim customerPriceCaseInOld As Double = 0
                    Dim goodsPriceBaraInMaster As Double = 0
                    Dim goodsPriceCaseInMaster As Double = 0

                    txt1 = "販売価格履歴が２個以上のもの" & vbCrLf
                    Dim count1 As Integer = 0

                    txt2 = "販売価格履歴が１個だけど、旧特単とも通常店頭価格とも違うもの" & vbCrLf
                    Dim count2 As Integer = 0

                    txt3 = "販売履歴があり、旧特単に登録されていなかったもの" & vbCrLf
                    Dim count3 As Integer = 0

                    txt4 = "販売履歴がないが、価格登録されているもの" & vbCrLf
                    Dim count4 As Integer = 0

                    For I = 0 To dtRows.Length - 1

                        Dim storeCode As Integer
                        ' These implicit conversions expect StoreCode, CustomerCode and GoodsCode
                        ' to be non-null. A DBNull here throws and ends the whole walk through the
                        ' Catch, leaving the reports partial.
                        storeCode = dtRows(I).Item("StoreCode")

                        Dim customerCode As Double
                        customerCode = dtRows(I).Item("CustomerCode")

                        Dim goodsCode As Double
                        goodsCode = dtRows(I).Item("GoodsCode")

                        'バラ単価
                        Dim price As Double
                        If dtRows(I).Item("Price") Is DBNull.Value = False Then
                            price = dtRows(I).Item("Price")
                        Else
                            price = 0
                        End If


                        'ケース単価
                        Dim casePrice As Double
                        If dtRows(I).Item("CasePrice") Is DBNull.Value = False Then
                            casePrice = dtRows(I).Item("CasePrice")
                        Else
                            casePrice = 0
                        End If
                        '消費税
                        Dim taxConfig As Integer
                        If dtRows(I).Item("TaxConfig") Is DBNull.Value = False Then
                            taxConfig = dtRows(I).Item("TaxConfig")
                        Else
                            taxConfig = 0
                        End If

                        flgCurrentIsBaraZero = False
                        flgCurrentIsCaseZero = False
                        goodsPriceBaraInMaster = 0
                        goodsPriceCaseInMaster = 0

                        ' 商品マスターの単価情報も検索する
                        Dim dtGoodsInMasterRows As DataRow() = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & goodsCode & "'")
                        If dtGoodsInMasterRows Is Nothing = False AndAlso dtGoodsInMasterRows.Length > 0 Then
                            'バラ単価
                            If dtGoodsInMasterRows(0).Item("Price") Is DBNull.Value = False Then
                                goodsPriceBaraInMaster = dtGoodsInMasterRows(0).Item("Price")
                            End If
                            'ケース単価
                            If dtGoodsInMasterRows(0).Item("CasePrice") Is DBNull.Value = False Then
                                goodsPriceCaseInMaster = dtGoodsInMasterRows(0).Item("CasePrice")
                            End If
                            '消費税
                            If dtGoodsInMasterRows(0).Item("TaxConfig") Is DBNull.Value = False Then
                                taxConfig = dtGoodsInMasterRows(0).Item("TaxConfig")
                            End If

                            Dim dtGoodsInTableRows As DataRow() = _goodsPriceDataSet.Tables("GoodsPrice").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "'")
                            If dtGoodsInTableRows Is Nothing = False AndAlso dtGoodsInTableRows.Length > 0 Then
                                If dtGoodsInTableRows(0).Item("Price") Is DBNull.Value = False Then
                                    Double.TryParse(dtGoodsInTableRows(0).Item("Price").ToString(), goodsPriceBaraInMaster)
                                End If
                                If dtGoodsInTableRows(0).Item("CasePrice") Is DBNull.Value = False Then
                                    Double.TryParse(dtGoodsInTableRows(0).Item("CasePrice").ToString(), goodsPriceCaseInMaster)
                                End If
                            End If
                        End If

                        Dim goodTypeCurrent As DataRow = Nothing
                        ' The name and GoodsType come from GetGoodsInfo. A missing goods row
                        ' leaves the name Nothing, except for code -2. GoodsType defaults to 1, so
                        ' only a found row with GoodsType 8 skips the purchase history lookups
                        ' below.
                        GetGoodsInfo(goodsCode.ToString(), True, goodTypeCurrent)
                        Dim goodsNameCurrent As String = Nothing
                        If goodTypeCurrent Is Nothing = False Then
                            goodsNameCurrent = goodTypeCurrent("GoodsName").ToString()
                        ElseIf goodsCode = -2 Then
                            goodsNameCurrent = "伝票値引"
                        End If
                        Dim goodsTypeCurrent As Integer = 1
                        If goodTypeCurrent Is Nothing = False AndAlso goodTypeCurrent("GoodsType") Is DBNull.Value = False Then Integer.TryParse(goodTypeCurrent("GoodsType").ToString(), goodsTypeCurrent)

                        Dim customerInfo As DataRow = Nothing
                        GetCustomerInfo(storeCode, customerCode, customerInfo)
                        Dim customerNameCurrent As String = Nothing
                        If customerInfo Is Nothing = False Then
                            customerNameCurrent = customerInfo("Name").ToString()
                        End If

                        Dim msgHist As String = Nothing
                        '単価履歴取得
                        Dim dtHistRows As DataRow() = _goodsPriceOldDataSet.Tables("単価マスタ").Select("商品コード='" & goodsCode & "' AND 本支店コード='1' AND 納品先コード='1' AND " & _
                                                                                                          "取引先コード='" & customerCode & "' AND 取引先区分='1'", "更新日 DESC")

                        If dtHistRows Is Nothing = False AndAlso dtHistRows.Length > 0 Then

                            'goodsCodeの単価履歴がある場合（更新日 DESC）
                            Double.TryParse(dtHistRows(0).Item("バラ単価").ToString(), customerPriceBaraInOld)
                            Double.TryParse(dtHistRows(0).Item("ケース単価").ToString(), customerPriceCaseInOld)

                            ' The two flags record whether the current special price equals the
                            ' latest old one; a zero old price never sets them.
                            If customerPriceBaraInOld <> 0 Then
                                If customerPriceBaraInOld = price Then
                                    flgCurrentIsBaraZero = True
                                End If
                            End If
                            If customerPriceCaseInOld <> 0 Then
                                If customerPriceCaseInOld = casePrice Then
                                    flgCurrentIsCaseZero = True
                                End If
                            End If

                            ' The output arrays are cleared before GetCustomerPriceLog2, so the
                            ' previous row's history cannot stand in for this one's.
                            buyHistIds = Nothing
                            buyHistCaseQty = Nothing
                            buyHistBaras = Nothing
                            buyHistCases = Nothing
                            buyHistDates = Nothing
                            If goodsTypeCurrent <> 8 AndAlso GetCustomerPriceLog2(Config.GetStoreNo(), customerCode, goodsCode, _
                                                                                  buyHistIds, buyHistCaseQty, buyHistBaras, buyHistCases, buyHistDates) = 0 Then

                                ' History is used only when all five arrays are non-empty and of
                                ' equal length, because the loop indexes them in parallel by I_.
                                If buyHistIds IsNot Nothing AndAlso buyHistIds.Length > 0 _
                                                AndAlso buyHistCaseQty IsNot Nothing AndAlso buyHistCaseQty.Length > 0 _
                                                AndAlso buyHistBaras IsNot Nothing AndAlso buyHistBaras.Length > 0 _
                                                AndAlso buyHistCases IsNot Nothing AndAlso buyHistCases.Length > 0 _
                                                AndAlso buyHistDates IsNot Nothing AndAlso buyHistDates.Length > 0 _
                                                AndAlso buyHistIds.Length = buyHistCaseQty.Length _
                                                AndAlso buyHistIds.Length = buyHistBaras.Length _
                                                AndAlso buyHistIds.Length = buyHistCases.Length _
                                                AndAlso buyHistIds.Length = buyHistDates.Length Then

                                    Dim buyHistCasesBefore As Double = 0
                                    Dim buyHistBarasBefore As Double = 0
                                    Dim buyHistBarasCount As Integer = 0
                                    Dim buyHistCasesCount As Integer = 0
                                    ' Counts price runs. A value is counted when it is nonzero and
                                    ' differs from the last counted value, so baras 100, 100, 0,
                                    ' 120 give 2 and 100, 120, 100 give 3. Each entry also adds a
                                    ' dated line to msgHist, showing the case price when a case
                                    ' quantity was bought and the bara price otherwise.
                                    For I_ As Integer = 0 To buyHistIds.Length - 1

                                        If buyHistBaras(I_) <> 0 AndAlso buyHistBarasBefore <> buyHistBaras(I_) Then
                                            buyHistBarasBefore = buyHistBaras(I_) '1つ前の履歴と違うバラ単価の場合、回数を数える
                                            buyHistBarasCount += 1
                                        End If

                                        If buyHistCases(I_) <> 0 AndAlso buyHistCasesBefore <> buyHistCases(I_) Then
                                            buyHistCasesBefore = buyHistCases(I_) '1つ前の履歴と違うケース単価の場合、回数を数える
                                            buyHistCasesCount += 1
                                        End If
                                        If buyHistCaseQty(I_) > 0 Then
                                            msgHist += buyHistDates(I_).ToString(" yyyy/MM/dd") + "|           |" + buyHistCases(I_).ToString("#,0").PadLeft(10) + "|" + vbCrLf
                                        Else
                                            msgHist += buyHistDates(I_).ToString(" yyyy/MM/dd") + "| " + buyHistBaras(I_).ToString("#,0").PadLeft(10) + "|           |" + vbCrLf
                                        End If

                                    Next

                                    ' Each history line starts with the space from the date
                                    ' format. Substring(1, LastIndexOf(vbCrLf) - 1) drops that
                                    ' first space and the final line break before the brackets are
                                    ' added, so " A" & vbCrLf & " B" & vbCrLf becomes "<A" &
                                    ' vbCrLf & " B>".
                                    msgHist = vbCrLf & "<" + msgHist.Substring(1, msgHist.LastIndexOf(vbCrLf) - 1) + ">"

                                    ' The order of these checks matters. Rows whose history
                                    ' changed more than once go to txt1 and are never registered.
                                    ' Next, a row matching the store price on both sides needs
                                    ' nothing. The later branches test whether the bara and case
                                    ' prices each equal the latest old special price, and they
                                    ' register only the matching sides. For example, bara 120
                                    ' matching an old 120 with case 0 falls to the bara-only
                                    ' branch. Rows that fit no branch are listed in txt2.
                                    If buyHistBarasCount > 1 OrElse buyHistCasesCount > 1 Then

                                        If goodsCode = -2 Then
                                            '部門商品のデータは除外
                                        Else
                                            txt1 += MyString.PadRight(customerCode.ToString("□0000:") + customerNameCurrent, 30) + _
                                                    " " & goodsCode.ToString("00000000(") & MyString.PadRight(goodsNameCurrent, 30) & ")" & _
                                                "[ﾊﾞﾗ" + MyString.PadLeft(price.ToString("###,###"), 7) + "|ｹｰｽ" + MyString.PadLeft(casePrice.ToString("###,###"), 7) + "]販売履歴あり" + vbCrLf
                                        End If

                                        ' count1 also rises for code -2, even though that row is
                                        ' left out of the txt1 text.
                                        count1 += 1

                                        ' 両方の価格が店頭価格と同じの場合
                                    ElseIf price > 0 AndAlso price = goodsPriceBaraInMaster AndAlso casePrice > 0 AndAlso casePrice = goodsPriceCaseInMaster Then
                                        'OK

                                        ' 最終historyのバラ価格とケース価格が特単と同じの場合
                                    ElseIf price > 0 AndAlso price = customerPriceBaraInOld AndAlso casePrice > 0 AndAlso casePrice = customerPriceCaseInOld Then
                                        'OK

                                        If isNotInsert = True Then
                                            ' Both prices are passed with True flags; the branches
                                            ' below pass 0 and False for the side that does not
                                            ' match the old special price.
                                            PutCustomerPrice(storeCode, customerCode, goodsCode, price, True, casePrice, True, taxConfig)
                                        End If

                                        ' 最終historyのバラ価格は特単と同じ、かつ ケース価格が店頭価格と異なる
                                    ElseIf price > 0 AndAlso price = customerPriceBaraInOld AndAlso casePrice > 0 AndAlso casePrice <> goodsPriceCaseInMaster Then

                                        ' A case price that differs from the store price is listed
                                        ' in txt2 only when the purchase history holds some
                                        ' nonzero case price; either way only the bara price is
                                        ' registered when registering is enabled.
                                        If buyHistCasesCount > 0 Then
                                            txt2 += MyString.PadRight(customerCode.ToString("□0000:") + customerNameCurrent, 30) + _
                                            " " + goodsCode.ToString("00000000(") + MyString.PadRight(goodsNameCurrent, 30) + ")" + _
                                            "[ﾊﾞﾗ" + MyString.PadLeft(price.ToString("###,###"), 7) + "|ｹｰｽ" + MyString.PadLeft(casePrice.ToString("###,###"), 7) + "]" + vbCrLf
                                            count2 += 1
                                        End If
                                        If isNotInsert = True Then
                                            PutCustomerPrice(storeCode, customerCode, goodsCode, price, True, 0, False, taxConfig)
                                        End If

                                        ' 最終historyのバラ価格は特単と同じの場合
                                    ElseIf price > 0 AndAlso price = customerPriceBaraInOld AndAlso (casePrice = 0 OrElse (casePrice > 0 AndAlso casePrice = goodsPriceCaseInMaster)) Then
                                        If isNotInsert = True Then
                                            PutCustomerPrice(storeCode, customerCode, goodsCode, price, True, 0, False, taxConfig)
                                        End If

                                        ' 最終historyのケース価格は特単と同じ、かつ バラ価格が店頭価格と異なる
                                    ElseIf price > 0 AndAlso price <> goodsPriceBaraInMaster AndAlso casePrice > 0 AndAlso casePrice = customerPriceCaseInOld Then

                                        If buyHistBarasCount > 0 Then
                                            txt2 += MyString.PadRight(customerCode.ToString("□0000:") + customerNameCurrent, 30) + _
                                                " " + goodsCode.ToString("00000000(") + MyString.PadRight(goodsNameCurrent, 30) + ")" + _
                                                "[ﾊﾞﾗ" + MyString.PadLeft(price.ToString("###,###"), 7) + "|ｹｰｽ" + MyString.PadLeft(casePrice.ToString("###,###"), 7) + "]" + vbCrLf
                                            count2 += 1
                                        End If
                                        If isNotInsert = True Then
                                            PutCustomerPrice(storeCode, customerCode, goodsCode, 0, False, casePrice, True, taxConfig)
                                        End If

                                        ' 最終historyのケース価格は特単と同じの場合
                                    ElseIf (price = 0 OrElse (price > 0 AndAlso price = goodsPriceBaraInMaster)) AndAlso casePrice > 0 AndAlso casePrice = customerPriceCaseInOld Then
                                        If isNotInsert = True Then
                                            PutCustomerPrice(storeCode, customerCode, goodsCode, 0, False, casePrice, True, taxConfig)
                                        End If

                                    Else
                                        txt2 += MyString.PadRight(customerCode.ToString("□0000:") + customerNameCurrent, 30) + _
                                        " " + goodsCode.ToString("00000000(") + MyString.PadRight(goodsNameCurrent, 30) + ")" + _
                                        "[ﾊﾞﾗ" + MyString.PadLeft(price.ToString("###,###"), 7) + "|ｹｰｽ" + MyString.PadLeft(casePrice.ToString("###,###"), 7) + "]" + vbCrLf
                                        count2 += 1
                                    End If
                                End If
                            End If
                        Else '単価履歴なし

                            If goodsTypeCurrent <> 8 AndAlso GetCustomerPriceLog2(Config.GetStoreNo(), customerCode, goodsCode, _
                                                                                  buyHistIds, buyHistCaseQty, buyHistBaras, buyHistCases, buyHistDates) = 0 Then

                                If buyHistIds IsNot Nothing AndAlso buyHistIds.Length > 0 _
                                                AndAlso buyHistCaseQty IsNot Nothing AndAlso buyHistCaseQty.Length > 0 _
                                                AndAlso buyHistBaras IsNot Nothing AndAlso buyHistBaras.Length > 0 _
                                                AndAlso buyHistCases IsNot Nothing AndAlso buyHistCases.Length > 0 _
                                                AndAlso buyHistDates IsNot Nothing AndAlso buyHistDates.Length > 0 _
                                                AndAlso buyHistIds.Length = buyHistCaseQty.Length _
                                                AndAlso buyHistIds.Length = buyHistBaras.Length _
                                                AndAlso buyHistIds.Length = buyHistCases.Length _
                                                AndAlso buyHistIds.Length = buyHistDates.Length Then

                                    Dim buyHistCasesBefore As Double = 0
                                    Dim buyHistBarasBefore As Double = 0
                                    Dim buyHistBarasCount As Integer = 0
                                    Dim buyHistCasesCount As Integer = 0

                                    For I_ As Integer = 0 To buyHistIds.Length - 1

                                        If buyHistBaras(I_) <> 0 AndAlso buyHistBarasBefore <> buyHistBaras(I_) Then
                                            buyHistBarasBefore = buyHistBaras(I_) '1つ前の履歴と違うバラ単価の場合、回数を数える
                                            buyHistBarasCount += 1
                                        End If

                                        If buyHistCases(I_) <> 0 AndAlso buyHistCasesBefore <> buyHistCases(I_) Then
                                            buyHistCasesBefore = buyHistCases(I_) '1つ前の履歴と違うケース単価の場合、回数を数える
                                            buyHistCasesCount += 1
                                        End If
                                        If buyHistCaseQty(I_) > 0 Then
                                            msgHist += buyHistDates(I_).ToString(" yyyy/MM/dd") + "|           |" + buyHistCases(I_).ToString("#,0").PadLeft(10) + "|" + vbCrLf
                                        Else
                                            msgHist += buyHistDates(I_).ToString(" yyyy/MM/dd") + "| " + buyHistBaras(I_).ToString("#,0").PadLeft(10) + "|           |" + vbCrLf
                                        End If

                                    Next

                                    msgHist = vbCrLf & "<" + msgHist.Substring(1, msgHist.LastIndexOf(vbCrLf) - 1) + ">"

                                    ' With no old price row, a history with more than one run on
                                    ' either side is always reported. Otherwise the row is
                                    ' reported only if a side that was sold has a special price
                                    ' that differs from the store price. For example, one bara run
                                    ' with price 130 against a store price of 150 is listed, while
                                    ' 150 against 150 is skipped by Continue For.
                                    If buyHistBarasCount <= 1 AndAlso buyHistCasesCount <= 1 Then
                                        If (buyHistBarasCount > 0 AndAlso price > 0 AndAlso price <> goodsPriceBaraInMaster) OrElse _
                                         (buyHistCasesCount > 0 AndAlso casePrice > 0 AndAlso casePrice <> goodsPriceCaseInMaster) Then

                                            'OK
                                        Else
                                            Continue For
                                        End If
                                    End If

                                    If goodsCode = -2 Then
                                        '部門商品のデータは除外
                                    Else
                                        txt3 += MyString.PadRight(customerCode.ToString("□0000:") + customerNameCurrent, 30) + _
                                                " " & goodsCode.ToString("00000000(") & MyString.PadRight(goodsNameCurrent, 30) & ")" & _
                                            "[ﾊﾞﾗ" + MyString.PadLeft(price.ToString("###,###"), 7) + "|ｹｰｽ" + MyString.PadLeft(casePrice.ToString("###,###"), 7) + "]販売履歴あり" + vbCrLf
                                    End If

                                    ' count3 also rises for code -2, even though that row is left
                                    ' out of the txt3 text.
                                    count3 += 1

                                ElseIf goodsTypeCurrent <> 8 Then
                                    If price <= 0 OrElse price = goodsPriceBaraInMaster Then
                                        If casePrice <= 0 OrElse casePrice = goodsPriceCaseInMaster Then
                                            'OK -OR 特単に載せない
                                            Continue For
                                        End If
                                    End If
                                    txt4 += MyString.PadRight(customerCode.ToString("□0000:") + customerNameCurrent, 30) + _
                                    " " + goodsCode.ToString("00000000(") + MyString.PadRight(goodsNameCurrent, 30) + ")" + _
                                    "[ﾊﾞﾗ" + MyString.PadLeft(price.ToString("###,###"), 7) + "|ｹｰｽ" + MyString.PadLeft(casePrice.ToString("###,###"), 7) + "]" + vbCrLf
                                    count4 += 1

                                End If
                            End If

                        End If

                    Next

                    nReturn = 0

                End If

            End If

        Catch ex As Exception
            ' An exception is logged and ends the walk, and txt1 to txt4 keep the lines appended
            ' before it.
            MyLog.WriteLog(ex.Message, MyLog.LogType.ERROR)
        End Try

        Return 0

    End Function

End Class
