' Provides lookups and updates on shared in-memory DataSet tables for goods, set parts, point
' settings and tax rates. Each public method checks a state flag (priceFlg or objFlg) and the
' relevant DataSet, queries it with DataTable.Select, and reports through an Integer or Boolean
' result. Apart from GetTaxinfo, each method runs inside SyncLock syncPrice or syncObject. The
' write methods edit rows in memory and then push them to the database through an
' OleDbCommandBuilder attached to the matching data adapter. Results follow one pattern: -1 when
' the flag is non-zero or the DataSet is Nothing, 0 on success, and a fixed five-digit code after
' an exception has been passed to MyLog.WriteLog.
Imports System.Data.OleDb
Imports System.Collections.Generic

Partial Public Class DB


#Region "価格情報テーブル参照関数"
    ''' <summary>
    ''' Finds a GoodsMaster row whose JanCode1, JanCode2 or JanCode3 equals strJanCode, then passes
    ''' the matches to the private overload, which fills dataRow and sectionName. A return of 0 only
    ''' means the search ran. Whether a row was found shows only in dataRow, which this method
    ''' leaves unchanged when nothing matches.
    ''' </summary>
    Public Shared Function GetPriceRowGiftPresent(ByVal strJanCode As String, ByVal storeCode As Integer, _
                                                  ByVal caseFlag As Integer, ByVal deleteSearchFlag As Boolean, _
                                                  ByRef dataRow As DataRow, ByRef sectionName As String) As Integer

        ' Uses syncPrice and priceFlg, not the syncObject and objFlg pair that the rest of this
        ' file uses.
        SyncLock syncPrice

            Dim errValue As Integer

            errValue = -1

            If priceFlg = 0 Then
                If _goodsDataSet IsNot Nothing Then
                    ' Single quotes in the JAN code are doubled so the value stays inside the
                    ' quoted filter literal. For example, ab'c becomes ab''c.
                    Try
                        'データテーブル参照
                        Dim janCode As String = Replace(strJanCode, "'", "''")
                        Dim rows() As DataRow = Nothing
                        ' False adds DeletedDay IS NULL, so only undeleted goods match. True
                        ' matches deleted goods as well.
                        If deleteSearchFlag = False Then
                            '削除されていない商品から検索する場合
                            rows = _goodsDataSet.Tables("GoodsMaster").Select( _
                                                            "(JanCode1='" + janCode + "' OR JanCode2='" + janCode + "' OR JanCode3='" + janCode + _
                                                            "') AND (DeletedDay IS NULL)")

                        Else
                            '削除されている商品も含めて検索する場合
                            rows = _goodsDataSet.Tables("GoodsMaster").Select( _
                                                            "(JanCode1='" + janCode + "' OR JanCode2='" + janCode + "' OR JanCode3='" + janCode + "')")

                        End If

                        ' The overload's result does not change errValue. Its only effect here is
                        ' through the ByRef dataRow and sectionName.
                        If GetPriceRowGiftPresent(rows, storeCode, caseFlag, deleteSearchFlag, dataRow, sectionName) = 0 Then

                        End If

                        errValue = 0
                    Catch ex As Exception
                        ' Any exception during the select or the section lookup returns 12312.
                        ' Output arguments already set by then keep their values.
                        errValue = 12312
                        MyLog.WriteLog(errValue & ":" & ex.Message, MyLog.LogType.ERR)
                    End Try
                End If
            End If

            GetPriceRowGiftPresent = errValue

        End SyncLock

    End Function
#End Region


#Region "価格情報テーブル参照関数"
    ''' <summary>
    ''' Takes the candidate rows and always uses the first one, in whatever order Select returned
    ''' them, since no sort is given. It returns 1 when the array is Nothing or empty, and in that
    ''' case leaves dataRow and sectionName untouched. It has no lock of its own and relies on the
    ''' caller holding syncPrice.
    ''' </summary>
    Private Shared Function GetPriceRowGiftPresent(ByVal r1() As DataRow, ByVal storeCode As Integer, _
                                                    ByVal caseFlag As Integer, ByVal deleteSearchFlag As Boolean, _
                                                    ByRef dataRow As DataRow, ByRef sectionName As String) As Integer

        Dim retValue As Integer = 0

        If Not r1 Is Nothing AndAlso r1.Length > 0 Then
            'メーカーの名称を取得
            If Not _sectionDataSet Is Nothing Then
                ' Looks up the section by the first row's SectionCode. sectionName is only written
                ' when a SectionMaster row matches, so with no match the caller's previous value
                ' survives.
                Dim r2() As DataRow = _sectionDataSet.Tables("SectionMaster").Select( _
                        "SectionCode='" & r1(0)("SectionCode").ToString & "'")
                If Not r2 Is Nothing AndAlso r2.Length > 0 Then
                    sectionName = r2(0)("SectionName").ToString
                End If
            End If

            ' dataRow is set even when the section lookup found nothing or _sectionDataSet is
            ' Nothing.
            dataRow = r1(0)
        Else
            retValue = 1
        End If

        GetPriceRowGiftPresent = retValue
    End Function
