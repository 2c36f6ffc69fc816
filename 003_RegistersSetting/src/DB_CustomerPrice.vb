' Keeps in-memory DataSet caches of customers, per-customer prices and outbound slips, and writes
' customer and price edits back to the database through OLE DB data adapters. Every method takes
' the shared syncObject lock, returns early while objFlg is nonzero or its DataSet is Nothing, and
' then filters a cached DataTable with DataTable.Select using criteria strings built by
' concatenation. The two writing methods change rows in memory first and then call the adapter's
' Update, with an OleDbCommandBuilder attached to generate the SQL. The price list joins price
' rows to goods rows through GetGoodsInfo, and the three price-log readers walk slip headers and
' then each header's item lines. Results go out through ByRef parameters and an integer status: 0
' for success, -1 when preconditions fail or, in some methods, when nothing is found, and a fixed
' nonzero code per method when an exception is caught and logged.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class DB
    ' 同期オブジェクト

    ' 処理中と外部と区別するフラグ

#Region "商品マスタ"
    ' 識別コード用データテーブル
#End Region

#Region "得意先マスタ"
    ' 得意先マスタ用データアダプタ
    ' 得意先マスタ用データテーブル
#End Region

#Region "得意先別単価マスタ"
    ' 得意先別単価マスタ用データアダプタ
    ' 得意先別単価マスタ用データテーブル
#End Region

#Region "出庫伝票マスタ"
    ' 出庫伝票マスタ用データテーブル
#End Region

#Region "得意先マスタ"
    ''' <summary>
    ''' 得意先マスタの更新
    ''' </summary>
    ''' <param name="storeCode">設定店舗コード</param>
    ''' <param name="customerCode">設定得意先コード</param>
    ''' <param name="name">設定得意先名</param>
    ''' <param name="kana">設定得意先名カナ</param>
    ''' <param name="post">設定郵便番号</param>
    ''' <param name="address1">設定住所1</param>
    ''' <param name="address2">設定住所2</param>
    ''' <param name="address3">設定住所3</param>
    ''' <param name="phone">設定電話番号</param>
    ''' <param name="fax">設定FAX番号</param>
    ''' <param name="email">設定電子メールアドレス</param>
    ''' <param name="payDay1">設定支払日1</param>
    ''' <param name="payDay2">設定支払日2</param>
    ''' <param name="payDay3">設定支払日3</param>
    ''' <param name="note1">設定備考1</param>
    ''' <param name="note2">設定備考2</param>
    ''' <param name="note3">設定備考3</param>
    ''' <param name="taxConfig">設定課否区分(0=非課税、1=外税、2=内税)</param>
    ''' <param name="rounding">設定端数処理(0=四捨五入、1=切捨、2=切上)</param>
    ''' <param name="taxCalc">設定課税計算(0=請求書単位、1=伝票単位)</param>
    ''' <returns>0=成功、0以外=失敗</returns>
    Shared Function PutCustomerInfo(ByVal storeCode As Integer, ByVal customerCode As Double, ByVal name As String, ByVal kana As String, ByVal post As String, ByVal address1 As String, ByVal address2 As String, ByVal address3 As String, ByVal phone As String, ByVal fax As String, ByVal email As String, ByVal payDay1 As Integer, ByVal payDay2 As Integer, ByVal payDay3 As Integer, ByVal note1 As String, ByVal note2 As String, ByVal note3 As String, ByVal taxConfig As Integer, ByVal rounding As Integer, ByVal taxCalc As Integer) As Integer
        ' Holding this lock for the whole method serialises every method in this file over the
        ' shared DataSets, because a DataTable is not safe for concurrent writes.
        SyncLock syncObject

#Region "メソッド使用条件チェック"
            ' 返り値初期化
            PutCustomerInfo = -1

            ' 初期化中/終了処理中は、DBアクセス不可
            If objFlg <> 0 Then
                ' Returns -1 without touching any table, so a caller cannot tell this refusal from
                ' the missing-DataSet case below.
                Return PutCustomerInfo
            End If

            ' DB未接続時は、DBアクセス不可
            If _customerDataSet Is Nothing Then
                Return PutCustomerInfo
            End If

            ' Codes of zero or below are rejected here so that no customer row is ever created
            ' with such a key; ExistsCustomerInfo has no such check.
            If customerCode <= 0 Then
                Return PutCustomerInfo
            End If
