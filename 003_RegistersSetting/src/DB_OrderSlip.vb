' Reads and writes order-taking data kept in shared in-memory DataSets: customers, tables, order
' slips, slip items, goods and unchecked receipt slips. Changes reach the database through OLE DB
' data adapters driven by an OleDbCommandBuilder. Every method holds syncObject while it touches
' the datasets, so the shared datasets and adapters are used by one thread at a time. In the usual
' flow, PutOrderCustomerInfo creates or updates a customer and links its tables, PutOrderSlip
' saves each slip and adds to the customer's Total, and PutOrderCustomerInfoCheck stamps the check
' and releases the tables. Errors are logged and mapped to a per-method code.
Option Strict Off

Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb

Partial Public Class DB

    '''<summary>
    '''注文顧客情報返還関数
    '''</summary>
    '''<param name="customerCode">顧客コード</param>
    '''<param name="dataRow">データ行</param>
    '''<return>0:正常終了、1:パラメータエラー、13115:その他のエラー</return>
    Public Shared Function GetOrderCustomerInfo(ByVal customerCode As Integer, _
                                                ByRef dataRow As DataRow) As Integer
        ' 返還値
        Dim ret As Integer = 1
        Dim subDset() As DataRow
        Try
            ' The shared datasets are only read or written inside this lock, so another thread
            ' cannot change them during the Select.
            SyncLock syncObject
                If _orderCustomerDataSet IsNot Nothing Then
                    ' DataTable.Select converts the quoted literal to the column's type, so
                    ' customer 12 becomes the filter CustomerCode='12'.
                    subDset = _orderCustomerDataSet.Tables("CustomerMaster").Select("CustomerCode='" & customerCode & "'")
                    If subDset IsNot Nothing Then
                        ' Only the first match is returned; with no dataset or no match, ret stays
                        ' 1 and the caller's dataRow is left unchanged.
                        If subDset.Length > 0 Then
                            dataRow = subDset(0)
                            ret = 0
                        End If
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            ' Failures in the Select are logged and reported as 13115; dataRow keeps whatever it
            ' held before the call.
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            ret = 13115
        End Try
        Return ret
    End Function

    '''<summary>
    '''注文顧客情報設定関数（チェック済み更新）
    '''</summary>
    '''<param name="customerCode">顧客コード</param>
    '''<param name="receiptDateTime">チェック日時</param>
    '''<param name="receiptSlipCode">伝票番号</param>
    '''<return>0:正常終了、1:パラメータエラー、13116:その他のエラー</return>
    Public Shared Function PutOrderCustomerInfoCheck(ByRef customerCode As String, _
                                                ByVal receiptDateTime As Date, ByVal receiptSlipCode As Double) As Integer
        ' A command builder bound to a data adapter generates that adapter's UPDATE, INSERT and
        ' DELETE commands from its select command, and Update needs those commands.
        Dim put As OleDbCommandBuilder
        ' 返還値
        Dim ret As Integer = 0
        Dim subDset() As DataRow
        Dim subDset2() As DataRow
        Dim ii As Integer
        Try
            SyncLock syncObject

                If _orderCustomerDataSet IsNot Nothing Then
                    ' customerCode arrives as text; a non-numeric value makes CType throw, which
                    ' ends in the catch and returns 13116, and zero or negative codes skip all
                    ' changes.
                    If CType(customerCode, Integer) > 0 Then
                        subDset = _orderCustomerDataSet.Tables("CustomerMaster").Select("CustomerCode='" & customerCode & "'")
                        If subDset IsNot Nothing Then
                            ' The update runs only when exactly one customer row matches; no match
                            ' or duplicate matches leave both tables untouched.
                            If subDset.Length = 1 Then

                                ' CheckDateTime marks the customer as checked. From then on
                                ' GetOrderCustomerInfoNonCheck leaves it out, because it lists
                                ' only rows where CheckDateTime is null.
                                subDset(0).Item("CheckDateTime") = receiptDateTime
                                subDset(0).Item("ReceiptSlipCode") = receiptSlipCode

                                put = New OleDbCommandBuilder
                                put.DataAdapter = _orderCustomerDataAdapter

                                ' Update writes every pending change in CustomerMaster, not just
                                ' this row, and accepts the changes once they are saved.
                                put.DataAdapter.Update(_orderCustomerDataSet, "CustomerMaster")

                                If _orderTableDataSet IsNot Nothing Then
                                    ' After the check, every table linked to this customer is
                                    ' released by clearing its CustomerCode to DBNull.
                                    subDset2 = _orderTableDataSet.Tables("TableMaster").Select("CustomerCode='" & customerCode & "'")
                                    If subDset2 IsNot Nothing Then
                                        If subDset2.Length > 0 Then
                                            For ii = 0 To subDset2.Length - 1 Step 1
                                                subDset2(ii).Item("CustomerCode") = DBNull.Value
                                            Next
                                            ' The same builder is rebound to the table adapter so
                                            ' that the TableMaster commands are generated for this
                                            ' second Update.
                                            put.DataAdapter = _orderTableDataAdapter
                                            put.DataAdapter.Update(_orderTableDataSet, "TableMaster")
                                        End If
                                    End If
                                    ret = 0
                                End If
                            End If
                        End If
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            ' The error text is logged, and 13116 tells the caller the check was not stored.
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            ret = 13116
        End Try
        Return ret
    End Function

    '''<summary>
    '''未チェック顧客情報取得関数
    '''</summary>
    '''<param name="dt">取得日</param>
    '''<param name="customerCode">顧客コード</param>
    '''<param name="time">控え出力日時</param>
    '''<param name="tableNumber">代表テーブル番号</param>
    '''<param name="totalAmount">合計金額</param>
    '''<return>0:正常終了、1:パラメータエラー、13117:その他のエラー</return>
    Public Shared Function GetOrderCustomerInfoNonCheck(ByVal dt As Date, ByVal customerCode() As Integer, _
                                                ByRef time() As Date, ByRef tableNumber() As Integer, _
                                                ByRef totalAmount() As Integer) As Integer
        ' 返還値
        Dim ret As Integer = 0
        Dim subDset() As DataRow
        Dim subDset2() As DataRow
        Dim ii As Integer
        Dim jj As Integer
        Dim flg As Integer

        Try
            SyncLock syncObject
                If _receiptSlipUncheckedDataSet IsNot Nothing AndAlso _orderCustomerDataSet IsNot Nothing Then
                    ' Finds receipt slips that have a SalesDateTime different from dt, newest
                    ' ReceiptDateTime first. The date goes into the filter in its default string
                    ' form between # delimiters.
                    subDset = _receiptSlipUncheckedDataSet.Tables("ReceiptSlipMaster").Select("(SalesDateTime Is not Null) AND NOT (SalesDateTime = #" & dt & "#)", "ReceiptDateTime DESC")
                    If subDset IsNot Nothing AndAlso subDset.Length > 0 Then
                        ' When such a receipt exists, only customers accepted after the newest
                        ' receipt's ReceiptDateTime are listed. Each of them must also be
                        ' unchecked and have a positive Total, and they are ordered by code.
                        subDset2 = _orderCustomerDataSet.Tables("CustomerMaster").Select("(CheckDateTime Is Null) AND (Total > 0) AND (AcceptDateTime > #" & CType(subDset(0).Item("ReceiptDateTime"), Date) & "#)", "CustomerCode ASC")
                    Else
                        ' With no qualifying receipt, every unchecked customer with a positive
                        ' Total is listed, with no time limit.
                        subDset2 = _orderCustomerDataSet.Tables("CustomerMaster").Select("(CheckDateTime Is Null) AND (Total > 0) ", "CustomerCode ASC")
                    End If
                    If subDset2 IsNot Nothing Then
                        If subDset2.Length > 0 Then
                            For ii = 0 To subDset2.Length - 1 Step 1
                                ' flg becomes 1 when this customer's code is already in the
                                ' caller's customerCode array; such customers are skipped by a
                                ' linear scan.
                                flg = 0
                                If customerCode IsNot Nothing Then
                                    If customerCode.Length > 0 Then
                                        For jj = 0 To customerCode.Length - 1 Step 1
                                            If customerCode(jj) = CType(subDset2(ii).Item("CustomerCode"), Integer) Then
                                                flg = 1
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                                If flg = 0 Then
                                    ' The three output arrays grow together by one slot. If time
                                    ' has 2 elements, ReDim Preserve time(2) gives 3, and
                                    ' tableNumber and totalAmount are then sized to index 2 to
                                    ' match.
                                    If time IsNot Nothing AndAlso time.Length > 0 Then
                                        ReDim Preserve time(time.Length)
                                        ReDim Preserve tableNumber(time.Length - 1)
                                        ReDim Preserve totalAmount(time.Length - 1)
                                    Else
                                        ' A Nothing or empty time array starts over as one slot,
                                        ' and the other two arrays get one slot as well.
                                        ReDim Preserve time(0)
                                        ReDim Preserve tableNumber(0)
                                        ReDim Preserve totalAmount(0)
                                    End If
                                    ' The new entry goes in the last slot, so anything the caller
                                    ' passed in stays first. Option Strict Off lets the Object
                                    ' column values convert implicitly to Date and Integer.
                                    time(time.Length - 1) = subDset2(ii).Item("AcceptDateTime")
                                    tableNumber(time.Length - 1) = subDset2(ii).Item("MainTableNumber")
                                    totalAmount(time.Length - 1) = subDset2(ii).Item("Total")
                                End If
                            Next
                        End If
                    End If
                    ' Success is reported even when no customer qualifies; the output arrays are
                    ' then left as they came in.
                    ret = 0
                End If
            End SyncLock
        Catch ex As Exception
            ' The error text is logged, and 13117 is returned; any entries already appended stay
            ' in the ByRef arrays.
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            ret = 13117
        End Try
        Return ret
    End Function

    '''<summary>
    '''注文顧客情報設定関数
    '''</summary>
    '''<param name="customerCode">顧客コード</param>
    '''<param name="man">男</param>
    '''<param name="woman">女</param>
    '''<param name="child">子供</param>
    '''<param name="userName">ユーザ名</param>
    '''<param name="practiceMode">演習モード</param>
    '''<param name="tableNumber">テーブル番号</param>
    '''<return>0:正常終了、1:パラメータエラー、13118:その他のエラー</return>
    Public Shared Function PutOrderCustomerInfo(ByRef customerCode As String, ByVal man As String, _
                                                ByVal woman As String, ByVal child As String, _
                                                ByVal userName As String, ByVal practiceMode As String, _
                                                ByVal tableNumber() As Integer) As Integer
        Dim put As OleDbCommandBuilder
        ' 返還値
        Dim ret As Integer = 0
        Dim subDset() As DataRow
        Dim subrow As DataRow
        Dim subdset2() As DataRow
        Dim ii As Integer
        Dim jj As Integer
        Try
            SyncLock syncObject

                If _orderCustomerDataSet IsNot Nothing Then

                    ' Without at least one table number, no customer or table is changed.
                    If tableNumber IsNot Nothing Then
                        If tableNumber.Length > 0 Then

                            subDset = Nothing
                            put = New OleDbCommandBuilder
                            ' ret is set to 1 and stays 1 unless one branch saves the customer,
                            ' and the table linking below runs only when ret is 0.
                            ret = 1
                            ' A positive code updates the matching customer; a non-numeric string
                            ' throws here and leads to 13118.
                            If CType(customerCode, Integer) > 0 Then
                                subDset = _orderCustomerDataSet.Tables("CustomerMaster").Select("CustomerCode='" & customerCode & "'")
                                If subDset IsNot Nothing Then
                                    If subDset.Length = 1 Then
                                        ' The head counts arrive as strings and are converted to
                                        ' Integer before they are stored.
                                        subDset(0).Item("Man") = CType(man, Integer)
                                        subDset(0).Item("Woman") = CType(woman, Integer)
                                        subDset(0).Item("Child") = CType(child, Integer)
                                        ' The first entry of tableNumber becomes the customer's
                                        ' main table.
                                        subDset(0).Item("MainTableNumber") = tableNumber(0)
                                        subDset(0).Item("UserName") = userName

                                        put.DataAdapter = _orderCustomerDataAdapter
                                        put.DataAdapter.Update(_orderCustomerDataSet, "CustomerMaster")
                                        ret = 0
                                    End If
                                End If
                            ElseIf customerCode = "0" Then
                                subrow = _orderCustomerDataSet.Tables("CustomerMaster").NewRow()
                                ' Rows are sorted by code descending, and the first row's code
                                ' plus one becomes the new code; if the highest code is 41, the
                                ' new customer gets "42".
                                subDset = _orderCustomerDataSet.Tables("CustomerMaster").Select("CustomerCode>'" & customerCode & "'", "CustomerCode DESC")
                                If subDset IsNot Nothing Then
                                    If subDset.Length = 0 Then
                                        ' With no existing customers, numbering starts at "1".
                                        customerCode = "1"
                                    Else
                                        ' customerCode is ByRef, so the caller gets the newly
                                        ' assigned code back.
                                        customerCode = (CType(subDset(0).Item("CustomerCode"), Integer) + 1).ToString
                                    End If
                                Else
                                    customerCode = "1"
                                End If

                                subrow.Item("CustomerCode") = customerCode
                                ' AcceptDateTime is set to the current time.
                                ' GetOrderCustomerInfoNonCheck compares it with the newest receipt
                                ' time.
                                subrow.Item("AcceptDateTime") = Now
                                subrow.Item("Man") = man
                                subrow.Item("Woman") = woman
                                subrow.Item("Child") = child
                                subrow.Item("MainTableNumber") = tableNumber(0)
                                ' Total starts at 0 and is then increased by
                                ' SetOrderCustomerInfoTotal each time PutOrderSlip saves a slip.
                                subrow.Item("Total") = 0
                                subrow.Item("UserName") = userName
                                subrow.Item("PracticeMode") = practiceMode

                                ' The row is added to the table before Update so that the adapter
                                ' sends it as an INSERT.
                                _orderCustomerDataSet.Tables("CustomerMaster").Rows.Add(subrow)
                                put.DataAdapter = _orderCustomerDataAdapter
                                put.DataAdapter.Update(_orderCustomerDataSet, "CustomerMaster")
                                ret = 0
                            End If

                            ' テーブル情報を更新
                            If ret = 0 Then
                                If _orderTableDataSet IsNot Nothing Then
                                    ' 指定した顧客のテーブルのチェックを解除する
                                    subdset2 = _orderTableDataSet.Tables("TableMaster").Select("CustomerCode='" & customerCode & "'")
                                    If subdset2 IsNot Nothing Then
                                        If subdset2.Length > 0 Then
                                            For ii = 0 To subdset2.Length - 1 Step 1
                                                subdset2(ii).Item("CustomerCode") = DBNull.Value
                                            Next
                                        End If
                                    End If

                                    ' Then each listed table is linked to the customer. Table
                                    ' numbers with no row in TableMaster are skipped without an
                                    ' error.
                                    For jj = 0 To tableNumber.Length - 1 Step 1
                                        subdset2 = _orderTableDataSet.Tables("TableMaster").Select("TableNumber='" & tableNumber(jj) & "'")
                                        If subdset2 IsNot Nothing Then
                                            If subdset2.Length > 0 Then
                                                subdset2(0).Item("CustomerCode") = customerCode
                                                ' A linked table whose AcceptStatus is 2 is set to
                                                ' 3; any other status is left as it is.
                                                If subdset2(0).Item("AcceptStatus").ToString = "2" Then
                                                    subdset2(0).Item("AcceptStatus") = 3
                                                End If
                                            End If
                                        End If
                                    Next
                                    ' One Update saves both the cleared links and the new links.
                                    put.DataAdapter = _orderTableDataAdapter
                                    put.DataAdapter.Update(_orderTableDataSet, "TableMaster")
                                    ret = 0
                                End If
                            End If
                        End If
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            ' The error text is logged, and 13118 is returned. The customer row may already have
            ' been saved if the failure came during the table update.
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            ret = 13118
        End Try
        Return ret
    End Function

    '''<summary>
    '''注文顧客情報集計設定関数
    '''</summary>
    '''<param name="customerCode">顧客コード</param>
    '''<param name="orderDateTime">注文日時</param>
    '''<param name="subTotal">品物合計金額</param>
    '''<param name="total">トータル金額</param>
    '''<return>0:正常終了、1:パラメータエラー、13119:その他のエラー</return>
    Public Shared Function SetOrderCustomerInfoTotal(ByVal customerCode As Integer, ByVal orderDateTime As Date, _
                                                ByVal subTotal As Integer, ByRef total As Integer) As Integer
        Dim put As OleDbCommandBuilder
        ' 返還値
        Dim ret As Integer = 0
        Dim subDset() As DataRow
        Try
            SyncLock syncObject

                If _orderCustomerDataSet IsNot Nothing Then
                    ' Zero or negative codes change nothing and return 0, and total keeps the
                    ' value the caller passed in.
                    If customerCode > 0 Then
                        subDset = _orderCustomerDataSet.Tables("CustomerMaster").Select("CustomerCode='" & customerCode & "'")
                        If subDset IsNot Nothing Then
                            If subDset.Length = 1 Then

                                ' NewOrderDateTime is set only once, by the first call with a
                                ' nonzero subTotal; later orders do not change it.
                                If subDset(0).Item("NewOrderDateTime") Is DBNull.Value AndAlso subTotal <> 0 Then
                                    subDset(0).Item("NewOrderDateTime") = orderDateTime
                                End If

                                ' Running total: a stored Total of 1200 plus a subTotal of 800
                                ' stores 2000 and returns 2000 through total. A negative subTotal
                                ' lowers it, and a null Total makes CType throw, which leads to
                                ' 13119.
                                total = CType(subDset(0).Item("Total"), Integer) + subTotal
                                subDset(0).Item("Total") = total

                                ' This method is also called from PutOrderSlip while that method
                                ' holds syncObject. SyncLock can be entered again on the same
                                ' thread, so the nested call does not block.
                                put = New OleDbCommandBuilder
                                put.DataAdapter = _orderCustomerDataAdapter
                                put.DataAdapter.Update(_orderCustomerDataSet, "CustomerMaster")
                                ret = 0
                            End If
                        End If
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            ' The error text is logged, and 13119 is returned; total may already hold the new sum
            ' even though the save failed.
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            ret = 13119
        End Try
        Return ret
    End Function

    '''<summary>
    '''注文伝票情報返還関数
    '''</summary>
    '''<param name="param1">パラメータ１</param>
    '''<param name="param2">パラメータ２</param>
    '''<param name="dataRow1">データ行１</param>
    '''<param name="dataRow2">データ行２</param>
    '''<return>0:正常終了、1:パラメータエラー、13120:その他のエラー</return>
    Public Shared Function GetOrderSlip(ByVal param1 As String, ByVal param2 As String, _
                                                ByRef dataRow1 As DataRow, ByRef dataRow2() As DataRow) As Integer
        ' 返還値
        Dim ret As Integer = 1
        Dim subDset() As DataRow
        Dim subDset2() As DataRow
        Try
            SyncLock syncObject
                If _orderSlipDataSet IsNot Nothing AndAlso _orderSlipItemDataSet IsNot Nothing Then
                    ' "DATE" mode ignores param2 and returns the unchecked slip with the lowest
                    ' OrderSlipCode, which is the oldest slip still waiting to be checked.
                    If param1 = "DATE" Then
                        subDset = _orderSlipDataSet.Tables("OrderSlipMaster").Select("Checked='False'", "OrderSlipCode ASC")
                        If subDset IsNot Nothing Then
                            If subDset.Length > 0 Then
                                dataRow1 = subDset(0)
                                ' The slip's items are fetched in OrderIndex order, which
                                ' PutOrderSlip numbers from 1.
                                subDset2 = _orderSlipItemDataSet.Tables("OrderSlipItemMaster").Select("OrderSlipCode='" & subDset(0).Item("OrderSlipCode").ToString & "'", "OrderIndex ASC")

                                If subDset2 IsNot Nothing Then
                                    If subDset2.Length > 0 Then
                                        ' dataRow2 is assigned only when items exist; otherwise
                                        ' the caller's array is left unchanged.
                                        dataRow2 = subDset2
                                    End If
                                End If
                            End If
                        End If
                        ' 0 is returned even when no slip matched; the caller can tell this case
                        ' apart only because dataRow1 was not set.
                        ret = 0
                    ElseIf param1 = "SLIPCODE" Then
                        ' "SLIPCODE" mode looks up the slip whose code is param2. Any other param1
                        ' value matches neither branch and returns 1.
                        subDset = _orderSlipDataSet.Tables("OrderSlipMaster").Select("OrderSlipCode='" & param2 & "'")
                        If subDset IsNot Nothing Then
                            If subDset.Length > 0 Then
                                dataRow1 = subDset(0)
                                subDset2 = _orderSlipItemDataSet.Tables("OrderSlipItemMaster").Select("OrderSlipCode='" & param2 & "'", "OrderIndex ASC")

                                If subDset2 IsNot Nothing Then
                                    If subDset2.Length > 0 Then
                                        dataRow2 = subDset2
                                    End If
                                End If
                            End If
                        End If
                        ret = 0
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            ' The error text is logged, and 13120 is returned.
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            ret = 13120
        End Try
        Return ret
    End Function

    '''<summary>
    '''注文伝票番号返還関数
    '''</summary>
    '''<param name="customerCode">顧客コード</param>
    '''<param name="slipNumber">伝票番号</param>
    '''<return>0:正常終了、1:パラメータエラー、13121:その他のエラー</return>
    Public Shared Function GetOrderSlipCode(ByVal customerCode As String, ByRef slipNumber() As Integer) As Integer
        ' 返還値
        Dim ret As Integer = 1
        Dim subDset() As DataRow
        Dim ii As Integer
        Try
            SyncLock syncObject
                If _orderSlipDataSet IsNot Nothing AndAlso _orderSlipItemDataSet IsNot Nothing Then
                    ' Slip codes are listed from highest to lowest, so index 0 holds the
                    ' customer's newest slip.
                    subDset = _orderSlipDataSet.Tables("OrderSlipMaster").Select("CustomerCode='" & customerCode & "'", "OrderSlipCode DESC")
                    If subDset IsNot Nothing AndAlso subDset.Length > 0 Then

                        ' ReDim without Preserve replaces the caller's array with one sized
                        ' exactly to the matches.
                        ReDim slipNumber(subDset.Length - 1)
                        For ii = 0 To subDset.Length - 1 Step 1
                            slipNumber(ii) = CType(subDset(ii).Item("OrderSlipCode"), Integer)
                        Next
                    Else
                        ' With no slips, slipNumber becomes Nothing instead of an empty array, and
                        ' the result is still 0.
                        slipNumber = Nothing
                    End If
                    ret = 0
                End If
            End SyncLock
        Catch ex As Exception
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            ret = 13121
        End Try
        Return ret
    End Function

    '''<summary>
    '''注文伝票使用テーブル返還関数
    '''</summary>
    '''<param name="day">取得日</param>
    '''<param name="dataRow">注文使用テーブル行</param>
    '''<return>0:正常終了、1:パラメータエラー、13122:その他のエラー</return>
    Public Shared Function GetOrderUsedTable(ByVal day As Date, ByRef dataRow() As DataRow) As Integer
        ' 返還値
        Dim ret As Integer = 1
        Dim subDset() As DataRow
        Try
            SyncLock syncObject
                If _orderSlipDataSet IsNot Nothing AndAlso _orderSlipItemDataSet IsNot Nothing Then
                    ' The window runs from day up to, but not including, day plus one, so any time
                    ' of day in day moves the window with it; 10:00 covers up to 10:00 the next
                    ' day. Results are ordered by TableNumber.
                    subDset = _orderSlipDataSet.Tables("OrderSlipMaster").Select("OrderDateTime>='" & day & "' AND OrderDateTime<'" & day.AddDays(1) & "'", "TableNumber ASC")
                    If subDset IsNot Nothing Then
                        ' 0 is returned only when at least one slip falls in the window; otherwise
                        ' 1 is returned and dataRow is left unchanged.
                        If subDset.Length > 0 Then
                            dataRow = subDset
                            ret = 0
                        End If
                    End If
                End If
            End SyncLock
        Catch ex As Exception
            ' The error text is logged, and 13122 is returned.
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            ret = 13122
        End Try
        Return ret
    End Function

    '''<summary>
    '''注文伝票登録関数
    '''</summary>
    '''<param name="header">ヘッダー部</param>
    '''<param name="item">伝票部</param>
    '''<return>0:正常終了、1:パラメータエラー、13123:その他のエラー</return>
    Public Shared Function PutOrderSlip(ByVal header() As String, ByVal item()() As String) As Integer
        ' 返還値
        Dim ret As Integer = 1
        Dim odbCommand As OleDbCommandBuilder
        Dim dRow() As DataRow
        Dim drRow As DataRow
        Dim datetimex As Date
        Dim slipCode As Integer
        Dim total As Integer
        Dim ii As Integer
        Dim subDset() As DataRow

        Try
            SyncLock syncObject
                If _orderSlipDataSet IsNot Nothing AndAlso _orderSlipItemDataSet IsNot Nothing AndAlso _goodsDataSet IsNot Nothing Then

                    ' The next slip code is the highest existing code plus one, and 1 when there
                    ' are no slips yet.
                    dRow = _orderSlipDataSet.Tables("OrderSlipMaster").Select("OrderSlipCode>='" & 0 & "'", "OrderSlipCode DESC")
                    slipCode = 1
                    If dRow IsNot Nothing Then
                        If dRow.Length > 0 Then
                            slipCode = CType(dRow(0).Item("OrderSlipCode"), Integer) + 1
                        End If
                    End If

                    ' The same timestamp is used for the slip's OrderDateTime and, through
                    ' SetOrderCustomerInfoTotal, for the customer's first NewOrderDateTime.
                    datetimex = Now

                    '伝票登録

                    drRow = _orderSlipDataSet.Tables("OrderSlipMaster").NewRow()
                    drRow.Item("OrderSlipCode") = slipCode
                    drRow.Item("OrderDateTime") = datetimex
                    ' header holds, in order: table, customer code, men, women, children, main
                    ' table, user name, subtotal, printer mode and move table. Fewer than ten
                    ' elements throw and lead to 13123.
                    drRow.Item("TableNumber") = header(0)
                    drRow.Item("CustomerCode") = header(1)
                    drRow.Item("Man") = header(2)
                    drRow.Item("Woman") = header(3)
                    drRow.Item("Child") = header(4)
                    drRow.Item("MainTableNumber") = header(5)
                    drRow.Item("UserName") = header(6)
                    drRow.Item("SubTotal") = header(7)
                    ' Modes "1" and "2" are stored as the printer number. Mode "3" stores printer
                    ' 2 with PrintOut set to 1, and any other value leaves both columns unset.
                    If header(8) = "1" Then
                        drRow.Item("Printer") = header(8)
                    ElseIf header(8) = "2" Then
                        drRow.Item("Printer") = header(8)
                    ElseIf header(8) = "3" Then
                        drRow.Item("Printer") = 2
                        drRow.Item("PrintOut") = 1
                    End If
                    ' An empty move target is stored as null. GetOrder(String) builds its
                    ' "from→to" text only for a non-null, nonzero MoveTable.
                    If header(9) = "" Then
                        drRow.Item("MoveTable") = DBNull.Value
                    Else
                        drRow.Item("MoveTable") = header(9)
                    End If
                    ' New slips start unchecked, which puts them in the queue that GetOrderSlip
                    ' reads in "DATE" mode.
                    drRow.Item("Checked") = False

                    '顧客テーブル集計データの更新を行う
                    total = 0
                    ' The customer's running total is saved before the slip itself. A customer
                    ' code of 0 also returns 0 without any change, so the slip's Total becomes 0
                    ' in that case.
                    If SetOrderCustomerInfoTotal(CType(header(1), Integer), datetimex, CType(header(7), Integer), total) = 0 Then
                        drRow.Item("Total") = total
                    End If

                    _orderSlipDataSet.Tables("OrderSlipMaster").Rows.Add(drRow)
                    odbCommand = New OleDbCommandBuilder
                    odbCommand.DataAdapter = _orderSlipDataAdapter
                    ' The slip header is written before its items, so each item row refers to a
                    ' slip code that is already saved.
                    odbCommand.DataAdapter.Update(_orderSlipDataSet, "OrderSlipMaster")

                    If item IsNot Nothing Then
                        If item.Length > 0 Then
                            ' Each item array holds, in order: goods code, name, price, quantity
                            ' and amount. OrderIndex numbers the items from 1 in array order.
                            For ii = 0 To item.Length - 1 Step 1
                                '品物
                                drRow = _orderSlipItemDataSet.Tables("OrderSlipItemMaster").NewRow()
                                drRow.Item("OrderSlipCode") = slipCode
                                drRow.Item("OrderIndex") = ii + 1
                                drRow.Item("GoodsCode") = item(ii)(0)
                                drRow.Item("GoodsName") = item(ii)(1)
                                drRow.Item("GoodsPrice") = item(ii)(2)
                                drRow.Item("GoodsQuantity") = item(ii)(3)
                                drRow.Item("GoodsAmount") = item(ii)(4)
                                ' Discount and Point are copied from the goods master into
                                ' NonDiscount and NonPoint; for unknown goods these stay null, and
                                ' GetOrder(Integer) reads them as "0".
                                subDset = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & item(ii)(0) & "'")
                                If subDset IsNot Nothing Then
                                    If subDset.Length > 0 Then
                                        drRow.Item("NonDiscount") = subDset(0).Item("Discount")
                                        drRow.Item("NonPoint") = subDset(0).Item("Point")
                                    End If
                                End If
                                _orderSlipItemDataSet.Tables("OrderSlipItemMaster").Rows.Add(drRow)
                            Next
                            ' All item rows are inserted with one Update after the loop.
                            odbCommand.DataAdapter = _orderSlipItemDataAdapter
                            odbCommand.DataAdapter.Update(_orderSlipItemDataSet, "OrderSlipItemMaster")
                        End If
                    End If
                    ret = 0
                End If
            End SyncLock
        Catch ex As Exception
            ' The error text is logged, and 13123 is returned; rows saved before the failure
            ' remain saved.
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            ret = 13123
        End Try
        Return ret
    End Function

    '''<summary>
    '''注文設定群返還関数
    '''</summary>
    '''<param name="customerCode">注文顧客コード</param>
    '''<param name="item">注文設定群</param>
    '''<return>0:正常終了、1:パラメータエラー、13124:その他のエラー</return>
    Public Shared Function GetOrder(ByVal customerCode As Integer, ByRef item()() As String) As Integer
        ' 返還値
        Dim ret As Integer = 1
        Dim dRow() As DataRow
        Dim dRow2() As DataRow
        Dim ii As Integer
        Dim jj As Integer
        Dim kk As Integer

        Try
            SyncLock syncObject
                If _orderSlipDataSet IsNot Nothing AndAlso _orderSlipItemDataSet IsNot Nothing Then

                    ' All of the customer's slips, oldest first, so their items come out in the
                    ' order the slips were entered.
                    dRow = _orderSlipDataSet.Tables("OrderSlipMaster").Select("CustomerCode='" & customerCode & "'", "OrderSlipCode ASC")
                    ' kk counts the item rows already written, and is the index where the next
                    ' slip's items start.
                    kk = 0
                    If dRow IsNot Nothing Then
                        If dRow.Length > 0 Then

                            dRow2 = Nothing
                            For ii = 0 To dRow.Length - 1 Step 1

                                dRow2 = _orderSlipItemDataSet.Tables("OrderSlipItemMaster").Select("OrderSlipCode='" & dRow(ii).Item("OrderSlipCode").ToString & "'", "OrderIndex ASC")
                                If dRow2 IsNot Nothing Then
                                    If dRow2.Length > 0 Then
                                        ' item grows by this slip's item count and keeps earlier
                                        ' rows: a first slip with 3 items fills indexes 0 to 2 and
                                        ' sets kk to 3, then a second slip with 2 items resizes to
                                        ' index 4 and fills 3 and 4.
                                        ReDim Preserve item(kk + dRow2.Length - 1)
                                        For jj = 0 To dRow2.Length - 1 Step 1
                                            ' Each row is a new seven-element array: the five item
                                            ' fields followed by the NonDiscount and NonPoint
                                            ' flags.
                                            ReDim item(kk + jj)(6)
                                            item(kk + jj)(0) = dRow2(jj).Item("GoodsCode").ToString
                                            item(kk + jj)(1) = dRow2(jj).Item("GoodsName").ToString
                                            item(kk + jj)(2) = dRow2(jj).Item("GoodsPrice").ToString
                                            item(kk + jj)(3) = dRow2(jj).Item("GoodsQuantity").ToString
                                            item(kk + jj)(4) = dRow2(jj).Item("GoodsAmount").ToString
                                            ' A null flag, such as one for goods missing from the
                                            ' master when the slip was saved, is returned as "0".
                                            item(kk + jj)(5) = If(dRow2(jj).Item("NonDiscount") Is DBNull.Value, "0", CType(dRow2(jj).Item("NonDiscount"), Integer).ToString)
                                            item(kk + jj)(6) = If(dRow2(jj).Item("NonPoint") Is DBNull.Value, "0", CType(dRow2(jj).Item("NonPoint"), Integer).ToString)
                                        Next
                                        kk += dRow2.Length
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
                ' ret is set outside the dataset check, so 0 is returned even when a dataset is
                ' missing; item is then left as it came in.
                ret = 0
            End SyncLock
        Catch ex As Exception
            ' The error text is logged, and 13124 is returned; rows already copied stay in item.
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            ret = 13124
        End Try
        Return ret
    End Function

    '''<summary>
    '''注文設定返還関数
    '''</summary>
    '''<param name="orderSlipCode">注文伝票番号</param>
    '''<param name="printer">印刷プリンタ</param>
    '''<param name="item">注文設定群</param>
    '''<param name="moveTable">移動説明</param>
    '''<return>0:正常終了、1:パラメータエラー、13125:その他のエラー</return>
    Public Shared Function GetOrder(ByVal orderSlipCode As String, _
                ByRef printer As Integer, ByRef item()() As String, ByRef moveTable As String) As Integer
        ' 返還値
        Dim ret As Integer = 1
        Dim dRow() As DataRow
        Dim dRow2() As DataRow
        Dim ii As Integer

        Try
            SyncLock syncObject
                If _orderSlipDataSet IsNot Nothing AndAlso _orderSlipItemDataSet IsNot Nothing Then

                    ' moveTable is cleared first, so it stays empty when the slip is missing or
                    ' was not moved.
                    moveTable = ""
                    dRow = _orderSlipDataSet.Tables("OrderSlipMaster").Select("OrderSlipCode='" & orderSlipCode & "'")
                    If dRow IsNot Nothing Then
                        If dRow.Length > 0 Then
                            ' A null Printer, which happens for slips saved with a printer mode
                            ' other than 1 to 3, makes CType throw, and the call returns 13125.
                            printer = CType(dRow(0).Item("Printer"), Integer)
                            If dRow(0).Item("MoveTable") IsNot DBNull.Value Then
                                If CType(dRow(0).Item("MoveTable"), Integer) <> 0 Then
                                    ' Builds the move text from the slip's own table and its
                                    ' target; TableNumber 5 and MoveTable 8 give "5→8".
                                    moveTable = dRow(0).Item("TableNumber").ToString & "→" & dRow(0).Item("MoveTable").ToString
                                End If
                            End If

                        End If
                    End If

                    ' The items are read even when no slip header matched, with the same code in
                    ' the filter.
                    dRow2 = _orderSlipItemDataSet.Tables("OrderSlipItemMaster").Select("OrderSlipCode='" & orderSlipCode & "'", "OrderIndex ASC")
                    If dRow2 IsNot Nothing Then
                        If dRow2.Length > 0 Then
                            ' Unlike GetOrder(Integer), each row here has only the five item
                            ' fields, without the discount and point flags.
                            ReDim item(dRow2.Length - 1)
                            For ii = 0 To dRow2.Length - 1 Step 1
                                ReDim item(ii)(4)
                                item(ii)(0) = dRow2(ii).Item("GoodsCode").ToString
                                item(ii)(1) = dRow2(ii).Item("GoodsName").ToString
                                item(ii)(2) = dRow2(ii).Item("GoodsPrice").ToString
                                item(ii)(3) = dRow2(ii).Item("GoodsQuantity").ToString
                                item(ii)(4) = dRow2(ii).Item("GoodsAmount").ToString
                            Next
                        End If
                    End If
                    ret = 0
                End If
            End SyncLock
        Catch ex As Exception
            ' The error text is logged, and 13125 is returned.
            MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
            ret = 13125
        End Try
        Return ret
    End Function

End Class