#End Region


#Region "セットパーツマスタ関連(セットパーツマスタ読込関数)"
    ''' <summary>
    ''' セットマスタ読込
    ''' </summary>
    ''' <param name="storeCode">店番号</param>
    ''' <param name="setGoodsCode">セット商品コード</param>
    ''' <param name="partsGoodsCode">部品商品コード</param>
    ''' <param name="amount">個数</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetPartsGoodsBySetGoodsCode(ByVal storeCode As Integer, ByVal setGoodsCode As Double, _
                                                    ByRef partsGoodsCode() As Double, ByRef amount() As Integer) As Integer

        ' Lists the parts of a set. Rows whose GoodsCode equals the set code are read in Idx
        ' order, and each part code comes from the SetGoodsCode column, matching how PutGoodsSet
        ' writes them. The filter does not use storeCode, so rows from every store match.
        SyncLock syncObject

            Dim errValue As Integer

            errValue = -1

            ' The result stays -1 when no rows match, with both arrays left Nothing.
            If objFlg = 0 Then
                If Not _goodsSetDataSet Is Nothing Then
                    Try
                        ' Both arrays are cleared first, so a failed or empty lookup never returns
                        ' the caller's previous contents.
                        partsGoodsCode = Nothing
                        amount = Nothing

                        'セットパーツマスタから該当レコードを取得
                        Dim rows() As DataRow = Nothing
                        ' A whole-number Double concatenates without a decimal part. For example,
                        ' 1001 gives GoodsCode='1001'.
                        rows = _goodsSetDataSet.Tables("GoodsSetMaster").Select( _
                                "GoodsCode='" & setGoodsCode & "'", "Idx ASC")

                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            ' The two arrays run in parallel. Element i of each comes from the
                            ' same row, in ascending Idx order.
                            ReDim partsGoodsCode(rows.Length - 1)
                            ReDim amount(rows.Length - 1)
                            For i As Integer = 0 To rows.Length - 1
                                ' CDbl and CInt throw on DBNull, which leads to 12313 with the
                                ' arrays partly filled.
                                partsGoodsCode(i) = CDbl(rows(i)("SetGoodsCode"))
                                amount(i) = CInt(rows(i)("Amount"))
                            Next
                            errValue = 0
                        End If
                    Catch ex As Exception
                        errValue = 12313
                        MyLog.WriteLog(errValue & ":" & ex.Message, MyLog.LogType.ERR)
                    End Try
                End If

            End If

            GetPartsGoodsBySetGoodsCode = errValue

        End SyncLock

    End Function

    ''' <summary>
    ''' セットマスタ読込
    ''' </summary>
    ''' <param name="storeCode">店番号</param>
    ''' <param name="partsGoodsCode">部品商品コード</param>
    ''' <param name="setGoodsCode">セット商品コード</param>
    ''' <param name="amount">個数</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetSetGoodsByPartsGoodsCode(ByVal storeCode As Integer, ByVal partsGoodsCode As Double, _
                                                    ByRef setGoodsCode() As Double, ByRef amount() As Integer) As Integer

        ' Reverse of GetPartsGoodsBySetGoodsCode. It finds every set that contains the given part
        ' by matching the SetGoodsCode column, and returns the set codes from GoodsCode with their
        ' amounts in Idx order. storeCode is not part of the filter here either.
        SyncLock syncObject

            Dim errValue As Integer

            errValue = -1

            If objFlg = 0 Then
                If Not _goodsSetDataSet Is Nothing Then
                    Try
                        setGoodsCode = Nothing
                        amount = Nothing

                        'セットパーツマスタから該当レコードを取得
                        Dim rows() As DataRow = Nothing
                        rows = _goodsSetDataSet.Tables("GoodsSetMaster").Select( _
                                "SetGoodsCode='" & partsGoodsCode & "'", "Idx ASC")

                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            ReDim setGoodsCode(rows.Length - 1)
                            ReDim amount(rows.Length - 1)
                            For i As Integer = 0 To rows.Length - 1
                                setGoodsCode(i) = CDbl(rows(i)("GoodsCode"))
                                amount(i) = CInt(rows(i)("Amount"))
                            Next
                            errValue = 0
                        End If
                    Catch ex As Exception
                        ' The arrays may already be sized and partly filled when this code is
                        ' returned.
                        errValue = 12314
                        MyLog.WriteLog(errValue & ":" & ex.Message, MyLog.LogType.ERR)
                    End Try
                End If

            End If

            GetSetGoodsByPartsGoodsCode = errValue

        End SyncLock

    End Function
