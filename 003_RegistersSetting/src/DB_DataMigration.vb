' Imports and corrects master data held in the DB class's shared DataSets, then writes the changes
' back to the database through the shared OleDb data adapters. AddTest15 only reads: it compares
' customer prices in 単価マスタ with CustomerPriceMaster and returns its findings as text. AddTest and
' AddTest2 load goods from CSV files into GoodsMaster. The remaining methods apply fixed edits to
' customer, supplier, goods, member or receipt slip rows while holding syncObject. The shared
' DataSets and adapters must already be loaded, and the importing and editing methods return 1
' when a DataSet they check is Nothing.
Option Strict Off

Imports DotNetBarcode
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.Office.Interop


Partial Public Class DB

#Region "DataAdapter"

    '商品マスタ
    '商品マスタDataSet
    '組み合わせマスタ

    'メンバーマスタ
    'メンバーマスタDataSet

    '伝票データ
    '伝票データDataSet

    '単価マスタ

    '取引先マスタ
    '取引先マスタDataSet

#End Region

    ''' <summary>
    ''' Builds a text list in txt of customer prices that exist in the old price master and not in
    ''' CustomerPriceMaster. Returns 0, or 12290 after logging an exception.
    ''' </summary>
    Public Shared Function AddTest15(ByRef txt As String) As Integer
        ' result is never set on the normal path, so it keeps its default of 0; only the Catch
        ' sets 12290. A run with no matching rows or unloaded DataSets therefore also returns 0.
        Dim result As Integer

        Dim errorCode As Integer = 1

        Try
            If _customerPriceDataSet IsNot Nothing AndAlso _goodsPriceOldDataSet IsNot Nothing Then


                ' The sort is by customer, then goods, then newest 更新日 first, so within one
                ' customer the latest price row for each goods code comes first. The oldgoodsCode
                ' check below then skips the older rows that follow it.
                Dim rows As DataRow() = _goodsPriceOldDataSet.Tables("単価マスタ").Select("本支店コード='1' AND 納品先コード='1' AND 取引先コード>'0' AND 取引先区分='1' AND 削除日>'" & Now() & "'", "取引先コード ASC, 商品コード ASC, 更新日 DESC")

                If rows IsNot Nothing AndAlso rows.Length > 0 Then

                    ' Holds the goods code of the previous row so that only the first row in each
                    ' run of equal goods codes is examined. The standard prices below are reset
                    ' for every row.
                    Dim oldgoodsCode As Double = 0
                    Dim goodsPriceWithout As Double = 0
                    Dim casePriceWithout As Double = 0
                    Dim i As Integer
                    Dim goodsCode As Double
                    Dim customerCode As Double
                    Dim goodsPrice, casePrice As Double
                    Dim rowsGoods As DataRow()
                    Dim goodsRow As DataRow
                    ' The store number is fixed at 1 for the GoodsPrice, CustomerPriceMaster and
                    ' customer lookups. GetCustomerPriceLog2 instead receives Config.GetStoreNo().
                    Dim storeNo As Integer = 1
                    Dim customerRow As DataRow
                    Dim rowsCustomerPrice As DataRow()
                    Dim customerName As String
                    Dim goodsName As String
                    Dim customerPriceLog As String

                    ' Assigns rather than appends, so any text the caller passed in is replaced by
                    ' the header line.
                    txt = "現登録ないもの" & vbCrLf

                    For i = 0 To rows.Length - 1

                        goodsCode = rows(i)("商品コード")
                        customerCode = rows(i)("取引先コード")
                        goodsPrice = rows(i)("バラ単価")
                        casePrice = rows(i)("ケース単価")
                        goodsPriceWithout = 0
                        casePriceWithout = 0

                        ' Option Strict Off lets the row values above convert implicitly to
                        ' Double. A code such as 1234 becomes "1234" in the filter text.
                        rowsGoods = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & goodsCode & "'")

                        If rowsGoods IsNot Nothing AndAlso rowsGoods.Length > 0 Then

                            If rowsGoods(0)("Price") IsNot DBNull.Value Then
                                goodsPriceWithout = rowsGoods(0)("Price")
                            End If
                            If rowsGoods(0)("CasePrice") IsNot DBNull.Value Then
                                casePriceWithout = rowsGoods(0)("CasePrice")
                            End If

                            ' A GoodsPrice row for the store overrides the GoodsMaster prices. If
                            ' the text does not parse, TryParse sets the value to 0 rather than
                            ' keeping the GoodsMaster value.
                            rowsGoods = _goodsPriceDataSet.Tables("GoodsPrice").Select("StoreCode='" & storeNo & "' AND GoodsCode='" & goodsCode & "'")
                            If rowsGoods IsNot Nothing AndAlso rowsGoods.Length > 0 Then
                                If rowsGoods(0)("Price") IsNot DBNull.Value Then
                                    Double.TryParse(rowsGoods(0)("Price").ToString(), goodsPriceWithout)
                                End If
                                If rowsGoods(0)("CasePrice") IsNot DBNull.Value Then
                                    Double.TryParse(rowsGoods(0)("CasePrice").ToString(), casePriceWithout)
                                End If

                            End If

                        End If

                        If oldgoodsCode <> goodsCode Then

                            If goodsCode > 0 Then

                                If goodsPrice <> 0 OrElse casePrice <> 0 Then

                                    ' The row counts as matching the standard price when each
                                    ' price is either non-positive or equal to that standard. For
                                    ' example, バラ単価 120 with a standard of 120 and ケース単価 0 is
                                    ' skipped. バラ単価 110 against 120 goes on to the
                                    ' CustomerPriceMaster check.
                                    If goodsPrice <= 0 OrElse goodsPrice = goodsPriceWithout Then

                                        If casePrice <= 0 OrElse casePrice = casePriceWithout Then

                                            ' Continue For bypasses the assignment at the end of
                                            ' the loop, so oldgoodsCode must be updated here.
                                            oldgoodsCode = goodsCode
                                            Continue For

                                        End If

                                    End If

                                    ' The row is reported only when CustomerPriceMaster has no
                                    ' entry for this store, customer and goods.
                                    rowsCustomerPrice = _customerPriceDataSet.Tables("CustomerPriceMaster").Select("StoreCode='" & storeNo & "' AND CustomerCode='" & customerCode & "' AND GoodsCode='" & goodsCode & "'")

                                    If rowsCustomerPrice Is Nothing OrElse rowsCustomerPrice.Length <= 0 Then

                                        goodsRow = Nothing
                                        ' GetGoodsInfo fills goodsRow by reference. If no row
                                        ' comes back, goodsName stays Nothing and prints as empty.
                                        GetGoodsInfo(goodsCode.ToString(), True, goodsRow)

                                        goodsName = Nothing

                                        If goodsRow IsNot Nothing Then

                                            goodsName = goodsRow("GoodsName").ToString()

                                        End If

                                        customerRow = Nothing
                                        GetCustomerInfo(storeNo, customerCode, customerRow)

                                        customerName = Nothing
                                        If customerRow IsNot Nothing Then
                                            customerName = customerRow("Name").ToString()
                                        End If

                                        customerPriceLog = Nothing

                                        Dim customerPriceCaseAmounts As Integer() = Nothing
                                        Dim customerPriceCasePrices As Integer() = Nothing
                                        Dim customerPriceGoodsPrices As Double() = Nothing
                                        Dim customerPriceGoodsAmounts As Double() = Nothing
                                        Dim customerPriceModifiedDays As DateTime() = Nothing

                                        ' Return value 0 is treated as success. The five arrays
                                        ' come back by reference as parallel lists, one entry per
                                        ' logged price change.
                                        If GetCustomerPriceLog2(Config.GetStoreNo(), customerCode, goodsCode, customerPriceCaseAmounts, customerPriceCasePrices, customerPriceGoodsPrices, customerPriceGoodsAmounts, customerPriceModifiedDays) = 0 Then

                                            ' The log is built only when all five arrays are
                                            ' non-empty and of equal length, so index j is valid
                                            ' in each of them below.
                                            If customerPriceCaseAmounts IsNot Nothing AndAlso customerPriceCaseAmounts.Length > 0 AndAlso _
                                                customerPriceCasePrices IsNot Nothing AndAlso customerPriceCasePrices.Length > 0 AndAlso _
                                                 customerPriceGoodsPrices IsNot Nothing AndAlso customerPriceGoodsPrices.Length > 0 AndAlso _
                                                  customerPriceGoodsAmounts IsNot Nothing AndAlso customerPriceGoodsAmounts.Length > 0 AndAlso _
                                                   customerPriceModifiedDays IsNot Nothing AndAlso customerPriceModifiedDays.Length > 0 AndAlso _
                                                     customerPriceCaseAmounts.Length = customerPriceCasePrices.Length AndAlso _
                                                     customerPriceCaseAmounts.Length = customerPriceGoodsPrices.Length AndAlso _
                                                      customerPriceCaseAmounts.Length = customerPriceGoodsAmounts.Length AndAlso _
                                                      customerPriceCaseAmounts.Length = customerPriceModifiedDays.Length Then

                                                For j As Integer = 0 To customerPriceCaseAmounts.Length - 1

                                                    ' Entries with a positive case price print ｹｰｽ, the
                                                    ' case price and case price × goods amount.
                                                    ' Otherwise they print ﾊﾞﾗ, the case amount and case
                                                    ' amount × goods price. For example, case price 2400
                                                    ' with amount 3 gives "| 2,400|     7,200", padded
                                                    ' to 6 and 10 characters.
                                                    If customerPriceCasePrices(j) > 0 Then
                                                        customerPriceLog += customerPriceModifiedDays(j).ToString("yyyy/MM/dd") & "|ｹｰｽ|" & customerPriceCasePrices(j).ToString("#,0").PadLeft(6) & "|" & (customerPriceCasePrices(j) * customerPriceGoodsAmounts(j)).ToString("#,0").PadLeft(10) & vbCrLf

                                                    Else
                                                        customerPriceLog += customerPriceModifiedDays(j).ToString("yyyy/MM/dd") & "|ﾊﾞﾗ|" & customerPriceCaseAmounts(j).ToString("#,0").PadLeft(6) & "|" & (customerPriceCaseAmounts(j) * customerPriceGoodsPrices(j)).ToString("#,0").PadLeft(10) & vbCrLf

                                                    End If

                                                Next

                                                ' Cuts the final vbCrLf so the log closes directly
                                                ' against '>'. At least one line was appended by the
                                                ' loop, so LastIndexOf finds a break.
                                                customerPriceLog = customerPriceLog.Substring(0, customerPriceLog.LastIndexOf(vbCrLf))

                                            End If


                                        End If

                                        ' "□0000:" prints the literal □ and a four-digit code, so
                                        ' 12 becomes "□0012:". "00000000(" turns 4567 into
                                        ' "00004567(". "###,###" prints 1200 as "1,200" but 0 as
                                        ' an empty string. A Nothing log concatenates as empty
                                        ' inside the angle brackets.
                                        txt += MyString.PadRight(customerCode.ToString("□0000:") & customerName, 30) & " " & goodsCode.ToString("00000000(") & MyString.PadRight(goodsName, 30) & ")[ﾊﾞﾗ" & MyString.PadLeft(goodsPrice.ToString("###,###"), 7) & "|ｹｰｽ" & MyString.PadLeft(casePrice.ToString("###,###"), 7) & "]<" & customerPriceLog & ">" & vbCrLf


                                    End If

                                End If

                            End If

                        End If

                        oldgoodsCode = goodsCode

                    Next

                End If

            End If

        Catch ex As Exception
            ' txt keeps whatever lines were appended before the exception.
            MyLog.WriteLog(ex.Message, MyLog.LogType.SystemError)
            result = 12290
        End Try

        Return result

    End Function


    ''' <summary>
    ''' Reads one goods row per CSV line. Columns 0–8 hold code, name, capacity, JAN, maker, case
    ''' amount, cost price, price and section. The default path is relative to the current working
    ''' directory.
    ''' </summary>
    Public Shared Function AddTest(Optional filePath As String = ".\..\data\MAST.csv") As Integer
        Dim errorCode As Integer = 1

        Try
            If _goodsDataSet IsNot Nothing Then

                ' CsvToArrayList2 yields one ArrayList of column values per line, which is why
                ' every field is read through CType(al.Item(i), ArrayList).
                Dim al As ArrayList = CsvFile.CsvToArrayList2(FileIO.ReadFileS(filePath))
                Dim alCount As Integer = al.Count()
                Dim goodsModifiedDay As DateTime = Now()
                Dim dblGoodsCode As Double
                Dim i As Integer
                Dim rows As DataRow()
                Dim rowGoods As DataRow

                For i = 0 To alCount - 1

                    dblGoodsCode = 0
                    ' Lines whose first column is not a positive number are skipped, since
                    ' TryParse leaves 0 when the text does not parse; a header line is one
                    ' example.
                    Double.TryParse(CType(al.Item(i), ArrayList).Item(0), dblGoodsCode)

                    If dblGoodsCode > 0 Then

                        ' An existing row only gets its ModifiedDay stamped. A new row gets
                        ' RegisteredDay instead. Both are stored as the text of DateTime.ToString,
                        ' so their format follows the current culture.
                        rows = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & dblGoodsCode & "'")

                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            rowGoods = rows(0)
                            rowGoods.Item("ModifiedDay") = goodsModifiedDay.ToString()
                        Else
                            '新規追加
                            rowGoods = _goodsDataSet.Tables("GoodsMaster").NewRow()
                            ' The row is added to the table before its fields are filled. If a
                            ' conversion below throws, RejectChanges in the Catch removes this
                            ' Added row along with every other pending change.
                            _goodsDataSet.Tables("GoodsMaster").Rows.Add(rowGoods)
                            ' The code is converted again from the raw text rather than taken from
                            ' dblGoodsCode. A non-integral code therefore throws here and rolls
                            ' back the whole import.
                            rowGoods.Item("GoodsCode") = CType(CType(al.Item(i), ArrayList).Item(0), Integer)
                            rowGoods.Item("RegisteredDay") = goodsModifiedDay.ToString()
                        End If

                        rowGoods.Item("GoodsName") = CType(al.Item(i), ArrayList).Item(1).ToString()
                        rowGoods.Item("Price") = CType(CType(al.Item(i), ArrayList).Item(7), Integer)
                        ' The JAN is parsed as Double and formatted with "#", which prints no
                        ' decimal part and no group separators. A value of 0 yields an empty
                        ' string.
                        rowGoods.Item("JANCode1") = CType(CType(al.Item(i), ArrayList).Item(3), Double).ToString("#")
                        rowGoods.Item("SectionCode") = CType(CType(al.Item(i), ArrayList).Item(8), Integer)

                        rowGoods.Item("Capacity") = CType(CType(al.Item(i), ArrayList).Item(2), Integer)
                        rowGoods.Item("CaseAmount") = CType(CType(al.Item(i), ArrayList).Item(5), Integer)
                        rowGoods.Item("CostPrice") = CType(CType(al.Item(i), ArrayList).Item(6), Double)
                        rowGoods.Item("MakerCode") = CType(CType(al.Item(i), ArrayList).Item(4), Double)
                    End If

                Next

                '商品マスタ更新
                Dim cb As New OleDbCommandBuilder
                ' Attaching the builder lets the adapter generate INSERT and UPDATE commands from
                ' its select command, so Update can save both new and changed rows.
                cb.DataAdapter = _goodsDataAdapter
                ' Update sends every pending change in GoodsMaster, not only the rows touched in
                ' this loop.
                _goodsDataAdapter.Update(_goodsDataSet, "GoodsMaster")

                errorCode = 0

            End If

        Catch oleEx As OleDbException
            MyLog.WriteLog(oleEx.Message, MyLog.LogType.SystemError)
            ' On failure every unsaved change in GoodsMaster is discarded and errorCode stays 1.
            _goodsDataSet.Tables("GoodsMaster").RejectChanges()
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.SystemError)
            _goodsDataSet.Tables("GoodsMaster").RejectChanges()
        Finally

        End Try

        Return errorCode

    End Function


    ''' <summary>
    ''' Imports a wider CSV layout into GoodsMaster and takes each item's prices from the newest
    ''' general row in 単価マスタ. Any exception rolls back all pending GoodsMaster changes and returns
    ''' 1.
    ''' </summary>
    Public Shared Function AddTest2(Optional filePath As String = ".\..\data\MAST.csv") As Integer
        Dim errorCode As Integer = 1

        Try
            If _goodsDataSet IsNot Nothing AndAlso _goodsPriceOldDataSet IsNot Nothing Then

                ' CSV columns: 1 goods code, 2 section, 4 capacity, 6 cost price, 9–13 names, 14
                ' case amount, 16 maker, 17 JAN, 31 registered day, 32 modified day.
                Dim al As ArrayList = CsvFile.CsvToArrayList2(FileIO.ReadFileS(filePath))
                Dim alCount As Integer = al.Count()
                Dim goodsModifiedDay As DateTime = Now()
                Dim dblGoodsCode As Double = 0
                Dim dblJANCode As Double = 0
                Dim i As Integer
                Dim rows As DataRow()
                Dim rowGoods As DataRow
                Dim rowsGoodsPrice As DataRow()

                For i = 0 To alCount - 1

                    dblGoodsCode = 0
                    dblJANCode = 0
                    ' This layout keeps the goods code in column 1, not column 0.
                    Double.TryParse(CType(al.Item(i), ArrayList).Item(1), dblGoodsCode)

                    If dblGoodsCode > 0 Then

                        rows = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & dblGoodsCode & "'")

                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            rowGoods = rows(0)
                            rowGoods.Item("ModifiedDay") = goodsModifiedDay.ToString()
                        Else
                            '新規追加
                            rowGoods = _goodsDataSet.Tables("GoodsMaster").NewRow()
                            _goodsDataSet.Tables("GoodsMaster").Rows.Add(rowGoods)
                            rowGoods.Item("GoodsCode") = dblGoodsCode
                        End If

                        ' Both dates are overwritten from the CSV for new and existing rows alike,
                        ' replacing the ModifiedDay stamp above. CDate throws on unparseable text,
                        ' which aborts and rolls back the whole import.
                        rowGoods.Item("RegisteredDay") = CDate(CType(al.Item(i), ArrayList).Item(31))
                        rowGoods.Item("ModifiedDay") = CDate(CType(al.Item(i), ArrayList).Item(32))

                        rowGoods.Item("GoodsName") = CType(al.Item(i), ArrayList).Item(9).ToString()
                        rowGoods.Item("GoodsNameSlip") = CType(al.Item(i), ArrayList).Item(10).ToString()
                        rowGoods.Item("GoodsNameSearchKana") = CType(al.Item(i), ArrayList).Item(11).ToString()
                        rowGoods.Item("GoodsNameReceipt") = CType(al.Item(i), ArrayList).Item(12).ToString()
                        rowGoods.Item("GoodsNameKana") = CType(al.Item(i), ArrayList).Item(13).ToString()

                        ' JANCode1 is written only for a positive JAN, so a blank column keeps the
                        ' existing value.
                        Double.TryParse(CType(al.Item(i), ArrayList).Item(17), dblJANCode)
                        If dblJANCode > 0 Then
                            rowGoods.Item("JANCode1") = dblJANCode.ToString("#")
                        End If
                        rowGoods.Item("SectionCode") = CType(CType(al.Item(i), ArrayList).Item(2), Integer)

                        rowGoods.Item("Capacity") = CType(CType(al.Item(i), ArrayList).Item(4), Integer)
                        rowGoods.Item("CaseAmount") = CType(CType(al.Item(i), ArrayList).Item(14), Integer)
                        rowGoods.Item("CostPrice") = CType(CType(al.Item(i), ArrayList).Item(6), Double)
                        rowGoods.Item("MakerCode") = CType(CType(al.Item(i), ArrayList).Item(16), Double)

                        ' Picks the newest 更新日 row with campaign code '0', customer code '0' and
                        ' 取引先区分 '1', that is, the price not tied to any customer.
                        rowsGoodsPrice = _goodsPriceOldDataSet.Tables("単価マスタ").Select("商品コード='" & dblGoodsCode & "' AND キャンペーンコード='0' AND 取引先コード='0' AND 取引先区分='1'", "更新日 DESC")

                        If rowsGoodsPrice IsNot Nothing AndAlso rowsGoodsPrice.Length > 0 Then
                            rowGoods.Item("Price") = rowsGoodsPrice(0)("バラ単価")
                            rowGoods.Item("CasePrice") = rowsGoodsPrice(0)("ケース単価")
                            rowGoods.Item("TaxConfig") = rowsGoodsPrice(0)("税区分")
                        Else
                            ' Without a price row only Price is reset to 0. CasePrice and
                            ' TaxConfig keep their current values, or the table defaults on a new
                            ' row.
                            rowGoods.Item("Price") = 0
                        End If

                    End If

                Next

                '商品マスタ更新
                Dim cb As New OleDbCommandBuilder
                cb.DataAdapter = _goodsDataAdapter
                _goodsDataAdapter.Update(_goodsDataSet, "GoodsMaster")

                errorCode = 0

            End If

        Catch oleEx As OleDbException
            MyLog.WriteLog(oleEx.Message, MyLog.LogType.SystemError)
            _goodsDataSet.Tables("GoodsMaster").RejectChanges()
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.SystemError)
            _goodsDataSet.Tables("GoodsMaster").RejectChanges()
        Finally

        End Try

        Return errorCode

    End Function


    ''' <summary>
    ''' Changes PayDay1 from 99 to 33 on customer and supplier rows and saves both tables. It
    ''' returns 1 when either table has no such rows, 0 on success and 12290 on an exception.
    ''' </summary>
    Public Shared Function a20120203() As Integer
        Dim errorCode As Integer = 1

        Try

            ' syncObject serialises these edits with other code that locks it. A Return inside the
            ' block still releases the lock.
            SyncLock syncObject

                '同期オブジェクトに対してロックを行う

                If _customerDataSet IsNot Nothing AndAlso _supplierDataSet IsNot Nothing Then


                    Dim rows As DataRow()
                    Dim i As Integer

                    rows = _customerDataSet.Tables("CustomerMaster").Select("PayDay1='99'")
                    If rows IsNot Nothing AndAlso rows.Length > 0 Then

                        For i = 0 To rows.Length - 1
                            rows(i)("PayDay1") = 33
                        Next

                    Else
                        Return 1
                    End If

                    rows = _supplierDataSet.Tables("SupplierMaster").Select("PayDay1='99'")
                    If rows IsNot Nothing AndAlso rows.Length > 0 Then

                        For i = 0 To rows.Length - 1
                            rows(i)("PayDay1") = 33
                        Next

                    Else
                        Return 1
                    End If

                    ' One builder is reused by reassigning its DataAdapter. Customers are saved
                    ' before suppliers, so an exception in the second Update leaves the customer
                    ' rows already written and returns 12290.
                    Dim cb As New OleDbCommandBuilder
                    cb.DataAdapter = _customerDataAdapter
                    cb.DataAdapter.Update(_customerDataSet, "CustomerMaster")
                    cb.DataAdapter = _supplierDataAdapter
                    cb.DataAdapter.Update(_supplierDataSet, "SupplierMaster")

                    errorCode = 0

                End If

            End SyncLock

        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.SystemError)
            errorCode = 12290
        End Try

        Return errorCode

    End Function

    '組み合わせ・11/01実装・支払い方法マスタ追加。
    Public Shared Function a20120202() As Integer
        ' Adds ten fixed GoodsMaster rows of GoodsType 8 and sets GoodsType on every goods code
        ' listed in GoodsSetMaster. Nothing is saved unless both steps finish.
        Dim errorCode As Integer = 1

        Try

            SyncLock syncObject

                '同期オブジェクトに対してロックを行う

                If _goodsDataSet IsNot Nothing AndAlso _goodsSetDataSet IsNot Nothing Then


                    Dim rows As DataRow() = Nothing
                    Dim rowGoods As DataRow = Nothing
                    Dim i As Integer

                    '商品
                    Dim goodsCodes As Double() = New Double(9) {999999990, 900000001, 900000002, 900000003, 900000005, 900000008, 900000009, 900000200, 900000300, 900000400}
                    Dim goodsNames As String() = New String(9) {"現金", "ビール為替手形", "約束手形", "ギフト券", "引き落とし", "振り込み", "振り込み手数料", "値引", "小切手", "相殺"}
                    For i = 0 To goodsCodes.Length - 1

                        ' Returns 2 as soon as any of these codes already exists, so a second run
                        ' after a successful save stops here.
                        rows = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & goodsCodes(i) & "'")

                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            Return 2
                        Else
                            rowGoods = _goodsDataSet.Tables("GoodsMaster").NewRow()
                            _goodsDataSet.Tables("GoodsMaster").Rows.Add(rowGoods)
                            rowGoods("GoodsCode") = goodsCodes(i)
                            rowGoods("GoodsName") = goodsNames(i)
                            rowGoods("GoodsType") = 8
                        End If

                    Next

                    '組み合わせ
                    Dim goods2 As DataRow() = _goodsSetDataSet.Tables("GoodsSetMaster").Select()
                    Dim goodsCode As Double

                    If goods2 IsNot Nothing AndAlso goods2.Length > 0 Then

                        For i = 0 To goods2.Length - 1

                            ' Code 2259 gets GoodsType 1 and every other set code gets 2. Each
                            ' code must already exist in GoodsMaster, or the method returns 2.
                            goodsCode = goods2(i)("GoodsCode")

                            rows = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & goodsCode & "'")
                            If rows IsNot Nothing AndAlso rows.Length > 0 Then

                                If goodsCode = 2259 Then
                                    rows(0)("GoodsType") = 1
                                Else
                                    rows(0)("GoodsType") = 2
                                End If

                            Else
                                'データセットの組み合わせマスタで商品マスタ追加したものがそろってない 修正が必要
                                Return 2
                            End If

                        Next

                    End If

                    '商品マスタ更新
                    Dim cb As New OleDbCommandBuilder
                    ' One Update saves both the inserted fixed rows and the GoodsType changes.
                    cb.DataAdapter = _goodsDataAdapter
                    cb.DataAdapter.Update(_goodsDataSet, "GoodsMaster")

                    errorCode = 0

                End If

            End SyncLock

        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.SystemError)
            errorCode = 12290
        End Try

        Return errorCode

    End Function

    ''' <summary>
    ''' Rebuilds SearchPhoneNumber from PhoneNumber for every member. It returns 0 even when the
    ''' table is empty, in which case nothing is saved.
    ''' </summary>
    Public Shared Function a20120201() As Integer
        Dim errorCode As Integer = 1

        Try

            SyncLock syncObject

                '同期オブジェクトに対してロックを行う

                If _memberDataSet IsNot Nothing Then

                    Dim phn As String = ""
                    Dim p As String = Nothing
                    Dim rows As DataRow()
                    Dim i, j As Integer
                    Dim dbl As Double

                    rows = _memberDataSet.Tables("MemberMaster").Select()
                    If rows IsNot Nothing AndAlso rows.Length > 0 Then
                        For i = 0 To rows.Length - 1

                            phn = ""
                            p = ""
                            If rows(i)("PhoneNumber") IsNot DBNull.Value Then
                                p = rows(i)("PhoneNumber").ToString()

                            End If

                            ' Members with a null or empty PhoneNumber keep their current
                            ' SearchPhoneNumber.
                            If p.Length > 0 Then

                                For j = 0 To p.Length - 1
                                    ' Keeps only the ASCII digits 0–9. Hyphens, spaces, brackets
                                    ' and full-width digits are dropped.
                                    If "1234567890".IndexOf(p.Substring(j, 1)) >= 0 Then
                                        phn += p.Substring(j, 1)
                                    End If

                                Next

                                dbl = 0
                                ' Parsing to Double drops leading zeros. "03-1234-5678" becomes
                                ' "0312345678" and then "312345678". Input with no digits fails to
                                ' parse and is stored as "0".
                                If Double.TryParse(phn, dbl) AndAlso dbl > 0 Then
                                    phn = dbl.ToString("0")

                                Else
                                    phn = "0"
                                End If

                                rows(i)("SearchPhoneNumber") = phn

                            End If
                        Next

                        Dim cb As New OleDbCommandBuilder
                        cb.DataAdapter = _memberDataAdapter
                        cb.DataAdapter.Update(_memberDataSet, "MemberMaster")

                    End If

                    errorCode = 0

                End If

            End SyncLock

        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.SystemError)
            errorCode = 12290
        End Try

        Return errorCode

    End Function

    ''' <summary>
    ''' Sets fixed totals on two receipt slips of store 2, register 1, found by slip code. A slip
    ''' that is not found is skipped, and the method still returns 0.
    ''' </summary>
    Public Shared Function a20111223() As Integer
        Dim errorCode As Integer = 1

        Try

            SyncLock syncObject
                '同期オブジェクトに対してロックを行う


                If _receiptSlipDataSet IsNot Nothing Then

                    Dim receiptSlips As DataRow()

                    Dim storeCode As Integer = 2
                    Dim registerCode As Integer = 1
                    Dim receiptSlipCode As Integer = 41963

                    receiptSlips = _receiptSlipDataSet.Tables("ReceiptSlipMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & registerCode & "' AND ReceiptSlipCode='" & receiptSlipCode & "'")

                    If receiptSlips IsNot Nothing AndAlso receiptSlips.Length > 0 Then

                        ' SalesTotal and Accept are set equal with Charge 0, keeping the slip's
                        ' amounts consistent with no change given.
                        receiptSlips(0)("SalesTotal") = 28642
                        receiptSlips(0)("Accept") = 28642
                        receiptSlips(0)("Charge") = 0

                        ' Each slip is saved as soon as it is edited, so the first one stays
                        ' written even if the second Update throws.
                        Dim cb As New OleDbCommandBuilder
                        cb.DataAdapter = _receiptSlipDataAdapter
                        cb.DataAdapter.Update(_receiptSlipDataSet, "ReceiptSlipMaster")

                    End If

                    receiptSlipCode = 41953

                    receiptSlips = _receiptSlipDataSet.Tables("ReceiptSlipMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & registerCode & "' AND ReceiptSlipCode='" & receiptSlipCode & "'")

                    If receiptSlips IsNot Nothing AndAlso receiptSlips.Length > 0 Then

                        receiptSlips(0)("SalesTotal") = 15302
                        receiptSlips(0)("Accept") = 15302
                        receiptSlips(0)("Charge") = 0

                        Dim cb As New OleDbCommandBuilder
                        cb.DataAdapter = _receiptSlipDataAdapter
                        cb.DataAdapter.Update(_receiptSlipDataSet, "ReceiptSlipMaster")

                    End If

                    errorCode = 0

                End If

            End SyncLock

        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.SystemError)
            errorCode = 12290
        End Try


        Return errorCode
    End Function

End Class