#End Region


            Try
                Dim Row As DataRow = Nothing
                ' The numbers are quoted as string literals, and the expression engine converts
                ' them to the column type, e.g. storeCode 3 and customerCode 1001 give
                ' "StoreCode='3' AND CustomerCode='1001'".
                Dim Rows() As DataRow = _customerDataSet.Tables("CustomerMaster").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "'")
                ' Store code plus customer code is treated as the key: only the first matching row
                ' is edited, and any further duplicates stay untouched.
                If Not Rows Is Nothing AndAlso Rows.Length > 0 Then
                    Row = Rows(0)
                    ' ModifyDateTime is stamped only when an existing row is updated; a new row
                    ' gets AcceptDateTime instead and keeps whatever default ModifyDateTime has.
                    Row.Item("ModifyDateTime") = Now
                Else
                    Row = _customerDataSet.Tables("CustomerMaster").NewRow
                    ' Adding the row puts it in the Added state, so Update issues an INSERT for
                    ' it, while a row found by Select becomes Modified and produces an UPDATE.
                    _customerDataSet.Tables("CustomerMaster").Rows.Add(Row)
                    Row.Item("StoreCode") = storeCode
                    Row.Item("CustomerCode") = customerCode
                    Row.Item("AcceptDateTime") = Now
                End If
                ' The fields below are overwritten on both paths, so an update replaces every
                ' listed column with the arguments, including empty strings.
                Row.Item("Name") = name
                Row.Item("NameKana") = kana
                Row.Item("Post") = post
                Row.Item("Address") = address1
                Row.Item("Address2") = address2
                Row.Item("PhoneNumber") = phone
                Row.Item("Fax") = fax
                Row.Item("Email") = email
                Row.Item("PayDay1") = payDay1
                Row.Item("PayDay2") = payDay2
                Row.Item("PayDay3") = payDay3
                ' An out-of-range tax setting is stored as DBNull instead of being rejected, e.g.
                ' taxConfig = -1 clears the column. Rounding below uses the same 0..2 range and
                ' taxCalc uses 0..1.
                If taxConfig < 0 OrElse taxConfig > 2 Then
                    Row.Item("TaxConfig") = DBNull.Value
                Else
                    Row.Item("TaxConfig") = taxConfig
                End If
                If rounding < 0 OrElse rounding > 2 Then
                    Row.Item("Rounding") = DBNull.Value
                Else
                    Row.Item("Rounding") = rounding
                End If
                If taxCalc < 0 OrElse taxCalc > 1 Then
                    Row.Item("TaxCalc") = DBNull.Value
                Else
                    Row.Item("TaxCalc") = taxCalc
                End If

                ' DBへ反映
                Dim builder As New OleDbCommandBuilder()
                ' The builder derives INSERT, UPDATE and DELETE commands from the adapter's
                ' SelectCommand once it is attached, which needs that query to return a key
                ' column; without the builder, Update has no commands for changed rows.
                builder.DataAdapter = _customerDataAdapter
                ' Update sends every pending change in CustomerMaster, not only this row, and
                ' accepts the changes of rows it writes successfully.
                _customerDataAdapter.Update(_customerDataSet, "CustomerMaster")

                ' Success is set only after Update returns. If Update throws, the edited row stays
                ' in the table with its pending state and is sent again by the next Update on this
                ' table.
                PutCustomerInfo = 0
            Catch ex As Exception
                ' The same fixed code is returned and written at the start of the log message, so
                ' log lines can be matched to this method.
                PutCustomerInfo = 14346
                MyLog.WriteLog(PutCustomerInfo & ":" & ex.Message, MyLog.LogType.Error)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    '''  得意先マスタの指定得意先コードが存在するか判定
    ''' </summary>
    ''' <param name="customerCode">設定得意先コード</param>
    ''' <returns>True=得意先マスタ登録中、False=得意先マスタ未登録</returns>
    Shared Function ExistsCustomerInfo(ByVal customerCode As Double) As Boolean
        ' Same lock and preconditions as the other methods, but failures are reported as False
        ' rather than as a status code.
        SyncLock syncObject

#Region "メソッド使用条件チェック"
            ' 返り値初期化
            ExistsCustomerInfo = False

            ' 初期化中/終了処理中は、DBアクセス不可
            If objFlg <> 0 Then
                Return ExistsCustomerInfo
            End If

            ' DB未接続時は、DBアクセス不可
            If _customerDataSet Is Nothing Then
                Return ExistsCustomerInfo
            End If