#End Region


#Region "セットパーツマスタ関連(セットパーツマスタ参照関数)"
    ''' <summary>
    ''' セットマスタ登録関数
    ''' </summary>
    ''' <param name="storeCode">店番号</param>
    ''' <param name="goodsCode">商品コード</param>
    ''' <param name="setGoodsCode">セット商品コード</param>
    ''' <param name="amount">個数</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function PutGoodsSet(ByVal storeCode As Integer, ByVal goodsCode As Double, _
                                       ByVal setGoodsCode() As Double, ByVal amount() As Integer) As Integer

        ' Replaces the whole part list of one set in one store. It deletes every existing row for
        ' StoreCode and GoodsCode, then adds one row per element of setGoodsCode, then saves once.
        ' For example, setGoodsCode {2001, 2002} with amount {1, 3} leaves two rows with Idx 1 and
        ' 2. A Nothing or empty array just removes the set's parts. amount must be at least as
        ' long as setGoodsCode, or the resulting exception rolls the table back.
        SyncLock syncObject

            Dim errValue As Integer
            Dim rows() As DataRow

            errValue = -1

            If objFlg = 0 Then
                If Not _goodsSetDataSet Is Nothing Then
                    Try
                        'セットパーツマスタからレコード削除
                        Dim changeFlag As Integer = 0
                        rows = _goodsSetDataSet.Tables("GoodsSetMaster").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "'")

                        If Not rows Is Nothing AndAlso rows.Length > 0 Then
                            For i As Integer = 0 To rows.Length - 1
                                ' Delete only marks each row. The DELETE statements are issued by
                                ' the adapter Update below.
                                rows(i).Delete()
                            Next
                            changeFlag = 1
                        End If

                        'セットパーツマスタにレコード登録
                        Dim r1 As DataRow = Nothing
                        If Not setGoodsCode Is Nothing AndAlso setGoodsCode.Length > 0 Then
                            For i As Integer = 0 To setGoodsCode.Length - 1
                                r1 = _goodsSetDataSet.Tables("GoodsSetMaster").NewRow()
                                _goodsSetDataSet.Tables("GoodsSetMaster").Rows.Add(r1)
                                r1("StoreCode") = storeCode
                                r1("GoodsCode") = goodsCode
                                r1("SetGoodsCode") = setGoodsCode(i)
                                r1("Amount") = amount(i)
                                ' Idx runs from 1 in array order. The readers sort by Idx, so the
                                ' caller's order is preserved.
                                r1("Idx") = i + 1
                                r1("RegisteredDay") = Now
                            Next
                            changeFlag = 1
                        End If

                        'セットパーツマスタ更新
                        If changeFlag = 1 Then
                            ' The command builder generates INSERT, UPDATE and DELETE commands for
                            ' the adapter from its select command, which Update then uses.
                            Dim cb As OleDbCommandBuilder = New OleDbCommandBuilder()
                            cb.DataAdapter = _goodsSetDataAdapter
                            cb.DataAdapter.Update(_goodsSetDataSet, "GoodsSetMaster")
                        End If

                        errValue = 0
                    Catch ex As Exception
                        errValue = 12315
                        ' RejectChanges undoes every pending change in GoodsSetMaster, not just
                        ' this call's. Rows that Update had already saved and accepted before the
                        ' failure are not undone.
                        _goodsSetDataSet.Tables("GoodsSetMaster").RejectChanges()
                        MyLog.WriteLog(errValue & ":" & ex.Message, MyLog.LogType.ERR)
                    End Try
                End If
            End If

            PutGoodsSet = errValue

        End SyncLock

    End Function

    ''' <summary>
    ''' セットマスタ登録関数(部品商品コードのSetType、部品となっている商品コードのSetTypeを更新)
    ''' </summary>
    ''' <param name="storeCode">店番号</param>
    ''' <param name="partsGoodsCode">部品商品コード</param>
    ''' <param name="setGoodsCode">セット商品コード</param>
    ''' <param name="amount">個数</param>
    ''' <param name="setSetType">セットタイプ(SetType)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function PutGoodsSet2(ByVal storeCode As Integer, ByVal partsGoodsCode As Double, _
                                       ByVal setGoodsCode() As Double, ByVal amount() As Integer, _
                                       ByVal setSetType() As Integer) As Integer

        ' Reconciles, for a single part, the list of sets that contain it in one store. A set row
        ' for this part is deleted when its set is not in setGoodsCode, and that set's SetType in
        ' GoodsMaster is reset to 0. Each listed set gets its row reused or added, with Amount and
        ' SetType set from amount(m) and setSetType(m). For example, part 5001 in sets 100 and
        ' 200, given {200, 300}, deletes (100, 5001), reuses (200, 5001) and adds (300, 5001).
        SyncLock syncObject

            Dim errValue As Integer
            Dim rows() As DataRow
            Dim i, j, k, l As Integer
            Dim changeFlag As Integer
            Dim declareChangeFlag As Boolean
            Dim delFlag As Boolean
            Dim delGoodsCode As Double
            Dim parseGoodsCode As Double
            Dim m As Integer
            Dim r1() As DataRow
            Dim r2 As DataRow
            ' Collects the GoodsMaster rows this call edits so that only they are rolled back on
            ' failure, leaving other pending GoodsMaster changes alone.
            Dim changedGoodsRows As New List(Of DataRow)

            errValue = -1

            If objFlg = 0 Then
                If Not _goodsSetDataSet Is Nothing AndAlso Not _goodsDataSet Is Nothing Then
                    Try
                        'セットパーツマスタからレコード削除
                        changeFlag = 0
                        ' j becomes 1 once any GoodsMaster row is edited and decides whether
                        ' GoodsMaster is saved. k receives parsed SetType values.
                        j = 0
                        k = 0
                        declareChangeFlag = False
                        ' These are all rows in this store where the part appears, whatever set
                        ' they belong to.
                        rows = _goodsSetDataSet.Tables("GoodsSetMaster").Select("StoreCode='" & storeCode & "' AND SetGoodsCode='" & partsGoodsCode & "'")

                        If Not rows Is Nothing AndAlso rows.Length > 0 Then
                            delFlag = False
                            delGoodsCode = 0
                            ' A row is kept only when its GoodsCode parses to a positive number
                            ' equal to some element of setGoodsCode. Rows with DBNull, non-numeric
                            ' or non-positive GoodsCode are always deleted.
                            For i = 0 To rows.Length - 1
                                delFlag = True
                                delGoodsCode = 0
                                If rows(i)("GoodsCode") IsNot DBNull.Value Then
                                    Double.TryParse(rows(i)("GoodsCode").ToString, delGoodsCode)
                                End If
                                If delGoodsCode > 0 Then
                                    If setGoodsCode IsNot Nothing AndAlso setGoodsCode.Length > 0 Then
                                        For l = 0 To setGoodsCode.Length - 1
                                            If delGoodsCode = setGoodsCode(l) Then
                                                delFlag = False
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If

                                If delFlag Then
                                    '部品商品コードを削除する場合、この商品コードのSetTypeを確認（0の場合戻さない）
                                    parseGoodsCode = 0
                                    If Not rows Is Nothing AndAlso rows.Length > i _
                                       AndAlso rows(i)("GoodsCode") IsNot DBNull.Value Then
                                        If Double.TryParse(rows(i)("GoodsCode").ToString, parseGoodsCode) Then
                                            If parseGoodsCode > 0 Then
                                                ' The set's SetType is reset to 0 unless it already
                                                ' parses as 0. DBNull or non-numeric values are
                                                ' overwritten too. The reset happens even if the set
                                                ' still has other parts.
                                                declareChangeFlag = True
                                                r1 = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & parseGoodsCode & "'")
                                                If r1 IsNot Nothing AndAlso r1.Length > 0 Then
                                                    If r1(0)("SetType") IsNot DBNull.Value Then
                                                        If Integer.TryParse(r1(0)("SetType").ToString, k) Then
                                                            If k = 0 Then
                                                                declareChangeFlag = False
                                                            End If
                                                        End If
                                                    End If
                                                    If declareChangeFlag Then
                                                        r1(0)("SetType") = 0
                                                        changedGoodsRows.Add(r1(0))
                                                        j = 1
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If

                                    ' The row's GoodsCode is read above before Delete, because the
                                    ' current values of a deleted row can no longer be read.
                                    rows(i).Delete()
                                    changeFlag = 1
                                End If
                            Next
                        End If

                        'セットパーツマスタにレコード登録
                        r2 = Nothing
                        If Not setGoodsCode Is Nothing AndAlso setGoodsCode.Length > 0 Then
                            For m = 0 To setGoodsCode.Length - 1
                                ' The existing row of this part in this set in this store is
                                ' reused and updated below; only when there is none is a new
                                ' one added, after the set's other parts.
                                rows = _goodsSetDataSet.Tables("GoodsSetMaster").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & setGoodsCode(m) & "' AND SetGoodsCode='" & partsGoodsCode & "'")
                                If Not rows Is Nothing AndAlso rows.Length > 0 Then
                                    r2 = rows(0)
                                    r2("ModifiedDay") = Now
                                Else
                                    ' The new row goes after the set's highest Idx in this store.
                                    ' Existing Idx 1 and 2 give 3, and a set with no rows yields
                                    ' DBNull, giving 1.
                                    Dim lastIdx As Object = _goodsSetDataSet.Tables("GoodsSetMaster").Compute("MAX(Idx)", "StoreCode='" & storeCode & "' AND GoodsCode='" & setGoodsCode(m) & "'")
                                    r2 = _goodsSetDataSet.Tables("GoodsSetMaster").NewRow()
                                    _goodsSetDataSet.Tables("GoodsSetMaster").Rows.Add(r2)
                                    r2("StoreCode") = storeCode
                                    r2("Idx") = If(IsDBNull(lastIdx), 0, CInt(lastIdx)) + 1
                                    r2("RegisteredDay") = Now
                                End If

                                ' These assignments run for both reused and new rows. On a reused
                                ' row only Amount and ModifiedDay actually change.
                                r2("GoodsCode") = setGoodsCode(m)
                                r2("SetGoodsCode") = partsGoodsCode
                                ' amount and setSetType are indexed in step with setGoodsCode, so
                                ' each must have at least as many elements.
                                r2("Amount") = amount(m)

                                'セットタイプのセット(更新)
                                If Not _goodsDataSet Is Nothing Then
                                    r1 = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & setGoodsCode(m) & "'")
                                    If r1 IsNot Nothing AndAlso r1.Length > 0 Then
                                        ' When the existing SetType is numeric, it is overwritten
                                        ' only if it differs. When it is DBNull or non-numeric, it
                                        ' is written only for a positive new type.
                                        If r1(0)("SetType") IsNot DBNull.Value AndAlso Integer.TryParse(r1(0)("SetType").ToString, k) Then
                                            If k <> setSetType(m) Then
                                                r1(0)("SetType") = setSetType(m)
                                                changedGoodsRows.Add(r1(0))
                                                j = 1
                                            End If
                                        ElseIf setSetType(m) > 0 Then
                                            r1(0)("SetType") = setSetType(m)
                                            changedGoodsRows.Add(r1(0))
                                            j = 1
                                        End If
                                    End If
                                End If

                                ' Set for every listed set even when nothing changed. Update still
                                ' sends only rows whose state was changed.
                                changeFlag = 1
                            Next
                        End If


                        ' One builder is reused for both adapters. GoodsSetMaster is saved before
                        ' GoodsMaster.
                        Dim cb As OleDbCommandBuilder = New OleDbCommandBuilder()

                        'セットパーツマスタ更新
                        If changeFlag = 1 Then
                            cb.DataAdapter = _goodsSetDataAdapter
                            cb.DataAdapter.Update(_goodsSetDataSet, "GoodsSetMaster")
                        End If

                        ' If this GoodsMaster update fails, the GoodsSetMaster rows already saved
                        ' above stay saved, and the rollback below cannot undo them.
                        If j = 1 Then
                            cb.DataAdapter = _goodsDataAdapter
                            _goodsDataAdapter.Update(_goodsDataSet, "GoodsMaster")
                        End If

                        errValue = 0
                    Catch ex As Exception
                        errValue = 12316
                        ' Discards the pending GoodsSetMaster changes and then each GoodsMaster
                        ' row this call edited.
                        _goodsSetDataSet.Tables("GoodsSetMaster").RejectChanges()
                        For Each gr As DataRow In changedGoodsRows
                            gr.RejectChanges()
                        Next
                        MyLog.WriteLog(errValue & ":" & ex.Message, MyLog.LogType.ERR)
                    End Try
                End If
            End If

            PutGoodsSet2 = errValue

        End SyncLock

    End Function

    ''' <summary>
    ''' セットマスタ参照関数
    ''' </summary>
    ''' <param name="storeCode">店番号</param>
    ''' <param name="goodsCode">商品コード</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExistsGoodsSet(ByVal storeCode As Integer, ByVal goodsCode As Double) As Boolean

        ' Returns True when any GoodsSetMaster row has this store and this goods code as its
        ' GoodsCode, meaning the goods has parts listed as a set. False also covers a non-zero
        ' objFlg, a missing DataSet and an exception, so it does not tell these cases apart.
        SyncLock syncObject
            Dim retValue As Boolean = False

            If objFlg = 0 Then
                If Not _goodsSetDataSet Is Nothing Then
                    Dim rows() As DataRow
                    Try
                        'セットパーツマスタからレコード検索
                        rows = _goodsSetDataSet.Tables("GoodsSetMaster").Select("StoreCode='" & storeCode & "' AND GoodsCode='" & goodsCode & "'")

                        If Not rows Is Nothing AndAlso rows.Length > 0 Then
                            retValue = True
                        End If

                    Catch dbEx As OleDbException
                        ' OleDbException and any other exception are handled alike: logged with
                        ' 12317, and the result stays False.
                        MyLog.WriteLog(12317 & ":" & dbEx.Message, MyLog.LogType.ERR)
                    Catch ex As Exception
                        MyLog.WriteLog(12317 & ":" & ex.Message, MyLog.LogType.ERR)
                    End Try
                End If
            End If

            ExistsGoodsSet = retValue
        End SyncLock

    End Function
