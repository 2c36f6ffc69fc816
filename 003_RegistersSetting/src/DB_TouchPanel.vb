' Shared DB members that read and save the touch-panel button table (Touch) and write out-store
' slip and receipt slip rows, all through shared DataSets, OleDb data adapters and
' OleDbCommandBuilder. Each public method takes the same syncObject lock and does nothing unless
' objFlg is 0 and, for most of them, the DataSets it uses are loaded. Work is done on rows in
' memory and then pushed to the database with DataAdapter.Update. Results follow one scheme: 0 for
' success, a method-specific code after logging the exception through MyLog, and -1 when the guard
' blocks the work. Touch editing is a round trip: GetTouchPanel hands out detached copies built by
' GetTouchPanelNewDR, PutTouchPanel replaces the whole table with the edited rows, and
' EditTouchPanelPage and DeleteTouchPanelByGoodsCode change the table in place.
Imports System.Data.OleDb


Partial Public Class DB

    '★★★20130301
    Public Shared Function PutOutStoreSlipInput(ByVal storeCode As Integer, ByVal regiCode As Integer, ByRef outstoreSlipCode As Double, ByVal inputValue As Double) As Integer
        ' Records a cash input against an existing out-store slip. The slip's SalesTotal is
        ' reduced by inputValue, and a new item row for the same amount is appended; each table is
        ' saved through its own adapter. Returns 0 on success and 14338 after a logged exception.
        ' It returns -1, changing nothing, when objFlg is nonzero, the slip dataset is not loaded,
        ' outstoreSlipCode is not positive or no slip matches the store and code.
        SyncLock syncObject

            Dim errMsg As String = "PutOutStoreSlipInput"
            Dim outStoreSlipMasterDataRows As DataRow()
            Dim outStoreSlipItemMasterDataRows As DataRow()
            Dim commandBuilder As OleDbCommandBuilder
            Dim newDataRow As DataRow
            Dim slipIndex As Integer = 0           'SlipIndex
            Dim resultCode As Integer = -1         '関数戻り値
            Dim salesTotal As Double = 0.0         '伝票合計額

            ' 排他制御中でない場合
            If objFlg = 0 Then

                ' マスタが使用可能な場合
                If Not _outstoreSlipDataSet Is Nothing Then

                    'エラー捕捉
                    Try

                        ' Both key values are compared as quoted literals in the DataTable filter,
                        ' and only the first matching row is used below.
                        outStoreSlipMasterDataRows = _outstoreSlipDataSet.Tables("OutStoreSlipMaster").Select("StoreCode='" & storeCode.ToString & _
                        "' AND OutStoreSlipCode='" & outstoreSlipCode & "'")

                        'レシート操作データ
                        If outstoreSlipCode > 0 AndAlso outStoreSlipMasterDataRows IsNot Nothing AndAlso outStoreSlipMasterDataRows.Length > 0 Then
                            'レシート操作データ
                            '伝票合計額
                            salesTotal = 0
                            ' A null SalesTotal leaves salesTotal at 0, and a non-numeric value
                            ' also ends as 0 because TryParse sets its output to 0 on failure, so
                            ' the new total is then just the negated input.
                            If Not (outStoreSlipMasterDataRows(0).Item("SalesTotal") Is DBNull.Value) Then
                                Double.TryParse(outStoreSlipMasterDataRows(0).Item("SalesTotal").ToString, salesTotal)
                            End If
                            ' Example: a SalesTotal of 5000 and an inputValue of 1000 store 4000.
                            ' The item row added below carries GoodsAmount -1000, so the header
                            ' total and the item amounts move together.
                            outStoreSlipMasterDataRows(0).Item("SalesTotal") = salesTotal - inputValue

                            If Not (outStoreSlipMasterDataRows(0).Item("RegiCode") Is DBNull.Value) Then
                                ' regiCode is ByVal, so the register stored on the slip replaces
                                ' the caller's value only for the item row written below. A
                                ' non-numeric field makes TryParse set it to 0.
                                Integer.TryParse(outStoreSlipMasterDataRows(0).Item("RegiCode").ToString, regiCode)
                            End If

                            commandBuilder = New OleDbCommandBuilder
                            commandBuilder.DataAdapter = _outstoreSlipDataAdapter
                            ' The master is saved before the item row is built. If the item save
                            ' then throws, the reduced total is already in the database while the
                            ' method returns 14338.
                            commandBuilder.DataAdapter.Update(_outstoreSlipDataSet, "OutStoreSlipMaster")
                            '明細データ件数
                            outStoreSlipItemMasterDataRows = _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").Select("StoreCode='" & storeCode.ToString & _
                            "' AND OutStoreSlipCode='" & outstoreSlipCode & "'")

                            ' The new row stays detached until Rows.Add below, so filling its
                            ' columns does not change the item count taken just above.
                            newDataRow = _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").NewRow()

                            slipIndex = 0
                            If Not ((outStoreSlipItemMasterDataRows Is Nothing) OrElse (outStoreSlipItemMasterDataRows.Length = 0)) Then
                                ' SlipIndex continues from the number of existing item rows for
                                ' this slip: 3 existing items give SlipIndex 4, and none give 1.
                                slipIndex = outStoreSlipItemMasterDataRows.Length
                            End If
                            '明細データ
                            newDataRow.Item("NonDiscount") = False
                            newDataRow.Item("NonPoint") = False
                            newDataRow.Item("StoreCode") = storeCode
                            newDataRow.Item("RegiCode") = regiCode
                            newDataRow.Item("OutStoreSlipCode") = outstoreSlipCode
                            newDataRow.Item("SlipIndex") = slipIndex + 1
                            ' The entry is written as a fixed cash line: GoodsCode comes from
                            ' DB.INPUT_CODE, GoodsType is 8, quantity is 1, the price is positive
                            ' and GoodsAmount is negated.
                            newDataRow.Item("GoodsCode") = DB.INPUT_CODE
                            newDataRow.Item("GoodsName") = "現金"
                            newDataRow.Item("GoodsPrice") = inputValue
                            newDataRow.Item("GoodsQuantity") = 1
                            newDataRow.Item("GoodsCaseQuantity") = 0
                            newDataRow.Item("GoodsAmount") = -inputValue
                            Dim taxRateDbl As Double
                            ' *** 2019/10/01 消費税率変更 ***
                            taxRateDbl = 0.0
                            newDataRow.Item("Tax") = taxRateDbl
                            '*** 2019/10/01 消費税率変更 ***
                            GetTaxRate(taxRateDbl, outStoreSlipMasterDataRows(0).Item("SlipDateTime"))
                            newDataRow.Item("TaxConfig") = 0
                            newDataRow.Item("NetGoodsPrice") = inputValue
                            newDataRow.Item("GoodsType") = 8
                            newDataRow.Item("SectionCode") = 0
                            newDataRow.Item("UnitAmount") = 0
                            newDataRow.Item("NetCostPrice") = 0
                            newDataRow.Item("Capacity") = 0
                            newDataRow.Item("CaseAmount") = 0
                            newDataRow.Item("NetCostPriceTaxConfig") = 0
                            _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").Rows.Add(newDataRow)
                            ' The same command builder is pointed at the item adapter, so the
                            ' INSERT command it generates targets OutStoreSlipItemMaster.
                            commandBuilder.DataAdapter = _outstoreSlipItemDataAdapter
                            commandBuilder.DataAdapter.Update(_outstoreSlipDataSet, "OutStoreSlipItemMaster")
                            ' Success is reached only when both saves complete without an
                            ' exception.
                            resultCode = 0
                        End If
                    Catch ex As Exception
                        ' 具体的なエラー時の処理をこの下に記述する。
                        '================================================
                        '== 以下はエラー時の処理及びログ出力処理 ==

                        resultCode = 14338
                        ' The exception message is logged with the error code in front of it, and
                        ' the caller receives only the code.
                        MyLog.WriteLog(resultCode.ToString & ":" & ex.Message, MyLog.LogType.Err)
                    End Try
                End If
            End If
            Return resultCode
        End SyncLock
    End Function

    ''' 関数機能: タッチパネルファイルを取得する
    Public Shared Function GetTouchFile(ByRef buf As Byte()) As Integer
        ' Reads the raw touch-panel file named by the first entry of touchPath into buf. Unlike
        ' the table methods, it only needs objFlg = 0 and not _touchDataSet. Returns 0, or 14593
        ' after a logged read failure, in which case buf keeps the value the caller passed.
        ' Returns -1 when objFlg is nonzero.
        SyncLock syncObject

            'エラーメッセージ出力用
            Dim errMsg As String = "GetTouchPanel()"
            'データテーブルDataRow
            Dim rows() As DataRow
            Dim i As Integer
            '関数戻り値
            Dim resultCode As Integer = -1

            ' 排他制御中でない場合
            If objFlg = 0 Then

                'エラー捕捉
                Try

                    buf = FileIO.ReadFile(touchPath(0), False)

                    resultCode = 0

                Catch ex As Exception
                    ' 具体的なエラー時の処理をこの下に記述する。
                    '================================================
                    '== 以下はエラー時の処理及びログ出力処理 ==

                    resultCode = 14593
                    MyLog.WriteLog(resultCode.ToString & ":" & ex.Message, MyLog.LogType.Err)

                End Try

            End If
            Return resultCode
        End SyncLock
    End Function

    ''=========================================================================================
    '' 関数機能：タッチパネルテーブルの取得
    '' 戻り値：0:成功
    ''         14594:非通信障害
    ''=========================================================================================
    Public Shared Function GetTouchPanel(ByRef dataRow As DataRow()) As Integer
        ' Returns every Touch row as a detached copy, so a caller can edit the copies and hand
        ' them to PutTouchPanel without changing the cached table. dataRow is cleared first: an
        ' empty table yields Nothing with 0, and a closed gate yields Nothing with -1.
        SyncLock syncObject

            'エラーメッセージ出力用
            Dim errMsg As String = "GetTouchPanel()"
            'データテーブルDataRow
            Dim rows() As DataRow
            Dim i As Integer
            '関数戻り値
            Dim resultCode As Integer = -1

            dataRow = Nothing

            ' 排他制御中でない場合
            If objFlg = 0 AndAlso Not _touchDataSet Is Nothing Then

                'エラー捕捉
                Try

                    ' Select with no filter returns all rows that are not marked deleted.
                    rows = _touchDataSet.Tables("Touch").Select()

                    If rows IsNot Nothing AndAlso rows.Length > 0 Then
                        ReDim dataRow(rows.Length - 1)
                        For i = 0 To rows.Length - 1
                            ' GetTouchPanelNewDR takes the same syncObject lock, and SyncLock is
                            ' re-entrant on one thread, so this nested call does not block. Each
                            ' copy gets the Touch schema, which PutTouchPanel needs for Rows.Add.
                            GetTouchPanelNewDR(dataRow(i))
                            ' ItemArray copies all column values in one assignment. If
                            ' GetTouchPanelNewDR returned Nothing, this line throws and the method
                            ' reports 14594.
                            dataRow(i).ItemArray = rows(i).ItemArray
                        Next
                    End If

                    resultCode = 0

                Catch ex As Exception
                    ' 具体的なエラー時の処理をこの下に記述する。
                    '================================================
                    '== 以下はエラー時の処理及びログ出力処理 ==

                    resultCode = 14594
                    MyLog.WriteLog(resultCode.ToString & ":" & ex.Message, MyLog.LogType.Err)

                End Try
            End If

            Return resultCode
        End SyncLock
    End Function

    ''=========================================================================================
    '' 関数機能：タッチパネルテーブルの新規行取得
    '' 戻り値：0:成功
    ''         14595:非通信障害
    ''=========================================================================================
    Public Shared Function GetTouchPanelNewDR(ByRef dataRow As DataRow) As Integer
        ' Hands out an empty row built from the Touch table's schema without adding it to the
        ' table; the caller fills it and passes it on, for example to PutTouchPanel. Returns the
        ' row with 0, or Nothing with -1 (closed gate or missing dataset) or with 14595 (logged
        ' exception).
        SyncLock syncObject

            'エラーメッセージ出力用
            Dim errMsg As String = "GetTouchPanelNewDR()"
            '関数戻り値
            Dim resultCode As Integer = -1

            dataRow = Nothing

            ' 排他制御中でない場合
            If objFlg = 0 AndAlso Not _touchDataSet Is Nothing Then

                'エラー捕捉
                Try

                    dataRow = _touchDataSet.Tables("Touch").NewRow

                    resultCode = 0

                Catch ex As Exception
                    ' 具体的なエラー時の処理をこの下に記述する。
                    '================================================
                    '== 以下はエラー時の処理及びログ出力処理 ==

                    resultCode = 14595
                    MyLog.WriteLog(resultCode.ToString & ":" & ex.Message, MyLog.LogType.Err)

                End Try

            End If

            Return resultCode

        End SyncLock
    End Function

    ''=========================================================================================
    '' 関数機能：タッチパネルテーブルの登録
    '' 戻り値：0:成功
    ''         14596:非通信障害
    ''=========================================================================================
    Public Shared Function PutTouchPanel(ByVal dataRow As DataRow()) As Integer
        ' Replaces the whole Touch table with the given rows and saves everything in one adapter
        ' Update. Existing rows are marked deleted, the new rows are added, and the command
        ' builder turns them into DELETE and INSERT statements. The rows must be detached rows of
        ' the Touch schema, such as those from GetTouchPanel or GetTouchPanelNewDR. A row that
        ' already belongs to a table, or a Nothing array, throws and returns 14596.
        SyncLock syncObject

            'エラーメッセージ出力用
            Dim errMsg As String = "PutTouchPanel()"
            'データテーブルDataRow
            Dim rows() As DataRow
            Dim i As Integer
            Dim commandBuilder As OleDbCommandBuilder
            '関数戻り値
            Dim resultCode As Integer = -1

            ' 排他制御中でない場合
            If objFlg = 0 AndAlso Not _touchDataSet Is Nothing Then

                'エラー捕捉
                Try

                    rows = _touchDataSet.Tables("Touch").Select()

                    If rows IsNot Nothing AndAlso rows.Length > 0 Then
                        For i = 0 To rows.Length - 1
                            ' Delete only marks each row; the database rows are removed when
                            ' Update runs below, together with the inserts.
                            rows(i).Delete()
                        Next
                        For i = 0 To dataRow.Length - 1
                            ' When the table already had rows, an entry whose Page and Num are
                            ' both "0" is dropped. Any other combination, such as Page 0 with Num
                            ' 5, is kept.
                            If dataRow(i).Item("Page").ToString <> "0" OrElse dataRow(i).Item("Num").ToString <> "0" Then
                                _touchDataSet.Tables("Touch").Rows.Add(dataRow(i))
                            End If
                        Next
                    Else
                        ' When the table was empty, every given row is added, including any with
                        ' Page and Num both 0.
                        For Each newDataRow As DataRow In dataRow
                            _touchDataSet.Tables("Touch").Rows.Add(newDataRow)
                        Next
                    End If

                    commandBuilder = New OleDbCommandBuilder()
                    commandBuilder.DataAdapter = _touchDataAdapter
                    ' Nothing is written before this single Update, which sends the deletes and
                    ' the inserts together.
                    commandBuilder.DataAdapter.Update(_touchDataSet, "Touch")

                    resultCode = 0

                Catch ex As Exception
                    ' 具体的なエラー時の処理をこの下に記述する。
                    '================================================
                    '== 以下はエラー時の処理及びログ出力処理 ==

                    resultCode = 14596
                    MyLog.WriteLog(resultCode.ToString & ":" & ex.Message, MyLog.LogType.Err)

                End Try

            End If

            Return resultCode

        End SyncLock
    End Function

    ''=========================================================================================
    '' 関数機能：タッチパネルテーブル商品マスタ削除時の対応
    '' 戻り値：0:成功
    ''         14597:非通信障害
    ''=========================================================================================
    Public Shared Function DeleteTouchPanelByGoodsCode(ByVal goodsCode As Double) As Integer
        ' Removes the touch buttons that point at a goods code, for use when that goods item is
        ' deleted. Returns 14597 after a logged exception and -1 when objFlg is nonzero or the
        ' dataset is missing.
        SyncLock syncObject

            'エラーメッセージ出力用
            Dim errMsg As String = "DeleteTouchPanelByGoodsCode()"
            'データテーブルDataRow
            Dim rows() As DataRow
            Dim i As Integer
            Dim commandBuilder As OleDbCommandBuilder
            '関数戻り値
            Dim resultCode As Integer = -1

            ' 排他制御中でない場合
            If objFlg = 0 AndAlso Not _touchDataSet Is Nothing Then

                'エラー捕捉
                Try

                    ' goodsCode is turned into text by string concatenation, so a whole-number
                    ' code such as 1234 appears as '1234' in the filter.
                    rows = _touchDataSet.Tables("Touch").Select("CodeType='1' AND Code='" & goodsCode & "'")

                    If rows IsNot Nothing AndAlso rows.Length > 0 Then

                        ' Only buttons with CodeType 1 are matched, and every match is
                        ' removed. No match returns 0 without touching the database.
                        For i = 0 To rows.Length - 1
                            rows(i).Delete()
                        Next

                        commandBuilder = New OleDbCommandBuilder()
                        commandBuilder.DataAdapter = _touchDataAdapter
                        commandBuilder.DataAdapter.Update(_touchDataSet, "Touch")

                    End If

                    resultCode = 0

                Catch ex As Exception
                    ' 具体的なエラー時の処理をこの下に記述する。
                    '================================================
                    '== 以下はエラー時の処理及びログ出力処理 ==

                    resultCode = 14597
                    MyLog.WriteLog(resultCode.ToString & ":" & ex.Message, MyLog.LogType.Err)

                End Try

            End If

            Return resultCode

        End SyncLock
    End Function

    ''=========================================================================================
    '' 関数機能：タッチパネルテーブルページとタッチパネルテーブル登録をもとにDBを更新する
    '' 戻り値：0:成功
    ''         14598:非通信障害
    ''=========================================================================================
    Public Shared Function EditTouchPanelPage(ByVal type As Integer, ByVal page As Double) As Integer
        ' Changes the page layout of the Touch table according to type. Type 1 deletes one page's
        ' buttons, type 2 deletes a page and closes the gap, and type 3 opens a gap at a position.
        ' Any other type changes nothing and still returns 0. Changes are saved with adapter
        ' Update as they are made, so 14598 (logged exception) can follow saves that already went
        ' through. Returns -1 when objFlg is nonzero or the dataset is missing.
        SyncLock syncObject
            'エラーメッセージ出力用
            Dim errMsg As String = "EditTouchPanelPage()"
            'データテーブルDataRow
            Dim rows() As DataRow
            Dim i As Integer
            '関数戻り値
            Dim resultCode As Integer = -1

            Dim commandBuilder As OleDbCommandBuilder

            ' 排他制御中でない場合
            If objFlg = 0 AndAlso Not _touchDataSet Is Nothing Then

                'エラー捕捉
                Try
                    If type = 1 Then
                        ' Type 1 removes every button on the page and leaves the other page
                        ' numbers as they are, so a gap in the numbering can remain.
                        rows = _touchDataSet.Tables("Touch").Select("Page='" & page & "'")
                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            For i = 0 To rows.Length - 1
                                rows(i).Delete()
                            Next
                            commandBuilder = New OleDbCommandBuilder
                            commandBuilder.DataAdapter = _touchDataAdapter
                            commandBuilder.DataAdapter.Update(_touchDataSet, "Touch")
                        End If
                    ElseIf type = 2 Then
                        rows = _touchDataSet.Tables("Touch").Select("Page='" & page & "'")
                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            For i = 0 To rows.Length - 1
                                rows(i).Delete()
                            Next
                            commandBuilder = New OleDbCommandBuilder
                            commandBuilder.DataAdapter = _touchDataAdapter
                            commandBuilder.DataAdapter.Update(_touchDataSet, "Touch")
                        End If
                        ' Type 2 continues after the delete: every later page moves down by one.
                        ' Example: deleting page 3 of pages 1-5 turns 4 into 3 and 5 into 4. All
                        ' shifted rows are saved in a single Update.
                        rows = _touchDataSet.Tables("Touch").Select("Page>'" & page & "'", "Page ASC")
                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            For i = 0 To rows.Length - 1
                                rows(i).Item("Page") = CInt(rows(i).Item("Page")) - 1
                            Next
                            commandBuilder = New OleDbCommandBuilder
                            commandBuilder.DataAdapter = _touchDataAdapter
                            commandBuilder.DataAdapter.Update(_touchDataSet, "Touch")
                        End If
                    ElseIf type = 3 Then
                        ' Type 3, first step: rows with Page 0 and a Num at or above the given
                        ' value get Num + 1, so here page is used as a Num position. Rows are
                        ' taken highest Num first and each change is saved at once. A row's new
                        ' Num is therefore written only after the row that held that number has
                        ' already moved up.
                        rows = _touchDataSet.Tables("Touch").Select("Page='0' AND Num>='" & page & "'", "Num DESC")
                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            commandBuilder = New OleDbCommandBuilder
                            commandBuilder.DataAdapter = _touchDataAdapter
                            For i = 0 To rows.Length - 1
                                rows(i).Item("Num") = CInt(rows(i).Item("Num")) + 1
                                commandBuilder.DataAdapter.Update(_touchDataSet, "Touch")
                            Next
                        End If
                        ' Type 3, second step: every page at or above the given value moves up by
                        ' one, highest page first. Example: a value of 2 with pages 2 and 3
                        ' present turns 3 into 4 and then 2 into 3.
                        rows = _touchDataSet.Tables("Touch").Select("Page>='" & page & "'", "Page DESC")
                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            commandBuilder = New OleDbCommandBuilder
                            commandBuilder.DataAdapter = _touchDataAdapter
                            ' CheckNum keeps the first, highest page and is never reassigned. The
                            ' rows of that page are saved together when the first lower page is
                            ' reached. From then on, every row triggers an Update before its own
                            ' change, and the Update after the loop writes the last row.
                            Dim CheckNum As Double = rows(0).Item("Page")
                            Dim FirstNum As Double = 0
                            For i = 0 To rows.Length - 1
                                FirstNum = rows(i).Item("Page")
                                ' Trace for pages 3, 2, 2: the page-3 row becomes 4 without a
                                ' save. At the first page-2 row, that 4 is saved before the row
                                ' becomes 3. At the second page-2 row, the first 3 is saved before
                                ' this row becomes 3. The last 3 is saved after the loop.
                                If CheckNum <> FirstNum Then
                                    commandBuilder.DataAdapter.Update(_touchDataSet, "Touch")
                                End If
                                rows(i).Item("Page") = FirstNum + 1
                            Next
                            commandBuilder.DataAdapter.Update(_touchDataSet, "Touch")
                        End If
                    End If

                    resultCode = 0

                Catch ex As Exception
                    ' 具体的なエラー時の処理をこの下に記述する。
                    '================================================
                    '== 以下はエラー時の処理及びログ出力処理 ==

                    resultCode = 14598
                    MyLog.WriteLog(resultCode.ToString & ":" & ex.Message, MyLog.LogType.Err)

                End Try
            End If

            Return resultCode

        End SyncLock
    End Function

    ' 機能   : レシートデータの登録(運賃なし)
    ' 返り値 : 0  = 成功
    '          13828 = 失敗
    '********************************************************************

    Public Shared Function a20130301TestPutReceiptSlip(ByVal storeCode As Integer, ByVal regiCode As Integer, ByRef receiptSlipCode As Double, ByVal receiptDateTime As Date, ByVal header() As String, ByVal item()() As String) As Integer
        ' Writes one receipt header row and its item rows from string arrays, giving the receipt
        ' the next code after the highest one loaded. header needs at least 13 entries and each
        ' item entry at least 29; otherwise the index error is logged and 13828 is returned.
        ' Returns -1 when objFlg is nonzero or either receipt dataset is missing.
        SyncLock syncObject

            Dim ErrMsg As String = "TestPutReceiptSlip()"

            '排他制御中でない場合
            Dim receiptSlipMasterDataRows As DataRow()    ' データテーブル
            Dim receiptSlipItemMasterDataRows As DataRow()   ' データテーブル
            Dim commandBuilder As OleDbCommandBuilder
            Dim newDataRow As DataRow
            Dim itemIndex As Integer

            Dim resultCode As Integer = -1                     '関数戻り値

            If (objFlg = 0) AndAlso Not (_receiptSlipDataSet Is Nothing) AndAlso Not (_receiptSlipItemDataSet Is Nothing) Then ' マスタが使用可能な場合
                Try
                    ' 操作番号設定処理

                    '最終レシート伝票番号の取得
                    receiptSlipMasterDataRows = _
                        _receiptSlipDataSet.Tables("ReceiptSlipMaster").Select( _
                            "ReceiptSlipCode>='" & 0 & "'", "ReceiptSlipCode DESC")

                    ' The filter takes every row with a code of 0 or more, highest first, across
                    ' all stores and registers in the loaded table, so the new code is the overall
                    ' maximum plus 1. Example: with 120 as the highest, receiptSlipCode becomes
                    ' 121 and is returned to the caller. An empty table keeps the caller's value.
                    If Not (receiptSlipMasterDataRows Is Nothing) AndAlso (receiptSlipMasterDataRows.Length > 0) Then
                        receiptSlipCode = CType(receiptSlipMasterDataRows(0).Item("ReceiptSlipCode"), Integer) + 1
                    End If

                    'レシート操作データ
                    newDataRow = _receiptSlipDataSet.Tables("ReceiptSlipMaster").NewRow()

                    newDataRow.Item("StoreCode") = storeCode
                    newDataRow.Item("RegiCode") = regiCode
                    newDataRow.Item("ReceiptSlipCode") = receiptSlipCode
                    newDataRow.Item("ReceiptDateTime") = receiptDateTime

                    ' Header positions 0 to 12 map in order to the columns Type through TaxAmount.
                    ' Each string is converted to its column's type on assignment, and a value
                    ' that cannot convert throws.
                    newDataRow.Item("Type") = header(0)
                    newDataRow.Item("MemberCode") = header(1)
                    newDataRow.Item("Point") = header(2)
                    newDataRow.Item("UserName") = header(3)
                    newDataRow.Item("SalesTotal") = header(4)
                    newDataRow.Item("Accept") = header(5)
                    newDataRow.Item("Charge") = header(6)
                    newDataRow.Item("Credit1") = header(7)
                    newDataRow.Item("Credit2") = header(8)
                    newDataRow.Item("Giftcard") = header(9)
                    newDataRow.Item("Coupon") = header(10)
                    newDataRow.Item("PointChange") = header(11)
                    newDataRow.Item("TaxAmount") = header(12)
                    newDataRow.Item("ReceiptPrintTimes") = 0
                    newDataRow.Item("ReprintTimes") = -1

                    _receiptSlipDataSet.Tables("ReceiptSlipMaster").Rows.Add(newDataRow)

                    commandBuilder = New OleDbCommandBuilder
                    commandBuilder.DataAdapter = _receiptSlipDataAdapter
                    ' The header is saved before any item row is built. If an item row then fails,
                    ' the saved header remains while the method returns 13828.
                    commandBuilder.DataAdapter.Update(_receiptSlipDataSet, "ReceiptSlipMaster")

                    ' レシート明細操作データ
                    ' 明細が1件以上の場合、レシート明細テーブルにデータ格納
                    If Not item Is Nothing AndAlso item.Length > 0 Then

                        ' データセット作成
                        For itemIndex = 0 To item.Length - 1

                            newDataRow = _receiptSlipItemDataSet.Tables("ReceiptSlipItemMaster").NewRow()

                            newDataRow.Item("StoreCode") = storeCode
                            newDataRow.Item("RegiCode") = regiCode
                            newDataRow.Item("ReceiptSlipCode") = receiptSlipCode
                            ' ReceiptIndex is the 1-based position in item, so the first entry
                            ' gets 1.
                            newDataRow.Item("ReceiptIndex") = itemIndex + 1

                            newDataRow.Item("GoodsCode") = item(itemIndex)(0)
                            newDataRow.Item("GoodsName") = item(itemIndex)(1)
                            newDataRow.Item("GoodsPrice") = item(itemIndex)(2)
                            newDataRow.Item("GoodsQuantity") = item(itemIndex)(3)
                            newDataRow.Item("GoodsCaseQuantity") = item(itemIndex)(4)
                            newDataRow.Item("DiscountAmount") = item(itemIndex)(5)
                            newDataRow.Item("DiscountType") = item(itemIndex)(6)
                            newDataRow.Item("GoodsAmount") = item(itemIndex)(7)
                            ' From index 8 on, a field is written only when its string is
                            ' non-empty; otherwise the column keeps its default, so an empty
                            ' SectionCode leaves that column untouched.
                            If Not item(itemIndex)(8) Is Nothing AndAlso item(itemIndex)(8) <> "" Then
                                newDataRow.Item("SectionCode") = item(itemIndex)(8)
                            End If
                            If Not item(itemIndex)(9) Is Nothing AndAlso item(itemIndex)(9) <> "" Then
                                newDataRow.Item("SectionName") = item(itemIndex)(9)
                            End If
                            If Not item(itemIndex)(10) Is Nothing AndAlso item(itemIndex)(10) <> "" Then
                                newDataRow.Item("NonReadCode") = item(itemIndex)(10)
                            End If
                            If Not item(itemIndex)(11) Is Nothing AndAlso item(itemIndex)(11) <> "" Then
                                ' NonDiscount becomes True only for the value "3", and NonPoint
                                ' below only for "2". Any other non-empty value stores False.
                                newDataRow.Item("NonDiscount") = IIf(item(itemIndex)(11) = "3", True, False)
                            End If
                            If Not item(itemIndex)(12) Is Nothing AndAlso item(itemIndex)(12) <> "" Then
                                newDataRow.Item("NonPoint") = IIf(item(itemIndex)(12) = "2", True, False)
                            End If
                            If Not item(itemIndex)(13) Is Nothing AndAlso item(itemIndex)(13) <> "" Then
                                newDataRow.Item("NetGoodsPrice") = item(itemIndex)(13)
                            End If
                            If Not item(itemIndex)(14) Is Nothing AndAlso item(itemIndex)(14) <> "" Then
                                newDataRow.Item("NetCostPrice") = item(itemIndex)(14)
                            End If
                            If Not item(itemIndex)(15) Is Nothing AndAlso item(itemIndex)(15) <> "" Then
                                newDataRow.Item("NetCostPrice2") = item(itemIndex)(15)
                            End If
                            If Not item(itemIndex)(16) Is Nothing AndAlso item(itemIndex)(16) <> "" Then
                                newDataRow.Item("UnitAmount") = item(itemIndex)(16)
                            End If
                            If Not item(itemIndex)(17) Is Nothing AndAlso item(itemIndex)(17) <> "" Then
                                newDataRow.Item("PreGoodsPrice") = item(itemIndex)(17)
                            End If
                            If Not item(itemIndex)(18) Is Nothing AndAlso item(itemIndex)(18) <> "" Then
                                newDataRow.Item("MmtCode") = item(itemIndex)(18)
                            End If
                            If Not item(itemIndex)(19) Is Nothing AndAlso item(itemIndex)(19) <> "" Then
                                newDataRow.Item("MmtAmount") = item(itemIndex)(19)
                            End If
                            If Not item(itemIndex)(20) Is Nothing AndAlso item(itemIndex)(20) <> "" Then
                                newDataRow.Item("MmtPrice") = item(itemIndex)(20)
                            End If
                            If Not item(itemIndex)(21) Is Nothing AndAlso item(itemIndex)(21) <> "" Then
                                newDataRow.Item("MmtType") = item(itemIndex)(21)
                            End If
                            If Not item(itemIndex)(22) Is Nothing AndAlso item(itemIndex)(22) <> "" Then
                                newDataRow.Item("TaxConfig") = item(itemIndex)(22)
                            End If
                            If Not item(itemIndex)(23) Is Nothing AndAlso item(itemIndex)(23) <> "" Then
                                newDataRow.Item("NetCostPriceTaxConfig") = item(itemIndex)(23)
                            End If
                            If Not item(itemIndex)(24) Is Nothing AndAlso item(itemIndex)(24) <> "" Then
                                newDataRow.Item("NetCostPrice2TaxConfig") = item(itemIndex)(24)
                            End If
                            If Not item(itemIndex)(25) Is Nothing AndAlso item(itemIndex)(25) <> "" Then
                                newDataRow.Item("Tax") = item(itemIndex)(25)
                            End If
                            If Not item(itemIndex)(26) Is Nothing AndAlso item(itemIndex)(26) <> "" Then
                                newDataRow.Item("Capacity") = item(itemIndex)(26)
                            End If
                            If Not item(itemIndex)(27) Is Nothing AndAlso item(itemIndex)(27) <> "" Then
                                newDataRow.Item("CaseAmount") = item(itemIndex)(27)
                            End If
                            If Not item(itemIndex)(28) Is Nothing AndAlso item(itemIndex)(28) <> "" Then
                                newDataRow.Item("SectionPoint") = item(itemIndex)(28)
                            End If
                            _receiptSlipItemDataSet.Tables("ReceiptSlipItemMaster").Rows.Add(newDataRow)

                        Next

                        ' アダプタを更新
                        commandBuilder.DataAdapter = _receiptSlipItemDataAdapter
                        ' commandBuilder still holds the builder created for the header, now
                        ' pointed at the item adapter, and all items go in one Update. With no
                        ' items, only the header is written.
                        commandBuilder.DataAdapter.Update(_receiptSlipItemDataSet, "ReceiptSlipItemMaster")
                    End If

                    resultCode = 0

                Catch ex As Exception
                    ' 具体的なエラー時の処理をこの下に記述する。
                    '================================================
                    '== 以下はエラー時の処理及びログ出力処理 ==

                    resultCode = 13828
                    MyLog.WriteLog(resultCode.ToString & ":" & ex.Message, MyLog.LogType.Err)
                End Try
                '================================================

            End If

            Return resultCode
        End SyncLock
    End Function

    ''=========================================================================================
    '' 関数機能：AdaptorUpdate
    '' 戻り値：0:成功
    ''=========================================================================================
    Public Shared Function a20130221(ByRef txt As String()) As Integer
        ' Goes through every GoodsPrice row and deletes those whose goods code is a positive
        ' number with no GoodsMaster row, or whose master row has a null CostPrice. The deletions
        ' are then saved in one Update; all other rows are only counted, and the counts are shown
        ' in a message box. Requires objFlg = 0 and all four listed datasets loaded, otherwise it
        ' returns -1 without touching anything. Returns 0 on success or 12561 after a logged
        ' exception.
        SyncLock syncObject
            'エラーメッセージ出力用
            Dim errMsg As String = "AdaptorUpdate()"
            Dim goodsPriceTable As DataRow()
            'データテーブルDataRow
            Dim commandBuilder As OleDbCommandBuilder
            Dim reCount1 As Integer = 0
            Dim reCount2 As Integer = 0
            Dim delCount1 As Integer = 0
            Dim delCount2 As Integer = 0
            Dim goodsqCount As Integer = 0
            Dim goodsCode As Double = 0
            Dim costPrice As Double = 0
            Dim goodsCostPrice As Double = 0

            Dim goodsRows() As DataRow
            Dim goodsIndex As Integer
            '関数戻り値
            Dim resultCode As Integer = -1

            ' 排他制御中でない場合
            If objFlg = 0 AndAlso Not _goodsDataSet Is Nothing AndAlso Not _goodsPriceDataSet Is Nothing AndAlso Not _goodsCostPriceDataSet Is Nothing AndAlso Not _supplySlipDataSet Is Nothing Then

                ' テーブル更新
                'エラー捕捉
                Try
                    goodsPriceTable = Nothing
                    reCount1 = 0
                    reCount2 = 0
                    delCount1 = 0
                    delCount2 = 0
                    goodsqCount = 0

                    goodsPriceTable = _goodsPriceDataSet.Tables("GoodsPrice").Select()
                    If Not goodsPriceTable Is Nothing AndAlso goodsPriceTable.Length > 0 Then
                        goodsRows = Nothing
                        goodsCostPrice = 0
                        costPrice = 0
                        For goodsIndex = 0 To goodsPriceTable.Length - 1
                            goodsCostPrice = 0
                            costPrice = 0
                            ' A null, non-numeric, zero or negative GoodsCode is only counted in
                            ' delCount2, and the row is kept.
                            If Not goodsPriceTable(goodsIndex).Item("GoodsCode") Is DBNull.Value AndAlso Double.TryParse(goodsPriceTable(goodsIndex).Item("GoodsCode").ToString, goodsCode) AndAlso goodsCode > 0 Then
                                goodsRows = _goodsDataSet.Tables("GoodsMaster").Select("(GoodsCode='" & goodsCode & "')")
                                If Not (goodsRows Is Nothing) AndAlso (goodsRows.Length > 0) AndAlso Not goodsRows(0).Item("CostPrice") Is DBNull.Value Then
                                    ' A master row with a non-null CostPrice keeps the price row
                                    ' either way. A positive cost counts in reCount1, while a
                                    ' zero, negative or non-numeric cost counts in delCount1.
                                    If Double.TryParse(goodsRows(0).Item("CostPrice").ToString, goodsCostPrice) AndAlso goodsCostPrice > 0 Then
                                        reCount1 = reCount1 + 1
                                    Else
                                        delCount1 = delCount1 + 1
                                    End If
                                Else
                                    ' Delete only marks the row, and the array still holds it, so
                                    ' goodsPriceTable.Length in the message below still counts it.
                                    goodsPriceTable(goodsIndex).Delete()
                                    reCount2 = reCount2 + 1
                                End If
                            Else
                                delCount2 = delCount2 + 1
                            End If
                        Next
                        ' The labels map to the counters as follows: edit is reCount1, delete1 is
                        ' delCount1, delete2 is reCount2 (the rows actually deleted) and delete3
                        ' is delCount2. Example: 10 rows with 7 costed, 1 zero-cost, 1 missing
                        ' master and 1 bad code show 10, 7, 1, 1 and 1.
                        MsgBox("length:" & goodsPriceTable.Length & vbCrLf & "edit:" & reCount1 & vbCrLf & "delete1:" & delCount1 _
                               & vbCrLf & "delete2:" & reCount2 & vbCrLf & "delete3:" & delCount2)
                    End If

                    commandBuilder = New OleDbCommandBuilder()
                    commandBuilder.DataAdapter = _goodsPriceDataAdapter
                    ' Update is called on the adapter field directly; the command builder attached
                    ' to it just above supplies the DELETE command.
                    _goodsPriceDataAdapter.Update(_goodsPriceDataSet, "GoodsPrice")
                    resultCode = 2
                    resultCode = 0

                Catch ex As Exception
                    ' 具体的なエラー時の処理をこの下に記述する。
                    '================================================
                    '== 以下はエラー時の処理及びログ出力処理 ==

                    resultCode = 12561
                    MyLog.WriteLog(resultCode.ToString & ":" & ex.Message, MyLog.LogType.Err)

                End Try

            End If
            ' txt is never filled with results. A Nothing or empty array is replaced by a
            ' one-element array holding an empty string, so the caller can always index txt(0). A
            ' non-empty array comes back unchanged, and this step runs even when the guard blocked
            ' the work.
            If txt Is Nothing OrElse txt.Length = 0 Then
                ReDim txt(0)
                txt(0) = ""
            End If

            Return resultCode

        End SyncLock
    End Function

End Class