#End Region

            Try
                ' Unlike PutCustomerInfo, the filter has no StoreCode term, so a code registered
                ' under any store counts as existing.
                Dim RowC() As DataRow = _customerDataSet.Tables("CustomerMaster").Select("CustomerCode='" & customerCode & "'")
                If Not RowC Is Nothing AndAlso RowC.Length > 0 Then
                    ExistsCustomerInfo = True
                End If
            Catch ex As OleDbException
                ' Exceptions are only logged, and the result stays False, so a failed lookup looks
                ' the same as an unregistered code.
                MyLog.WriteLog(14347 & ":" & ex.Message, MyLog.LogType.Error)
            Catch ex As Exception
                MyLog.WriteLog(14347 & ":" & ex.Message, MyLog.LogType.Error)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    '''  得意先マスタを得意先名の条件で検索する
    ''' </summary>
    ''' <param name="storeCode">設定店舗コード</param>
    ''' <param name="customerName">検索条件式</param>
    ''' <param name="dataRow">戻り得意先マスタレコード</param>
    ''' <returns>0=成功、0以外=失敗</returns>
    Shared Function SearchCustomerInfoByCustomerName(ByVal storeCode As Integer, ByVal customerName As String, ByRef dataRow() As DataRow) As Integer
        SyncLock syncObject

#Region "メソッド使用条件チェック"
            ' 返り値初期化
            SearchCustomerInfoByCustomerName = -1
            ' The output is cleared first, so on any early return or failure the caller gets
            ' Nothing rather than the array it passed in.
            dataRow = Nothing

            ' 初期化中/終了処理中は、DBアクセス不可
            If objFlg <> 0 Then
                Return SearchCustomerInfoByCustomerName
            End If

            ' DB未接続時は、DBアクセス不可
            If _customerDataSet Is Nothing Then
                Return SearchCustomerInfoByCustomerName
            End If
#End Region

            Try
                ' customerName is appended as a raw filter expression after AND, e.g. "Name LIKE
                ' 'A%'" gives "StoreCode='3' AND Name LIKE 'A%'". The caller must supply valid
                ' DataTable expression syntax with its own quoting; an invalid expression throws
                ' and returns 14348.
                Dim RowC() As DataRow = _customerDataSet.Tables("CustomerMaster").Select("StoreCode='" & storeCode & "' AND " & customerName)
                If Not RowC Is Nothing AndAlso RowC.Length > 0 Then
                    ' These are the live rows of the cached table, unlike GetCustomerPriceList,
                    ' which returns detached copies; writing to them changes the cache.
                    dataRow = RowC
                End If
                ' Success is reported even when nothing matched, in which case dataRow stays
                ' Nothing.
                SearchCustomerInfoByCustomerName = 0
            Catch ex As Exception
                SearchCustomerInfoByCustomerName = 14348
                MyLog.WriteLog(SearchCustomerInfoByCustomerName & ":" & ex.Message, MyLog.LogType.Error)
            End Try

        End SyncLock
    End Function
#End Region