#End Region


#Region "ポイント計算関連関数"
    ''' <summary>
    ''' ポイント情報取得処理メソッド
    ''' </summary>
    ''' <param name="amount">ポイント対象金額</param>
    ''' <param name="point">計算ポイント</param>
    ''' <returns>0:正常終了
    ''' -1:パラメータエラー
    ''' </returns>
    Public Shared Function GetPoint(ByVal amount As Double, ByRef point As Long) As Integer

        ' Computes points as Fix(amount × Y ÷ X) from the Type '0' row of PointConfigMaster. For
        ' example, X 100, Y 1 and amount 1580 give 15.8, truncated to 15. Fix truncates toward
        ' zero, so -1580 gives -15. Results are 1 when there is no Type '0' row and 2 when X or Y
        ' is zero or unparseable. point is zeroed before any check.
        SyncLock syncObject

            Dim retValue As Integer

            retValue = -1
            point = 0

            If objFlg = 0 Then
                If Not _pointConfigDataSet Is Nothing Then
                    Try
                        Dim rows() As DataRow = _pointConfigDataSet.Tables("PointConfigMaster").Select("Type='0'")

                        If Not rows Is Nothing AndAlso rows.Length > 0 Then
                            Dim wX As Double = 0
                            Dim wY As Double = 0
                            Double.TryParse(rows(0)("X").ToString, wX)
                            Double.TryParse(rows(0)("Y").ToString, wY)

                            ' A zero Y would only yield 0 points, but it is treated the same as a
                            ' zero X: the setting counts as absent.
                            If wX <> 0 AndAlso wY <> 0 Then
                                'ポイント加算率（％表示）
                                point = Fix((amount * wY) / wX)
                                retValue = 0
                            Else
                                retValue = 2
                            End If
                        Else
                            retValue = 1
                        End If

                    Catch ex As Exception
                        retValue = 12318
                        MyLog.WriteLog(retValue & ":" & ex.Message, MyLog.LogType.ERR)
                    End Try
                End If
            End If

            GetPoint = retValue

        End SyncLock

    End Function

    ''' <summary>
    ''' ポイント換算内容取得処理メソッド
    ''' </summary>
    ''' <param name="point">現在のポイント</param>
    ''' <param name="usePoint">換算するポイント</param>
    ''' <param name="amount">換算額(ｗYの値)</param>
    ''' <returns>0:正常終了
    ''' -1:パラメータエラー
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetPointChange(ByVal point As Double, ByRef usePoint As Double, ByRef amount As Double, ByRef count As Double) As Integer

        ' Converts a point balance using the Type '2' row. X is points per unit and Y is the
        ' amount per unit. count = Fix(point ÷ X) and usePoint = X × count, while amount receives
        ' Y itself, not Y × count. For example, point 1234 with X 500 and Y 500 gives count 2,
        ' usePoint 1000 and amount 500.
        SyncLock syncObject

            Dim retValue As Integer

            retValue = -1

            If objFlg = 0 Then
                If Not _pointConfigDataSet Is Nothing Then
                    ' Outputs are zeroed only after the flag and DataSet checks pass. On a -1
                    ' return from those checks they keep the caller's values.
                    usePoint = 0
                    amount = 0
                    count = 0

                    Try
                        Dim rows() As DataRow = _pointConfigDataSet.Tables("PointConfigMaster").Select("Type='2'")

                        If Not rows Is Nothing AndAlso rows.Length > 0 Then
                            Dim wX As Double = 0
                            Dim wY As Double = 0
                            Double.TryParse(rows(0)("X").ToString, wX)
                            Double.TryParse(rows(0)("Y").ToString, wY)

                            ' With X or Y zero the outputs stay 0 but the result is still 0. Use
                            ' ExistsPointChange to tell this apart from a real conversion.
                            If wX <> 0 AndAlso wY <> 0 Then
                                amount = wY
                                count = Fix(point / wX)
                                usePoint = wX * count
                            End If
                            ' This is reached only when a Type '2' row exists. Without one, the
                            ' result stays -1.
                            retValue = 0
                        End If

                    Catch ex As Exception
                        retValue = 12319
                        MyLog.WriteLog(retValue & ":" & ex.Message, MyLog.LogType.ERR)
                    End Try
                End If
            End If

            GetPointChange = retValue

        End SyncLock

    End Function
