' Maintains three in-memory tables and writes changes back through OLE DB adapters:
' supplier-to-goods code mappings, supplier unit costs, and cost history read from supply slips.
' Each public method takes the shared syncObject lock and starts from a result of -1. It also
' returns -1 at once if objFlg is nonzero or the needed DataSet is Nothing. Rows are found with
' DataTable.Select string filters. Writes go through OleDbDataAdapter.Update using a command
' builder. Success gives 0, and an exception is logged through MyLog with its own code from 14091
' to 14097, so callers must check the Integer result rather than catch exceptions.
Option Strict Off
Option Explicit On

Imports System.io
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports Ionic.Zip
Imports DotNetBarcode

Partial Public Class DB
#Region " 仕入先別単価（SupplierCostMaster）"

    '同期オブジェクト

    '排他フラグ

    'DB接続用データセット
    'DB接続用データアダプタ
    'DB接続用データセット

    'DB接続用データアダプタ(仕入れ先コード別商品仕入コードマスター)
    'DB接続用データセット(仕入れ先コード別商品仕入コードマスター)

    '伝票データ

    '--------------------------------------------------------------------------
    '　機能：仕入先別商品データをセットする
    '　引数：Double goodsCode     ：商品コード
    '      　Double supplierCode  ：仕入先コード
    '        String supplierGoodsCode  ：仕入先商品コード
    '　戻値：エラーコード
    '--------------------------------------------------------------------------
    Public Shared Function PutGoodsCodeBySupplierGoodsCode _
            (ByVal goodsCode As Double _
            , ByVal supplierCode As Double _
            , ByVal supplierGoodsCode As String _
            ) As Integer

        ' The lock is held for the whole method, so calls from other threads wait here rather than
        ' interleave edits to the shared DataSet.
        SyncLock syncObject
            ' -1 stays the result for the early exits below (objFlg set or no DataSet), which
            ' tells callers nothing was written.
            PutGoodsCodeBySupplierGoodsCode = -1

            '排他処理中なら抜ける
            If (objFlg <> 0) Then
                Exit Function
            End If

            ' The mapping DataSet must already be loaded; without it there is nothing to edit, and
            ' the method returns -1.
            If (_supplierGoodsCodeDataSet Is Nothing) Then
                Exit Function
            End If


            Try

                ' Once DataAdapter is assigned, the builder supplies the DELETE/INSERT/UPDATE
                ' commands that Update needs. The adapter's select must return a primary key for
                ' this to work.
                Dim ocb As OleDbCommandBuilder = New OleDbCommandBuilder

                Dim dataRow As DataRow()

                '仕入先毎の商品コードをすべて消去する
                Dim trDataRow As DataRow() _
                    = _supplierGoodsCodeDataSet.Tables("SupplierGoodsCodeMaster").Select("SupplierCode='" & CStr(supplierCode) & "' AND GoodsCode='" & CStr(goodsCode) & "'")
                ' Every mapping row for this supplier and goods code is removed first, so a goods
                ' code keeps at most the one mapping written below.
                If ((trDataRow Is Nothing) OrElse (0 < trDataRow.Length)) Then
                    For ii As Integer = 0 To trDataRow.Length - 1
                        trDataRow(ii).Delete()
                    Next
                    'データベースのレコードを消去
                    ocb.DataAdapter = _supplierGoodsCodeDataAdapter
                    ' Update sends the deletes to the database and accepts them, so the deleted
                    ' rows leave the table before the lookup that follows.
                    ocb.DataAdapter.Update(_supplierGoodsCodeDataSet, "SupplierGoodsCodeMaster")
                End If

                '検索キーによる仕入先別商品マスターレコードの検索
                dataRow = _supplierGoodsCodeDataSet.Tables("SupplierGoodsCodeMaster").Select("SupplierCode='" & CStr(supplierCode) & "' AND SupplierGoodsCode='" & CStr(supplierGoodsCode).Replace("'", "''") & "'")

                '該当データがなければ追加する
                If ((dataRow Is Nothing) OrElse (0 = dataRow.Length)) Then
                    ' No row holds this supplier goods code, so a new row is added and then filled
                    ' in. If a row does exist, it is reused even when it points at another goods
                    ' code. Example: supplier 10 maps "A-1" to goods 500, and this call passes
                    ' goods 600 with "A-1". The rows for (10, 600) are deleted, then the (10,
                    ' "A-1") row is changed to GoodsCode 600.
                    ReDim dataRow(0)
                    dataRow(0) = _supplierGoodsCodeDataSet.Tables("SupplierGoodsCodeMaster").NewRow
                    _supplierGoodsCodeDataSet.Tables("SupplierGoodsCodeMaster").Rows.Add(dataRow(0))
                End If

                'フィールドに値をセットする
                dataRow(0).Item("SupplierCode") = supplierCode
                ' The original string is stored here. The quote doubling is applied only inside
                ' the filter expressions, where a single quote would end the literal.
                dataRow(0).Item("SupplierGoodsCode") = supplierGoodsCode
                dataRow(0).Item("GoodsCode") = goodsCode

                'データベースの更新
                ocb.DataAdapter = _supplierGoodsCodeDataAdapter
                ' This second Update sends the insert or modify for the row filled above. A
                ' failure here comes after the deletes were already committed, and it is reported
                ' as 14091.
                ocb.DataAdapter.Update(_supplierGoodsCodeDataSet, "SupplierGoodsCodeMaster")

                PutGoodsCodeBySupplierGoodsCode = 0
            Catch ex As Exception
                'エラー情報の表示
                PutGoodsCodeBySupplierGoodsCode = 14091
                ' The log line is the error code, a colon, and the exception message.
                MyLog.WriteLog(PutGoodsCodeBySupplierGoodsCode & ":" & ex.Message, MyLog.LogType.ofile)
            End Try
        End SyncLock
    End Function

    '--------------------------------------------------------------------------
    '　機能：仕入先別商品データマスター（SupplierGoodsCodeMaster）から仕入先商品コードを取得する
    '　引数：String goodsCode         ：商品コード
    '      　String supplierCode      ：仕入先コード
    '        String supplierGoodsCode ：仕入先商品コード（出力）
    '　戻値：エラーコード
    '--------------------------------------------------------------------------
    Public Shared Function GetSupplierGoodsCodeByGoodsCode(ByVal goodsCode As Double, ByVal supplierCode As Double, ByRef supplierGoodsCode As String) As Integer

        ' The same lock and early-exit rules as PutGoodsCodeBySupplierGoodsCode apply, so the two
        ' methods never run against the table at the same time.
        SyncLock syncObject
            GetSupplierGoodsCodeByGoodsCode = -1

            ' The output is cleared before the checks, so a caller never gets back its old value,
            ' even when the result is -1.
            supplierGoodsCode = ""

            '排他処理中なら抜ける
            If (objFlg <> 0) Then
                Exit Function
            End If

            If (_supplierGoodsCodeDataSet Is Nothing) Then
                Exit Function
            End If

            Try

                Dim dataRow As DataRow()

                ' CStr of a Double gives its plain numeric text, for example 123 gives "123". That
                ' text is compared with the column inside quotes.
                dataRow = _supplierGoodsCodeDataSet.Tables("SupplierGoodsCodeMaster").Select("SupplierCode='" & CStr(supplierCode) & "' AND GoodsCode='" & CStr(goodsCode) & "'")
                ' Only the first matching row is read. A null SupplierGoodsCode, or no match at
                ' all, leaves the output as "" while the result is still 0.
                If ((Not (dataRow Is Nothing)) AndAlso (0 < dataRow.Length) AndAlso (dataRow(0).Item("SupplierGoodsCode") IsNot System.DBNull.Value)) Then
                    '仕入れ先商品コード
                    supplierGoodsCode = dataRow(0).Item("SupplierGoodsCode").ToString
                End If

                ' 0 here means the lookup ran, not that a code was found, so callers must also
                ' test the output for "".
                GetSupplierGoodsCodeByGoodsCode = 0
            Catch ex As Exception
                'エラー情報の表示
                GetSupplierGoodsCodeByGoodsCode = 14092
                MyLog.WriteLog(GetSupplierGoodsCodeByGoodsCode & ":" & ex.Message, MyLog.LogType.ofile)
            End Try
        End SyncLock
    End Function

    '--------------------------------------------------------------------------
    '　機能：仕入先別商品データマスター（SupplierGoodsCodeMaster）から商品コードを取得する
    '　引数：Double supplierCode         ：仕入先コード
    '        String supplierGoodsCode    ：仕入先商品コード
    '        Double goodsCode            ：商品コード（出力）
    '　戻値：エラーコード
    '--------------------------------------------------------------------------
    Public Shared Function GetGoodsCodeBySupplierGoodsCode(ByVal supplierCode As Double, ByVal supplierGoodsCode As String, ByRef goodsCode As Double) As Integer

        ' The lookup tries four sources in order. First the mapping table with the exact text,
        ' then the mapping table with the text's numeric form. Then the goods master with the
        ' exact text, then the goods master with the numeric form. It stops at the first source
        ' that has rows.
        SyncLock syncObject
            GetGoodsCodeBySupplierGoodsCode = -1

            ' 0 is the "not found" value of the output. It is also what the output holds when the
            ' result is -1.
            goodsCode = 0

            '排他処理中なら抜ける
            If (objFlg <> 0) Then
                Exit Function
            End If

            If (_supplierGoodsCodeDataSet Is Nothing) Then
                Exit Function
            End If

            Try
                Dim dataRow As DataRow()

                ' Quotes in the supplier goods code are doubled so the filter expression stays
                ' valid.
                dataRow = _supplierGoodsCodeDataSet.Tables("SupplierGoodsCodeMaster").Select("SupplierCode='" & CStr(supplierCode) & "' AND SupplierGoodsCode='" & CStr(supplierGoodsCode).Replace("'", "''") & "'")

                If ((Not (dataRow Is Nothing)) AndAlso (0 < dataRow.Length)) Then
                    Dim goodsRow As DataRow
                    Dim j As Integer

                    goodsRow = Nothing
                    ' Each matching row is checked against the goods master through GetGoodsInfo,
                    ' skipping deleted goods. The last row that passes wins. If none pass,
                    ' goodsCode stays 0 while the result is still 0.
                    For j = 0 To dataRow.Length - 1

                        goodsRow = Nothing

                        '商品マスター検索
                        If ((Not dataRow(j).Item("GoodsCode") Is System.DBNull.Value) AndAlso (0 = GetGoodsInfo(dataRow(j).Item("GoodsCode").ToString, False, goodsRow)) AndAlso (goodsRow IsNot Nothing)) Then
                            ' TryParse writes 0 to goodsCode when the text does not parse.
                            Double.TryParse(dataRow(j).Item("GoodsCode").ToString, goodsCode)
                        End If

                    Next

                    ' This branch returns 0 whenever mapping rows existed, even if none of them
                    ' pointed at a valid goods item, so the fallbacks below are not tried.
                    GetGoodsCodeBySupplierGoodsCode = 0

                Else

                    'もしも仕入先コードマスターになかったら

                    Dim doubleSupplierGoodsCode As Double
                    doubleSupplierGoodsCode = 0
                    Dim convOK As Boolean

                    ' The numeric retry covers codes stored without formatting. For example,
                    ' "00123" parses to 123 and is searched again as "123". Text that does not
                    ' parse skips this step.
                    convOK = Double.TryParse(supplierGoodsCode, doubleSupplierGoodsCode)

                    If (convOK = True) Then
                        ' In this retry and in the goods master fallbacks, the first row is taken
                        ' without checking it through GetGoodsInfo.
                        dataRow = _supplierGoodsCodeDataSet.Tables("SupplierGoodsCodeMaster").Select("SupplierCode='" & CStr(supplierCode) & "' AND SupplierGoodsCode='" & CStr(doubleSupplierGoodsCode) & "'")


                        If ((Not (dataRow Is Nothing)) AndAlso (0 < dataRow.Length)) Then
                            If (Not dataRow(0).Item("GoodsCode") Is System.DBNull.Value) Then
                                Double.TryParse(dataRow(0).Item("GoodsCode").ToString, goodsCode)
                            End If

                            GetGoodsCodeBySupplierGoodsCode = 0

                        End If
                    End If

                    ' The result is still -1 only when neither mapping table search found a row.
                    ' Only then is the goods master's own SupplierCode/SupplierGoodsCode pair
                    ' searched.
                    If ((GetGoodsCodeBySupplierGoodsCode <> 0)) Then

                        ' This search reads _goodsDataSet, whose null check is not made here. An
                        ' exception from it becomes 14093.
                        dataRow = _goodsDataSet.Tables("GoodsMaster").Select("SupplierCode='" & CStr(supplierCode) & "' AND SupplierGoodsCode='" & CStr(supplierGoodsCode).Replace("'", "''") & "'")

                        If ((Not (dataRow Is Nothing)) AndAlso (0 < dataRow.Length)) Then
                            If (Not dataRow(0).Item("GoodsCode") Is System.DBNull.Value) Then
                                Double.TryParse(dataRow(0).Item("GoodsCode").ToString, goodsCode)
                            End If

                            GetGoodsCodeBySupplierGoodsCode = 0

                        Else
                            ' The parse is repeated with the same input, so it gives the same
                            ' numeric form as the earlier retry.
                            convOK = Double.TryParse(supplierGoodsCode, doubleSupplierGoodsCode)

                            If (convOK = True) Then

                                ' If even this numeric goods master search finds nothing, the
                                ' result stays -1 and goodsCode stays 0.
                                dataRow = _goodsDataSet.Tables("GoodsMaster").Select("SupplierCode='" & CStr(supplierCode) & "' AND SupplierGoodsCode='" & CStr(doubleSupplierGoodsCode) & "'")

                                If ((Not (dataRow Is Nothing)) AndAlso (0 < dataRow.Length)) Then
                                    If (Not dataRow(0).Item("GoodsCode") Is System.DBNull.Value) Then
                                        Double.TryParse(dataRow(0).Item("GoodsCode").ToString, goodsCode)
                                    End If

                                    GetGoodsCodeBySupplierGoodsCode = 0
                                End If

                            End If
                        End If
                    End If

                End If

            Catch ex As Exception
                'エラー情報の表示
                GetGoodsCodeBySupplierGoodsCode = 14093
                MyLog.WriteLog(GetGoodsCodeBySupplierGoodsCode & ":" & ex.Message, MyLog.LogType.ofile)
            End Try
        End SyncLock
    End Function

    '--------------------------------------------------------------------------
    '　機能：仕入先単価マスターレコードリストの取得
    '　引数：Form parent            ：親フォームのハンドル
    '　　　　Integer storeCode      ：店舗コード
    '        Double supplierCode    ：仕入先コード
    '        Integer sortType       ：ソート行番号
    '        Boolean deleteSearchFlag：削除検索フラグ（True/False）
    '        DataRew[] dataRow1     ：仕入先単価マスターデータ行
    '        DataRew[] dataRow2     ：商品マスターデータ行
    '　戻値：エラーコード
    '--------------------------------------------------------------------------
    Public Shared Function GetSupplierCostList _
            (ByVal parent As Form _
            , ByVal storeCode As Integer _
            , ByVal supplierCode As Double _
            , ByVal sortType As Integer _
            , ByVal deleteSearchFlag As Boolean _
            , ByRef dataRow1 As DataRow() _
            , ByRef dataRow2 As DataRow() _
            ) As Integer
        SyncLock syncObject
            ' Both outputs are reset to Nothing. A result of -1 with Nothing outputs covers both
            ' "no cost rows" and the early exits.
            GetSupplierCostList = -1

            dataRow1 = Nothing
            dataRow2 = Nothing

            '排他処理中なら抜ける
            If (objFlg <> 0) Then
                Exit Function
            End If

            If (_supplierCostDataSet Is Nothing) Then
                Exit Function
            End If

            Try

                Dim costRows As DataRow() = Nothing

                ' sortType 1 orders rows by newest ModifyDateTime. Any other value passes no sort
                ' string, so the order is whatever Select returns for the filter alone.
                If (sortType = 1) Then
                    '更新日付降順
                    costRows = _supplierCostDataSet.Tables("SupplierCostMaster").Select _
                        ("StoreCode='" & CStr(storeCode) & "' AND SupplierCode='" & CStr(supplierCode) & "'", "ModifyDateTime DESC")
                Else
                    '商品コード昇順
                    costRows = _supplierCostDataSet.Tables("SupplierCostMaster").Select _
                        ("StoreCode='" & CStr(storeCode) & "' AND SupplierCode='" & CStr(supplierCode) & "'")
                End If

                If (Not (costRows Is Nothing)) AndAlso (0 < costRows.Length) Then

                    Dim canceled As Boolean = False

                    ' Holds the goods row GetGoodsInfo returns for each cost row, index for index.
                    ' A cost row with no goods match simply leaves its slot empty.
                    Dim goodsRows As DataRow() = New DataRow(costRows.Length - 1) {}

                    For ii As Integer = 0 To costRows.Length - 1

                        If (costRows(ii).Item("GoodsCode") IsNot System.DBNull.Value) Then
                            If (0 = GetGoodsInfo(costRows(ii).Item("GoodsCode").ToString, deleteSearchFlag, goodsRows(ii))) Then
                                If (goodsRows(ii) IsNot Nothing) Then
                                    ' dataRow1 and dataRow2 grow by one together, so dataRow1(k)
                                    ' and dataRow2(k) always describe the same item. Growing by
                                    ' one each time copies the arrays on every add.
                                    If ((dataRow1 Is Nothing) OrElse (dataRow1.Length = 0)) Then
                                        ReDim dataRow1(0)
                                        ReDim dataRow2(0)
                                    Else
                                        '項目を追加
                                        ReDim Preserve dataRow1(dataRow1.Length)
                                        ReDim Preserve dataRow2(dataRow2.Length)
                                    End If
                                    ' NewRow plus ItemArray gives a detached copy of the values.
                                    ' Callers can change the returned rows without touching either
                                    ' table, and such changes are never saved by Update.
                                    dataRow1(dataRow1.Length - 1) = _supplierCostDataSet.Tables("SupplierCostMaster").NewRow
                                    dataRow1(dataRow1.Length - 1).ItemArray = costRows(ii).ItemArray
                                    dataRow2(dataRow2.Length - 1) = _goodsDataSet.Tables("GoodsMaster").NewRow
                                    dataRow2(dataRow2.Length - 1).ItemArray = goodsRows(ii).ItemArray
                                End If
                            End If
                        End If

                        ' Progress is shown only when a parent form is given. For example, the 3rd
                        ' of 40 rows shows "3/40 (1/2)". DoEvents lets the progress form repaint
                        ' and take the cancel click while the lock is held.
                        If (parent IsNot Nothing) Then
                            System.Windows.Forms.Application.DoEvents()
                            CalcForm.SetText((ii + 1).ToString & "/" & costRows.Length.ToString & " (1/2)")
                            System.Windows.Forms.Application.DoEvents()
                            ' Cancelling stops the loop and leaves the result at -1. The rows
                            ' gathered so far stay in dataRow1 and dataRow2.
                            If (CalcForm.GetCancelFlag = True) Then
                                canceled = True
                                Exit For
                            End If
                        End If

                    Next

                    ' 0 is returned only when the loop finishes without a cancel, even if no cost
                    ' row had a matching goods record (the outputs are then Nothing).
                    If (canceled = False) Then
                        GetSupplierCostList = 0
                    End If
                End If

            Catch ex As Exception
                'エラー情報の表示
                GetSupplierCostList = 14094
                MyLog.WriteLog(GetSupplierCostList & ":" & ex.Message, MyLog.LogType.ofile)
            End Try
        End SyncLock
    End Function

    '--------------------------------------------------------------------------
    '　機能：仕入先単価マスター削除
    '　引数：Integer storeCode      ：店舗コード
    '        Double supplierCode    ：仕入先コード
    '        Double goodsCode        ：商品コード（-1:仕入先すべて、商品単価すべて）
    '　戻値：エラーコード
    '--------------------------------------------------------------------------
    Public Shared Function DeleteSupplierCostItem _
            (ByVal storeCode As Integer _
            , ByVal supplierCode As Double _
            , ByVal goodsCode As Double _
            ) As Integer
        SyncLock syncObject
            DeleteSupplierCostItem = -1

            '排他処理中なら抜ける
            If (objFlg <> 0) Then
                Exit Function
            End If

            If (_supplierCostDataSet Is Nothing) Then
                Exit Function
            End If

            Try

                Dim costRows As DataRow() = Nothing
                ' A goodsCode of -1 widens the filter to every cost row for this store and
                ' supplier. Any other value deletes only that one goods item's row.
                If (CDbl(goodsCode) = CDbl(-1)) Then
                    costRows = _supplierCostDataSet.Tables("SupplierCostMaster").Select _
                                ("StoreCode='" & CStr(storeCode) & "' AND SupplierCode='" & CStr(supplierCode) & "'")
                Else
                    costRows = _supplierCostDataSet.Tables("SupplierCostMaster").Select _
                                ("StoreCode='" & CStr(storeCode) & "' AND SupplierCode='" & CStr(supplierCode) & "' AND GoodsCode='" & CStr(goodsCode) & "'")
                End If

                ' If nothing matches, no Update runs and the result stays -1. Callers cannot tell
                ' "nothing to delete" from the early exits.
                If (Not (costRows Is Nothing)) AndAlso (0 < costRows.Length) Then

                    '削除
                    For ii As Integer = 0 To costRows.Length - 1
                        ' Delete only marks each row. The rows are removed from the database and
                        ' the table by the Update below.
                        costRows(ii).Delete()
                    Next

                    'データベース（ファイル）の更新
                    Dim ocb As OleDbCommandBuilder = New OleDbCommandBuilder
                    ocb.DataAdapter = _supplierCostDataAdapter
                    ' All marked rows are sent in one Update call. If it throws, the error is
                    ' logged as 14095.
                    ocb.DataAdapter.Update(_supplierCostDataSet, "SupplierCostMaster")

                    DeleteSupplierCostItem = 0

                End If

            Catch ex As Exception
                'エラー情報の表示
                DeleteSupplierCostItem = 14095
                MyLog.WriteLog(DeleteSupplierCostItem & ":" & ex.Message, MyLog.LogType.ofile)
            End Try
        End SyncLock
    End Function
    '--------------------------------------------------------------------------
    '　機能：仕入先単価集計の取得
    '　引数：Double storeCode      ：店舗コード
    '        Double supplierCode   ：仕入先コード
    '        Double goodsCode      ：商品コード
    '        Integer quantity      ：商品数
    '        Integer casequantity  ：ケース数
    '        Double price          ：商品単価
    '        Double casePrice      ：ケース単価
    '        DateTime salesDay     ：売上日付
    '        Double slipCode       ：伝票コード
    '        Integer slipIndex     ：伝票行番号
    '　戻値：Integer
    '--------------------------------------------------------------------------
    Public Shared Function GetSupplierCostLog(ByVal storeCode As Integer, ByVal supplierCode As Double, ByVal goodsCode As Double, _
                                              ByRef quantity As Integer, ByRef caseQuantity As Integer, ByRef price As Double, ByRef casePrice As Double, ByRef salesDay As DateTime, _
                                              ByRef slipCode As Double, ByRef slipIndex As Integer) As Integer
        SyncLock syncObject
            GetSupplierCostLog = -1

            '排他処理中なら抜ける
            If (objFlg <> 0) Then
                Exit Function
            End If

            If (_supplySlipDataSet Is Nothing) Then
                Exit Function
            End If
            Try
                Dim tempGoodsCode As Double = 0
                ' Slips for this store and supplier are sorted by SupplySlipCode descending, so
                ' the highest slip code is searched first. The first slip line found for the goods
                ' code is the one reported.
                Dim slipRows As DataRow() = _supplySlipDataSet.Tables("SupplySlipMaster").Select _
                                             ("StoreCode='" & CStr(storeCode) & "' AND SupplierCode='" & CStr(supplierCode) & "'", "SupplySlipCode DESC")
                Dim i As Integer
                Dim j As Integer

                If (slipRows IsNot Nothing) AndAlso (0 < slipRows.Length) Then
                    For i = 0 To slipRows.Length - 1
                        ' A slip's lines are matched on store, RegiCode and SupplySlipCode
                        ' together, and read in SlipIndex order. CInt/CDbl on these slip columns
                        ' throw on DBNull, which ends in error 14096.
                        Dim itemRows As DataRow() = _supplySlipDataSet.Tables("SupplySlipItemMaster").Select _
                                                    ("StoreCode='" & CStr(storeCode) & "' AND RegiCode='" & CStr(CInt(slipRows(i).Item("RegiCode"))) & "' AND SupplySlipCode='" & CStr(CDbl(slipRows(i).Item("SupplySlipCode"))) & "'", "SlipIndex ASC")
                        If (itemRows IsNot Nothing) AndAlso (0 < itemRows.Length) Then
                            For j = 0 To itemRows.Length - 1
                                ' GoodsCode is parsed and compared as a number, so stored text
                                ' such as "0500" still matches goods code 500.
                                If (itemRows(j).Item("GoodsCode") IsNot System.DBNull.Value) AndAlso _
                                   (Double.TryParse(itemRows(j).Item("GoodsCode").ToString, tempGoodsCode) = True) AndAlso (goodsCode = tempGoodsCode) Then

                                    ' A null column leaves the caller's own value in that ByRef
                                    ' output. The outputs are never reset, and a null
                                    ' GoodsCaseQuantity leaves the caller's caseQuantity to drive
                                    ' the case test below.
                                    If (itemRows(j).Item("GoodsQuantity") IsNot System.DBNull.Value) Then
                                        Integer.TryParse(itemRows(j).Item("GoodsQuantity").ToString, quantity)
                                    End If

                                    If (itemRows(j).Item("GoodsCaseQuantity") IsNot System.DBNull.Value) Then
                                        Integer.TryParse(itemRows(j).Item("GoodsCaseQuantity").ToString, caseQuantity)
                                    End If

                                    If (itemRows(j).Item("GoodsPrice") IsNot System.DBNull.Value) Then
                                        Double.TryParse(itemRows(j).Item("GoodsPrice").ToString, price)
                                    End If
                                    ' A nonzero case quantity means the line price was a case
                                    ' price. For example, quantity 0, case quantity 2 and price
                                    ' 1200 return casePrice 1200, with price and quantity both 0.
                                    ' Otherwise casePrice is 0.
                                    If (caseQuantity <> 0) Then
                                        casePrice = price
                                        price = 0
                                        quantity = 0
                                    Else
                                        casePrice = 0
                                    End If


                                    ' The sales day and slip code come from the slip header. The
                                    ' line number comes from the matching line itself.
                                    salesDay = CDate(slipRows(i).Item("SlipDateTime"))

                                    slipCode = CDbl(slipRows(i).Item("SupplySlipCode"))
                                    slipIndex = CInt(itemRows(j).Item("SlipIndex"))

                                    ' Exit For leaves only the line loop. The check below uses the
                                    ' 0 result to leave the slip loop too.
                                    GetSupplierCostLog = 0
                                    Exit For
                                End If
                            Next
                        End If
                        ' Without a match the outer loop goes on to the next slip. If no slip has
                        ' the goods code, the result stays -1 and all outputs keep their incoming
                        ' values.
                        If (GetSupplierCostLog = 0) Then
                            Exit For
                        End If

                    Next
                End If

            Catch ex As Exception
                GetSupplierCostLog = 14096
                MyLog.WriteLog(GetSupplierCostLog & ":" & ex.Message, MyLog.LogType.ofile)
            End Try
        End SyncLock
    End Function


    ''' <summary>
    ''' Gathers every purchase line for one goods item from a store and supplier into five parallel
    ''' arrays, one entry per slip line. Slips are ordered by SlipDateTime descending and lines by
    ''' SlipIndex, with the same case/unit price split as GetSupplierCostLog. The result is 0 even
    ''' when nothing matches, in which case all arrays are Nothing.
    ''' </summary>
    Public Shared Function GetSupplierCostLog2(ByVal storeCode As Integer, ByVal supplierCode As Double, ByVal goodsCode As Double, _
                                               ByRef quantity As Integer(), ByRef caseQuantity As Integer(), ByRef cost As Double(), ByRef caseCost As Double(), ByRef salesDay As DateTime()) As Integer
        SyncLock syncObject
            GetSupplierCostLog2 = -1

            ' The arrays are cleared before the early exits, so a result of -1 never returns
            ' arrays left over from an earlier call.
            quantity = Nothing
            caseQuantity = Nothing
            cost = Nothing
            caseCost = Nothing
            salesDay = Nothing

            '排他処理中なら抜ける
            If (objFlg <> 0) Then
                Exit Function
            End If

            If (_supplySlipDataSet Is Nothing) Then
                Exit Function
            End If
            Try
                Dim tempGoodsCode As Double = 0
                ' This sorts by SlipDateTime, not SupplySlipCode as GetSupplierCostLog does, so
                ' the two methods can disagree about which purchase is latest.
                Dim slipRows As DataRow() = _supplySlipDataSet.Tables("SupplySlipMaster").Select _
                                             ("StoreCode='" & CStr(storeCode) & "' AND SupplierCode='" & CStr(supplierCode) & "'", "SlipDateTime DESC")
                Dim i As Integer
                Dim j As Integer

                If (slipRows IsNot Nothing) AndAlso (0 < slipRows.Length) Then
                    For i = 0 To slipRows.Length - 1
                        Dim itemRows As DataRow() = _supplySlipDataSet.Tables("SupplySlipItemMaster").Select _
                                                    ("StoreCode='" & CStr(storeCode) & "' AND RegiCode='" & CStr(CInt(slipRows(i).Item("RegiCode"))) & "' AND SupplySlipCode='" & CStr(CDbl(slipRows(i).Item("SupplySlipCode"))) & "'", "SlipIndex ASC")
                        If (itemRows IsNot Nothing) AndAlso (0 < itemRows.Length) Then
                            For j = 0 To itemRows.Length - 1
                                If (itemRows(j).Item("GoodsCode") IsNot System.DBNull.Value) AndAlso _
                                   (Double.TryParse(itemRows(j).Item("GoodsCode").ToString, tempGoodsCode) = True) AndAlso (goodsCode = tempGoodsCode) Then

                                    ' All five arrays grow together. Index k in each describes the
                                    ' same slip line, and new entries start at 0, or at a default
                                    ' DateTime for salesDay.
                                    If ((quantity Is Nothing) OrElse (quantity.Length = 0)) Then
                                        ReDim quantity(0)
                                        ReDim caseQuantity(0)
                                        ReDim cost(0)
                                        ReDim caseCost(0)
                                        ReDim salesDay(0)
                                    Else
                                        '項目を追加
                                        ReDim Preserve quantity(quantity.Length)
                                        ReDim Preserve caseQuantity(caseQuantity.Length)
                                        ReDim Preserve cost(cost.Length)
                                        ReDim Preserve caseCost(caseCost.Length)
                                        ReDim Preserve salesDay(salesDay.Length)
                                    End If


                                    ' A null column leaves that new entry at 0. A value that does
                                    ' not parse is also written as 0 by TryParse.
                                    If (itemRows(j).Item("GoodsQuantity") IsNot System.DBNull.Value) Then
                                        Integer.TryParse(itemRows(j).Item("GoodsQuantity").ToString, quantity(quantity.Length - 1))
                                    End If

                                    If (itemRows(j).Item("GoodsCaseQuantity") IsNot System.DBNull.Value) Then
                                        Integer.TryParse(itemRows(j).Item("GoodsCaseQuantity").ToString, caseQuantity(caseQuantity.Length - 1))
                                    End If

                                    If (itemRows(j).Item("GoodsPrice") IsNot System.DBNull.Value) Then
                                        Double.TryParse(itemRows(j).Item("GoodsPrice").ToString, cost(cost.Length - 1))
                                    End If
                                    ' The same split as GetSupplierCostLog. A line with a nonzero
                                    ' case quantity has its price moved to caseCost, and its cost
                                    ' and quantity set to 0.
                                    If (caseQuantity(caseQuantity.Length - 1) <> 0) Then
                                        caseCost(caseCost.Length - 1) = cost(cost.Length - 1)
                                        cost(cost.Length - 1) = 0
                                        quantity(quantity.Length - 1) = 0
                                    Else
                                        caseCost(caseCost.Length - 1) = 0
                                    End If


                                    salesDay(salesDay.Length - 1) = CDate(slipRows(i).Item("SlipDateTime"))

                                End If
                            Next
                        End If
                    Next
                End If

                ' Reaching here means every slip was scanned. 0 is returned whether or not any
                ' line matched.
                GetSupplierCostLog2 = 0
            Catch ex As Exception
                GetSupplierCostLog2 = 14097
                MyLog.WriteLog(GetSupplierCostLog2 & ":" & ex.Message, MyLog.LogType.ofile)
            End Try
        End SyncLock
    End Function

#End Region

End Class