#Region "得意先別単価マスタ"
    ''' <summary>
    '''  得意先別単価マスタから指定得意先の単価一覧と商品マスタレコードを取得する
    ''' </summary>
    ''' <param name="parent">進捗表示する親フォーム(Nothing=進捗表示なし)</param>
    ''' <param name="storeCode">設定店舗コード</param>
    ''' <param name="customerCode">設定得意先コード</param>
    ''' <param name="sortType">並び順(1=更新日時の降順)</param>
    ''' <param name="deleteSearchFlag">削除済み商品の検索フラグ</param>
    ''' <param name="dataRow1">戻り得意先別単価マスタレコード</param>
    ''' <param name="dataRow2">戻り商品マスタレコード</param>
    ''' <returns>0=成功、0以外=失敗</returns>
    Shared Function GetCustomerPriceList(ByVal parent As Form, ByVal storeCode As Integer, ByVal customerCode As Double, ByVal sortType As Integer, ByVal deleteSearchFlag As Boolean, ByRef dataRow1() As DataRow, ByRef dataRow2() As DataRow) As Integer
        SyncLock syncObject

#Region "メソッド使用条件チェック"
            ' 返り値初期化
            GetCustomerPriceList = -1
            ' Both outputs start as Nothing and are later grown together, so index i of dataRow1
            ' and of dataRow2 always describe the same price row and its goods row.
            dataRow1 = Nothing
            dataRow2 = Nothing

            ' 初期化中/終了処理中は、DBアクセス不可
            If objFlg <> 0 Then
                Return GetCustomerPriceList
            End If

            ' DB未接続時は、DBアクセス不可
            If _customerPriceDataSet Is Nothing Then
                Return GetCustomerPriceList
            End If
#End Region

            Try
                Dim Rows() As DataRow = Nothing
                ' sortType 1 orders by ModifyDateTime descending; any other value leaves Select's
                ' default order.
                If sortType = 1 Then
                    Rows = _customerPriceDataSet.Tables("CustomerPriceMaster").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "'", "ModifyDateTime DESC")
                Else
                    Rows = _customerPriceDataSet.Tables("CustomerPriceMaster").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "'")
                End If
                If Not Rows Is Nothing AndAlso Rows.Length > 0 Then
                    Dim CancelFlag As Boolean = False
                    ' GoodsRows is filled by GetGoodsInfo at the same index as Rows, and its
                    ' entries stay Nothing for skipped price rows.
                    Dim GoodsRows(Rows.Length - 1) As DataRow
                    For Cnt As Integer = 0 To Rows.Length - 1
                        ' A price row is kept only if its GoodsCode is not null, GetGoodsInfo
                        ' returns 0 and it hands back a row. AndAlso skips the GetGoodsInfo call
                        ' for null codes, and deleteSearchFlag is passed straight through to it.
                        If Not Rows(Cnt).Item("GoodsCode") Is DBNull.Value AndAlso GetGoodsInfo(Rows(Cnt).Item("GoodsCode").ToString, deleteSearchFlag, GoodsRows(Cnt)) = 0 AndAlso Not GoodsRows(Cnt) Is Nothing Then
                            If dataRow1 Is Nothing OrElse dataRow1.Length = 0 Then
                                ' The first kept row creates one-element arrays.
                                ReDim dataRow1(0)
                                ReDim dataRow2(0)
                            Else
                                ' Each later match grows both arrays by one, because ReDim
                                ' Preserve takes an upper bound: a length of 2 becomes ReDim
                                ' Preserve(2), a length of 3, and Length - 1 then addresses the
                                ' new slot at index 2.
                                ReDim Preserve dataRow1(dataRow1.Length)
                                ReDim Preserve dataRow2(dataRow2.Length)
                            End If
                            ' NewRow creates a detached row with the table's schema, and copying
                            ' ItemArray into it gives the caller an independent copy, so edits to
                            ' it never reach the cache or the adapter.
                            dataRow1(dataRow1.Length - 1) = _customerPriceDataSet.Tables("CustomerPriceMaster").NewRow
                            dataRow1(dataRow1.Length - 1).ItemArray = Rows(Cnt).ItemArray
                            ' The goods row is copied the same way through GoodsMaster's NewRow,
                            ' so both output arrays hold detached copies.
                            dataRow2(dataRow2.Length - 1) = _goodsDataSet.Tables("GoodsMaster").NewRow
                            dataRow2(dataRow2.Length - 1).ItemArray = GoodsRows(Cnt).ItemArray
                        End If

                        ' 進捗表示
                        If Not parent Is Nothing Then
                            ' DoEvents before and after updating the text lets the progress form
                            ' repaint and handle a cancel click while this loop runs; the counter
                            ' shows the number of price rows checked so far, e.g. "3/10 (1/2)".
                            Application.DoEvents()
                            CalcForm.SetText((Cnt + 1).ToString & "/" & Rows.Length.ToString & " (1/2)")
                            Application.DoEvents()
                            ' On cancel the loop stops with the arrays holding only the rows kept
                            ' so far, but the status stays -1.
                            If CalcForm.GetCancelFlag() Then
                                CancelFlag = True
                                Exit For
                            End If
                        End If
                    Next
                    ' 0 needs at least one price row and no cancel. No price rows gives -1 with
                    ' both arrays Nothing. If rows exist but none has goods data, the result is 0
                    ' with both arrays Nothing.
                    If Not CancelFlag Then
                        GetCustomerPriceList = 0
                    End If
                End If
            Catch ex As Exception
                GetCustomerPriceList = 14349
                MyLog.WriteLog(GetCustomerPriceList & ":" & ex.Message, MyLog.LogType.Error)
            End Try

        End SyncLock
    End Function

    ''' <summary>
    '''  得意先別単価マスタから指定得意先の単価を削除する
    ''' </summary>
    ''' <param name="storeCode">設定店舗コード</param>
    ''' <param name="customerCode">設定得意先コード</param>
    ''' <param name="goodsCode">設定商品コード(-1=得意先の全商品)</param>
    ''' <returns>0=成功、0以外=失敗</returns>
    Shared Function DeleteCustomerPriceItem(ByVal storeCode As Integer, ByVal customerCode As Double, ByVal goodsCode As Double) As Integer
        SyncLock syncObject

#Region "メソッド使用条件チェック"
            ' 返り値初期化
            DeleteCustomerPriceItem = -1

            ' 初期化中/終了処理中は、DBアクセス不可
            If objFlg <> 0 Then
                Return DeleteCustomerPriceItem
            End If

            ' DB未接続時は、DBアクセス不可
            If _customerPriceDataSet Is Nothing Then
                Return DeleteCustomerPriceItem
            End If