#End Region


#Region "ポイント計算関連関数(存在するかどうか)"
    ''' <summary>
    ''' ポイント換算内容取得処理メソッド(存在するかどうか)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExistsPointChange() As Boolean

        ' Applies the same test as GetPointChange. It returns True only when a Type '2' row exists
        ' and both X and Y parse to non-zero values.
        SyncLock syncObject

            Dim retValue As Boolean = False

            If objFlg = 0 Then
                If Not _pointConfigDataSet Is Nothing Then

                    Try
                        Dim rows() As DataRow = _pointConfigDataSet.Tables("PointConfigMaster").Select("Type='2'")

                        If Not rows Is Nothing AndAlso rows.Length > 0 Then
                            Dim wX As Double = 0
                            Dim wY As Double = 0
                            Double.TryParse(rows(0)("X").ToString, wX)
                            Double.TryParse(rows(0)("Y").ToString, wY)

                            If wX <> 0 AndAlso wY <> 0 Then
                                retValue = True
                            End If
                        End If

                    Catch dbEx As OleDbException
                        MyLog.WriteLog(12320 & ":" & dbEx.Message, MyLog.LogType.ERR)
                    Catch ex As Exception
                        MyLog.WriteLog(12320 & ":" & ex.Message, MyLog.LogType.ERR)
                    End Try
                End If
            End If

            ExistsPointChange = retValue
        End SyncLock

    End Function