#End Region

            Try
                Dim Rows() As DataRow = Nothing
                ' A goodsCode of -1 acts as a wildcard and removes every price row for the store
                ' and customer.
                If goodsCode = -1 Then
                    Rows = _customerPriceDataSet.Tables("CustomerPriceMaster").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "'")
                Else
                    Rows = _customerPriceDataSet.Tables("CustomerPriceMaster").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "' AND GoodsCode='" & goodsCode & "'")
                End If
                If Not Rows Is Nothing AndAlso Rows.Length > 0 Then
                    For Cnt As Integer = 0 To Rows.Length - 1
                        ' Select returned a separate array, so deleting while iterating is safe.
                        ' Delete marks rows Deleted, or drops rows still in the Added state, and
                        ' the database rows go only when Update sends the DELETEs.
                        Rows(Cnt).Delete()
                    Next

                    ' DBへ反映
                    Dim builder As New OleDbCommandBuilder()
                    ' The same builder pattern as PutCustomerInfo; Update also sends any other
                    ' pending edits in CustomerPriceMaster.
                    builder.DataAdapter = _customerPriceDataAdapter
                    builder.DataAdapter.Update(_customerPriceDataSet, "CustomerPriceMaster")
                    DeleteCustomerPriceItem = 0
                    ' Exit Try skips the assignment below, which covers the no-match path.
                    Exit Try
                End If
                ' Nothing to delete still counts as success, so the call can be repeated without
                ' error.
                DeleteCustomerPriceItem = 0
            Catch ex As Exception
                DeleteCustomerPriceItem = 14350
                MyLog.WriteLog(DeleteCustomerPriceItem & ":" & ex.Message, MyLog.LogType.Error)
            End Try

        End SyncLock
    End Function
#End Region

#Region "出庫伝票マスタ"
    ''' <summary>
    '''  出庫伝票から得意先の指定商品の直近の単価を取得する
    ''' </summary>
    ''' <param name="storeCode">設定店舗コード</param>
    ''' <param name="customerCode">設定得意先コード</param>
    ''' <param name="goodsCode">設定商品コード</param>
    ''' <param name="quantity">戻り数量</param>
    ''' <param name="caseQuantity">戻りケース数量</param>
    ''' <param name="price">戻り単価</param>
    ''' <param name="casePrice">戻りケース単価</param>
    ''' <param name="salesDay">戻り伝票日時</param>
    ''' <param name="slipCode">戻り出庫伝票コード</param>
    ''' <param name="slipIndex">戻り伝票行番号</param>
    ''' <returns>0=成功、0以外=失敗</returns>
    Shared Function GetCustomerPriceLog(ByVal storeCode As Integer, ByVal customerCode As Double, ByVal goodsCode As Double, _
            ByRef quantity As Integer, ByRef caseQuantity As Integer, ByRef price As Double, ByRef casePrice As Double, ByRef salesDay As DateTime, ByRef slipCode As Double, ByRef slipIndex As Integer) As Integer
        SyncLock syncObject
            ' The ByRef outputs are not reset in this method, unlike GetCustomerPriceLog2, so on
            ' -1 they keep whatever values the caller passed in.
            Dim Rows() As DataRow

#Region "メソッド使用条件チェック"
            ' 返り値初期化
            GetCustomerPriceLog = -1

            ' 初期化中/終了処理中は、DBアクセス不可
            If objFlg <> 0 Then
                Return GetCustomerPriceLog
            End If

            ' DB未接続時は、DBアクセス不可
            If _outstoreSlipDataSet Is Nothing Then
                Return GetCustomerPriceLog
            End If