#End Region

#Region "ポイント計算関連(設定テーブル)"

    ''' <summary>
    ''' 会社ポイント設定取得処理メソッド
    ''' </summary>
    ''' <param name="type">取得する設定情報の種別</param>
    ''' <param name="x">ｗXの値</param>
    ''' <param name="y">ｗYの値</param>
    ''' <returns>0:正常終了
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetPointConfig(ByVal type As Integer, ByRef x As Double, ByRef y As Double) As Integer

        ' Returns X and Y of the row with the given Type, or 0 and 0 when no row matches. The
        ' result is 0 in that case, and also when objFlg is non-zero or the DataSet is Nothing.
        ' Only an exception gives a different value, 12311.
        SyncLock syncObject

            Dim retValue As Integer

            retValue = 0
            x = 0
            y = 0

            If objFlg = 0 Then
                If Not _pointConfigDataSet Is Nothing Then
                    Try
                        Dim rows() As DataRow = _pointConfigDataSet.Tables("PointConfigMaster").Select("Type='" & type & "'")

                        If Not rows Is Nothing AndAlso rows.Length > 0 Then
                            Double.TryParse(rows(0)("X").ToString, x)
                            Double.TryParse(rows(0)("Y").ToString, y)
                        End If
                        retValue = 0

                    Catch ex As Exception
                        retValue = 12311
                        MyLog.WriteLog(retValue & ":" & ex.Message, MyLog.LogType.ERR)
                    End Try
                End If
            End If

            GetPointConfig = retValue

        End SyncLock

    End Function

    ''' <summary>
    ''' 会社ポイント設定登録処理メソッド
    ''' </summary>
    ''' <param name="type">登録する設定情報の種別</param>
    ''' <param name="x">ｗXの値</param>
    ''' <param name="y">ｗYの値</param>
    ''' <returns>0:正常終了
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function PutPointConfig(ByVal type As Integer, ByVal x As Double, ByVal y As Double) As Integer

        ' Updates the existing row for the given Type, or adds one when none exists, and saves it
        ' at once. The result is 0 even when the flag or DataSet check skips the work. After an
        ' exception it returns 12322, and the edited row remains as a pending change in the table.
        SyncLock syncObject

            Dim retValue As Integer

            retValue = 0

            If objFlg = 0 Then
                If Not _pointConfigDataSet Is Nothing Then
                    Try
                        'ポイント設定マスタから該当レコードを取得
                        Dim r1 As DataRow = Nothing
                        Dim rows() As DataRow = _pointConfigDataSet.Tables("PointConfigMaster").Select("Type='" & type & "'")

                        If Not rows Is Nothing AndAlso rows.Length > 0 Then
                            r1 = rows(0)
                        Else
                            r1 = _pointConfigDataSet.Tables("PointConfigMaster").NewRow()
                            _pointConfigDataSet.Tables("PointConfigMaster").Rows.Add(r1)
                            ' Type is set only on a new row. An existing row already matches it.
                            r1("Type") = type
                        End If

                        r1("X") = x
                        r1("Y") = y

                        Dim cb As OleDbCommandBuilder = New OleDbCommandBuilder()
                        cb.DataAdapter = _pointConfigDataAdapter
                        cb.DataAdapter.Update(_pointConfigDataSet, "PointConfigMaster")

                        retValue = 0
                    Catch ex As Exception
                        retValue = 12322
                        MyLog.WriteLog(retValue & ":" & ex.Message, MyLog.LogType.ERR)
                    End Try
                End If
            End If

            PutPointConfig = retValue

        End SyncLock

    End Function

#End Region

#Region "消費税率参照関数"
    ''' <summary>
    ''' 消費税率取得
    ''' </summary>
    ''' <param name="taxRate"> 消費税率値</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetTaxRate(ByRef taxRate As Double, ByVal dt As DateTime) As Integer

        ' Selects every TaxMaster row whose StartPeriod is on or before dt, newest first, so row 0
        ' is the rate in force at dt. With periods starting at rates 5 and 8, a dt after both
        ' gives 8. When no period has started yet, taxRate stays 0 and the result is still 0.
        SyncLock syncObject

            Dim retValue As Integer

            retValue = -1

            If objFlg = 0 Then
                If Not _taxDataSet Is Nothing Then
                    taxRate = 0

                    Try
                        Dim rows() As DataRow = _taxDataSet.Tables("TaxMaster").Select("StartPeriod<='" & dt & "'", "StartPeriod DESC")
                        If Not rows Is Nothing AndAlso rows.Length > 0 Then
                            Double.TryParse(rows(0)("TaxPercent").ToString, taxRate)
                        End If

                        retValue = 0

                    Catch ex As Exception
                        retValue = 12323
                        MyLog.WriteLog(retValue & ":" & ex.Message, MyLog.LogType.ERR)
                    End Try
                End If
            End If

            GetTaxRate = retValue

        End SyncLock

    End Function