#End Region

            Try
                Dim dGoodsCode As Double = 0
                ' Headers for the customer come highest OutStoreSlipCode first, so the first
                ' matching line found comes from the highest-numbered slip.
                Rows = _outstoreSlipDataSet.Tables("OutStoreSlipMaster").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "'", "OutStoreSlipCode DESC")
                If Not Rows Is Nothing AndAlso Rows.Length > 0 Then
                    For Cnt As Integer = 0 To Rows.Length - 1
                        ' Item lines are joined to the header by store, RegiCode and
                        ' OutStoreSlipCode, in SlipIndex order, so the lowest-numbered line wins
                        ' within a slip. CInt or CDbl on a null header field throws and ends in
                        ' 14351.
                        Dim Rows2() As DataRow = _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & CInt(Rows(Cnt).Item("RegiCode")) & "' AND OutStoreSlipCode='" & CDbl(Rows(Cnt).Item("OutStoreSlipCode")) & "'", "SlipIndex ASC")
                        If Not Rows2 Is Nothing AndAlso Rows2.Length > 0 Then
                            For Cnt2 As Integer = 0 To Rows2.Length - 1
                                If Not Rows2(Cnt2).Item("GoodsCode") Is DBNull.Value Then
                                    ' Goods codes are compared as numbers after parsing the text,
                                    ' so "00123" matches 123; lines whose code does not parse are
                                    ' skipped.
                                    If Double.TryParse(Rows2(Cnt2).Item("GoodsCode").ToString, dGoodsCode) Then
                                        If dGoodsCode = goodsCode Then
                                            If Not Rows2(Cnt2).Item("GoodsQuantity") Is DBNull.Value Then
                                                ' A null field leaves the caller's value in place.
                                                ' Text that does not parse makes TryParse write 0
                                                ' into the output.
                                                Integer.TryParse(Rows2(Cnt2).Item("GoodsQuantity").ToString, quantity)
                                            End If
                                            If Not Rows2(Cnt2).Item("GoodsCaseQuantity") Is DBNull.Value Then
                                                Integer.TryParse(Rows2(Cnt2).Item("GoodsCaseQuantity").ToString, caseQuantity)
                                            End If
                                            If Not Rows2(Cnt2).Item("GoodsPrice") Is DBNull.Value Then
                                                Double.TryParse(Rows2(Cnt2).Item("GoodsPrice").ToString, price)
                                            End If
                                            ' 個数がある場合は単価は個数での単価とする
                                            If caseQuantity <> 0 Then
                                                casePrice = price
                                                price = 0
                                                quantity = 0
                                            Else
                                                casePrice = 0
                                            End If

                                            ' The date comes from the header and not from the item
                                            ' line; a null SlipDateTime throws and ends in 14351.
                                            salesDay = CDate(Rows(Cnt).Item("SlipDateTime"))
                                            slipCode = CDbl(Rows(Cnt).Item("OutStoreSlipCode"))
                                            slipIndex = CInt(Rows2(Cnt2).Item("SlipIndex"))
                                            GetCustomerPriceLog = 0
                                            ' Leaving from inside the Try and SyncLock still
                                            ' releases the lock, and the 0 already assigned
                                            ' becomes the return value. If no line matches at all,
                                            ' the result stays -1.
                                            Exit Function
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
            Catch ex As Exception
                GetCustomerPriceLog = 14351
                MyLog.WriteLog(GetCustomerPriceLog & ":" & ex.Message, MyLog.LogType.Error)
            End Try

        End SyncLock
    End Function

    ''' <summary>
    '''  出庫伝票から得意先の指定商品の単価を履歴として取得する
    ''' </summary>
    ''' <param name="storeCode">設定店舗コード</param>
    ''' <param name="customerCode">設定得意先コード</param>
    ''' <param name="goodsCode">設定商品コード</param>
    ''' <param name="quantity">戻り数量</param>
    ''' <param name="caseQuantity">戻りケース数量</param>
    ''' <param name="price">戻り単価</param>
    ''' <param name="casePrice">戻りケース単価</param>
    ''' <param name="salesDay">戻り伝票日時</param>
    ''' <returns>0=成功、0以外=失敗</returns>
    Shared Function GetCustomerPriceLog2(ByVal storeCode As Integer, ByVal customerCode As Double, ByVal goodsCode As Double, _
            ByRef quantity() As Integer, ByRef caseQuantity() As Integer, ByRef price() As Double, ByRef casePrice() As Double, ByRef salesDay() As DateTime) As Integer
        SyncLock syncObject
            Dim Rows() As DataRow

#Region "メソッド使用条件チェック"
            ' 返り値初期化
            GetCustomerPriceLog2 = -1
            ' All five outputs are cleared, so they come back Nothing when no line matches or a
            ' precondition fails.
            quantity = Nothing
            caseQuantity = Nothing
            price = Nothing
            casePrice = Nothing
            salesDay = Nothing

            ' 初期化中/終了処理中は、DBアクセス不可
            If objFlg <> 0 Then
                Return GetCustomerPriceLog2
            End If

            ' DB未接続時は、DBアクセス不可
            If _outstoreSlipDataSet Is Nothing Then
                Return GetCustomerPriceLog2
            End If