#End Region

#Region "消費税を取得する(GetTaxinfo)"
    ''' <summary>
    ''' 消費税の情報を取得する
    ''' </summary>
    ''' <param name="dataRow">消費税の情報が入っている</param>
    ''' <returns>0:正常終了
    ''' 正数：エラー
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetTaxinfo(ByRef dataRow() As DataRow) As Integer
        ' Returns all TaxMaster rows in ascending StartPeriod order, as the table's own row
        ' objects. dataRow stays Nothing when the table is empty. Unlike the other methods here,
        ' it does not enter SyncLock syncObject.
        Dim retValue As Integer = -1
        dataRow = Nothing

        If objFlg = 0 Then
            If Not _taxDataSet Is Nothing Then
                Try
                    ' A Nothing filter selects every row, and only the sort is applied.
                    Dim rows() As DataRow = _taxDataSet.Tables("TaxMaster").Select(Nothing, "StartPeriod ASC")

                    If Not rows Is Nothing AndAlso rows.Length > 0 Then
                        dataRow = rows
                    End If
                    retValue = 0

                Catch ex As Exception
                    retValue = 12323
                    MyLog.WriteLog(retValue & ":" & ex.Message, MyLog.LogType.ERR)
                End Try
            End If
        End If

        Return retValue
    End Function

    ''' <summary>
    ''' 消費税の情報を取得する
    ''' </summary>
    ''' <param name="dataRow">消費税の情報が入っている</param>
    ''' <returns>0:正常終了
    ''' 正数：エラー
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetTaxInfoNewDR(ByRef dataRow As DataRow) As Integer

        ' Creates a detached row with the TaxMaster schema for the caller to fill. This method
        ' does not add it to the table, so the row is not saved until it is added to the table and
        ' the changes are saved.
        SyncLock syncObject

            Dim retValue As Integer

            retValue = -1
            dataRow = Nothing

            If objFlg = 0 Then
                If Not _taxDataSet Is Nothing Then
                    Try
                        dataRow = _taxDataSet.Tables("TaxMaster").NewRow

                        retValue = 0

                    Catch ex As Exception
                        ' Shares code 12323 with GetTaxRate and GetTaxinfo, so the logged code
                        ' alone does not show which of the three methods failed.
                        retValue = 12323
                        MyLog.WriteLog(retValue & ":" & ex.Message, MyLog.LogType.ERR)
                    End Try
                End If
            End If

            GetTaxInfoNewDR = retValue

        End SyncLock

    End Function
#End Region

End Class