#End Region

            Try
                Dim dGoodsCode As Double = 0
                ' Every matching line is collected, not just the first: slips in descending
                ' OutStoreSlipCode order, and lines within a slip by SlipIndex.
                Rows = _outstoreSlipDataSet.Tables("OutStoreSlipMaster").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "'", "OutStoreSlipCode DESC")
                If Not Rows Is Nothing AndAlso Rows.Length > 0 Then
                    For Cnt As Integer = 0 To Rows.Length - 1
                        Dim Rows2() As DataRow = _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & CInt(Rows(Cnt).Item("RegiCode")) & "' AND OutStoreSlipCode='" & CDbl(Rows(Cnt).Item("OutStoreSlipCode")) & "'", "SlipIndex ASC")
                        If Not Rows2 Is Nothing AndAlso Rows2.Length > 0 Then
                            For Cnt2 As Integer = 0 To Rows2.Length - 1
                                If Not Rows2(Cnt2).Item("GoodsCode") Is DBNull.Value Then
                                    If Double.TryParse(Rows2(Cnt2).Item("GoodsCode").ToString, dGoodsCode) Then
                                        If dGoodsCode = goodsCode Then
                                            ' quantity's length drives the growth of all five
                                            ' arrays, which always share a length, so index i
                                            ' across them describes one slip line.
                                            If quantity Is Nothing OrElse quantity.Length = 0 Then
                                                ReDim quantity(0)
                                                ReDim caseQuantity(0)
                                                ReDim price(0)
                                                ReDim casePrice(0)
                                                ReDim salesDay(0)
                                            Else
                                                ReDim Preserve quantity(quantity.Length)
                                                ReDim Preserve caseQuantity(caseQuantity.Length)
                                                ReDim Preserve price(price.Length)
                                                ReDim Preserve casePrice(casePrice.Length)
                                                ReDim Preserve salesDay(salesDay.Length)
                                            End If
                                            ' A new slot starts at 0, or DateTime.MinValue for
                                            ' dates, so a null field leaves 0 in that element.
                                            If Not Rows2(Cnt2).Item("GoodsQuantity") Is DBNull.Value Then
                                                Integer.TryParse(Rows2(Cnt2).Item("GoodsQuantity").ToString, quantity(quantity.Length - 1))
                                            End If
                                            If Not Rows2(Cnt2).Item("GoodsCaseQuantity") Is DBNull.Value Then
                                                Integer.TryParse(Rows2(Cnt2).Item("GoodsCaseQuantity").ToString, caseQuantity(caseQuantity.Length - 1))
                                            End If
                                            If Not Rows2(Cnt2).Item("GoodsPrice") Is DBNull.Value Then
                                                Double.TryParse(Rows2(Cnt2).Item("GoodsPrice").ToString, price(price.Length - 1))
                                            End If
                                            ' 個数がある場合は単価は個数での単価とする
                                            If caseQuantity(caseQuantity.Length - 1) <> 0 Then
                                                casePrice(casePrice.Length - 1) = price(price.Length - 1)
                                                price(price.Length - 1) = 0
                                                quantity(quantity.Length - 1) = 0
                                            Else
                                                casePrice(casePrice.Length - 1) = 0
                                            End If

                                            ' Every element of one slip gets that slip header's
                                            ' date.
                                            salesDay(salesDay.Length - 1) = CDate(Rows(Cnt).Item("SlipDateTime"))
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
                ' Unlike GetCustomerPriceLog, finding nothing still returns 0, with all arrays
                ' Nothing.
                GetCustomerPriceLog2 = 0
            Catch ex As Exception
                GetCustomerPriceLog2 = 14352
                MyLog.WriteLog(GetCustomerPriceLog2 & ":" & ex.Message, MyLog.LogType.Error)
            End Try

        End SyncLock
    End Function

    ''' <summary>
    '''  出庫伝票から指定商品の得意先ごとの単価を履歴として取得する
    ''' </summary>
    ''' <param name="storeCode">設定店舗コード</param>
    ''' <param name="goodsCode">設定商品コード</param>
    ''' <param name="month">検索する期間(月数)</param>
    ''' <param name="customerCode">戻り得意先コード</param>
    ''' <param name="quantity">戻り数量</param>
    ''' <param name="caseQuantity">戻りケース数量</param>
    ''' <param name="price">戻り単価</param>
    ''' <param name="casePrice">戻りケース単価</param>
    ''' <param name="salesDay">戻り伝票日時</param>
    ''' <returns>0=成功、0以外=失敗</returns>
    Shared Function GetCustomerPriceLog3(ByVal storeCode As Integer, ByVal goodsCode As Double, ByVal month As Integer, _
            ByRef customerCode() As Double, ByRef quantity() As Integer, ByRef caseQuantity() As Integer, ByRef price() As Double, ByRef casePrice() As Double, ByRef salesDay() As DateTime) As Integer
        SyncLock syncObject
            Dim Rows() As DataRow

#Region "メソッド使用条件チェック"
            ' 返り値初期化
            GetCustomerPriceLog3 = -1
            ' customerCode is an output here, one entry per matching line, and is cleared together
            ' with the other five arrays.
            customerCode = Nothing
            quantity = Nothing
            caseQuantity = Nothing
            price = Nothing
            casePrice = Nothing
            salesDay = Nothing

            ' 初期化中/終了処理中は、DBアクセス不可
            If objFlg <> 0 Then
                Return GetCustomerPriceLog3
            End If

            ' DB未接続時は、DBアクセス不可
            If _outstoreSlipDataSet Is Nothing Then
                Return GetCustomerPriceLog3
            End If
#End Region

            Try
                Dim dGoodsCode As Double = 0
                ' Only headers dated on or after the current moment minus month months are
                ' searched, e.g. month 3 covers the last three months up to now, and month 0 makes
                ' the cutoff the current moment. Results are ordered newest SlipDateTime first,
                ' not by slip code.
                Rows = _outstoreSlipDataSet.Tables("OutStoreSlipMaster").Select("StoreCode='" & storeCode & "' AND SlipDateTime>='" & Now.AddMonths(-month) & "'", "SlipDateTime DESC")
                If Not Rows Is Nothing AndAlso Rows.Length > 0 Then
                    For Cnt As Integer = 0 To Rows.Length - 1
                        Dim Rows2() As DataRow = _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & CInt(Rows(Cnt).Item("RegiCode")) & "' AND OutStoreSlipCode='" & CDbl(Rows(Cnt).Item("OutStoreSlipCode")) & "'", "SlipIndex ASC")
                        If Not Rows2 Is Nothing AndAlso Rows2.Length > 0 Then
                            For Cnt2 As Integer = 0 To Rows2.Length - 1
                                If Not Rows2(Cnt2).Item("GoodsCode") Is DBNull.Value Then
                                    If Double.TryParse(Rows2(Cnt2).Item("GoodsCode").ToString, dGoodsCode) Then
                                        If dGoodsCode = goodsCode Then
                                            ' quantity again serves as the growth check for all
                                            ' six arrays, which stay equal in length.
                                            If quantity Is Nothing OrElse quantity.Length = 0 Then
                                                ReDim customerCode(0)
                                                ReDim quantity(0)
                                                ReDim caseQuantity(0)
                                                ReDim price(0)
                                                ReDim casePrice(0)
                                                ReDim salesDay(0)
                                            Else
                                                ReDim Preserve customerCode(customerCode.Length)
                                                ReDim Preserve quantity(quantity.Length)
                                                ReDim Preserve caseQuantity(caseQuantity.Length)
                                                ReDim Preserve price(price.Length)
                                                ReDim Preserve casePrice(casePrice.Length)
                                                ReDim Preserve salesDay(salesDay.Length)
                                            End If
                                            If Not Rows(Cnt).Item("CustomerCode") Is DBNull.Value Then
                                                ' The customer code is read from the slip header; a
                                                ' null header code leaves 0 in that element.
                                                Double.TryParse(Rows(Cnt).Item("CustomerCode").ToString, customerCode(customerCode.Length - 1))
                                            End If
                                            If Not Rows2(Cnt2).Item("GoodsQuantity") Is DBNull.Value Then
                                                Integer.TryParse(Rows2(Cnt2).Item("GoodsQuantity").ToString, quantity(quantity.Length - 1))
                                            End If
                                            If Not Rows2(Cnt2).Item("GoodsCaseQuantity") Is DBNull.Value Then
                                                Integer.TryParse(Rows2(Cnt2).Item("GoodsCaseQuantity").ToString, caseQuantity(caseQuantity.Length - 1))
                                            End If
                                            If Not Rows2(Cnt2).Item("GoodsPrice") Is DBNull.Value Then
                                                Double.TryParse(Rows2(Cnt2).Item("GoodsPrice").ToString, price(price.Length - 1))
                                            End If
                                            ' 個数がある場合は単価は個数での単価とする
                                            If caseQuantity(caseQuantity.Length - 1) <> 0 Then
                                                casePrice(casePrice.Length - 1) = price(price.Length - 1)
                                                price(price.Length - 1) = 0
                                                quantity(quantity.Length - 1) = 0
                                            Else
                                                casePrice(casePrice.Length - 1) = 0
                                            End If

                                            salesDay(salesDay.Length - 1) = CDate(Rows(Cnt).Item("SlipDateTime"))
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If
                ' 0 is returned even when the window or the goods code matched nothing, leaving
                ' every array Nothing.
                GetCustomerPriceLog3 = 0
            Catch ex As Exception
                GetCustomerPriceLog3 = 14353
                MyLog.WriteLog(GetCustomerPriceLog3 & ":" & ex.Message, MyLog.LogType.Error)
            End Try

        End SyncLock
    End Function
#End Region

End Class
