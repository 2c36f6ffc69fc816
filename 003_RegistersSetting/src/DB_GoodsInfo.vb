' Queries and updates the cached goods, tax and price data that the other parts of the shared DB
' class load, and reads raw backup copies of the goods, price and cost files. Every public method
' takes the shared syncObject lock, then checks that objFlg is zero and, where it uses one, that
' the cached DataSet exists; if not, it returns -1 and leaves its output empty or untouched. Goods
' lookups run DataTable.Select against the in-memory "GoodsMaster" table and hand back references
' to the live rows, so a caller that edits them changes the shared cache. PutTaxInfo is the only
' method here that writes to the database, through _taxDataAdapter. Failures are caught, logged
' through MyLog with a numeric code, and returned as that code, while 0 means success.
Option Explicit On

Imports System.Data.OleDb

''' <summary>
''' データベースの操作クラス
''' </summary>
''' <remarks></remarks>
Partial Public Class DB
#Region "メンバー変数、定数の宣言"

#End Region

#Region "公開関数"
    ''' <summary>
    ''' 税率データを更新する
    ''' </summary>
    ''' <param name="dataRow">更新内容のデータロー</param>
    ''' <returns>更新結果コード</returns>
    ''' <remarks></remarks>
    Public Shared Function PutTaxInfo(ByRef dataRow As DataRow()) As Integer
        ' Replaces the whole tax table with the rows given. Existing rows are marked deleted, the
        ' new rows are added, and one adapter Update writes both kinds of change, all under the
        ' shared lock so that no reader sees a half-replaced table.
        SyncLock syncObject
            PutTaxInfo = -1

            ' -1 means the DB object is not ready (objFlg set) or the tax data was never loaded.
            ' Nothing is touched in that case.
            If (objFlg <> 0) OrElse (_taxDataSet Is Nothing) Then
                Exit Function
            End If

            Try
                ' The builder generates the DELETE and INSERT commands from the adapter's select
                ' command once it is attached below, so no SQL is written by hand here.
                Dim cb As New OleDbCommandBuilder()

                ' DataSet の内容を TaxMaster へ反映
                Dim delDRs As DataRow() = _taxDataSet.Tables("TaxMaster").Select()
                ' Select() with no filter returns only current rows, so rows already marked
                ' deleted are not deleted again. If the array is empty, the table is only added
                ' to.
                If ((Not delDRs Is Nothing) AndAlso (0 < delDRs.Length)) Then
                    Dim i As Integer
                    ' Passing an empty or null dataRow still runs this loop, so the Update below
                    ' clears every tax row in the database.
                    For i = 0 To delDRs.Length - 1
                        delDRs(i).Delete()
                    Next i

                    ' 税率への追加を行う
                    If ((dataRow IsNot Nothing) AndAlso (dataRow.Length > 0)) Then
                        Dim j As Integer
                        For j = 0 To dataRow.Length - 1
                            ' Each element must be a detached row with TaxMaster's columns, such
                            ' as one made by that table's NewRow. Adding a row that already
                            ' belongs to a table throws, and that is reported as 13572.
                            _taxDataSet.Tables("TaxMaster").Rows.Add(dataRow(j))
                        Next j
                    End If
                Else
                    ' 税率への追加を行う
                    If ((dataRow IsNot Nothing) AndAlso (dataRow.Length > 0)) Then
                        ' Same additions as above, for when the table holds no current rows.
                        For Each dr In dataRow
                            _taxDataSet.Tables("TaxMaster").Rows.Add(dr)
                        Next dr
                    End If
                End If

                cb.DataAdapter = _taxDataAdapter
                ' Pushes the pending deletions and insertions for "TaxMaster" to the database and
                ' accepts them in the DataSet on success.
                cb.DataAdapter.Update(_taxDataSet, "TaxMaster")

                PutTaxInfo = 0

            Catch ex As Exception
                ' The deletions and additions already made to _taxDataSet are not undone here, so
                ' after a failure the cache may differ from the database.
                PutTaxInfo = 13572
                ' ログ書き込み
                MyLog.WriteLog(PutTaxInfo & ":" & ex.Message, MyLog.LogType.FUNC)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' 商品ファイルのバックアップデータを取得する
    ''' </summary>
    ''' <param name="buf">取得結果戻り用バッファ</param>
    ''' <returns>取得結果コード</returns>
    ''' <remarks></remarks>
    Public Shared Function GetGoodsFile(ByRef buf As Byte()) As Integer
        ' Returns the raw bytes of the goods file at goodsPath(0) in buf. On -1 or 12545, buf
        ' keeps whatever the caller passed in, because it is never cleared.
        SyncLock syncObject
            GetGoodsFile = -1

            If (objFlg <> 0) Then
                Exit Function
            End If

            Try
                ' The False argument is passed to FileIO.ReadFile unchanged. Any exception it
                ' raises becomes code 12545.
                buf = FileIO.ReadFile(goodsPath(0), False)

                GetGoodsFile = 0

            Catch ex As Exception
                GetGoodsFile = 12545
                ' ログ書き込み
                MyLog.WriteLog(GetGoodsFile & ":" & ex.Message, MyLog.LogType.FUNC)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' 価格マスタのバックアップデータを取得する
    ''' </summary>
    ''' <param name="buf">取得結果戻り用バッファ</param>
    ''' <returns>取得結果コード</returns>
    ''' <remarks></remarks>
    Public Shared Function GetGoodsPriceFile(ByRef buf As Byte()) As Integer
        ' Same pattern as GetGoodsFile, reading goodsPricePath(0). Failures return 12546, and buf
        ' is left as passed in.
        SyncLock syncObject
            GetGoodsPriceFile = -1

            If (objFlg <> 0) Then
                Exit Function
            End If

            Try
                buf = FileIO.ReadFile(goodsPricePath(0), False)

                GetGoodsPriceFile = 0

            Catch ex As Exception
                GetGoodsPriceFile = 12546
                ' ログ書き込み
                MyLog.WriteLog(GetGoodsPriceFile & ":" & ex.Message, MyLog.LogType.FUNC)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' 原価データファイルのバックアップデータを取得する
    ''' </summary>
    ''' <param name="buf">取得結果戻り用バッファ</param>
    ''' <returns>取得結果コード</returns>
    ''' <remarks></remarks>
    Public Shared Function GetGoodsCostPriceFile(ByRef buf As Byte()) As Integer
        SyncLock syncObject
            GetGoodsCostPriceFile = -1

            If (objFlg <> 0) Then
                Exit Function
            End If

            Try
                ' The cost-price file is read from slot 2 of goodsPricePath, not from a separate
                ' path array.
                buf = FileIO.ReadFile(goodsPricePath(2), False)

                GetGoodsCostPriceFile = 0
            Catch ex As Exception
                GetGoodsCostPriceFile = 12547
                ' ログ書き込み
                MyLog.WriteLog(GetGoodsCostPriceFile & ":" & ex.Message, MyLog.LogType.FUNC)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' 商品マスタからJANコードにLIKE検索で一致する商品情報を取得する
    ''' </summary>
    ''' <param name="janCode">参照するJANコード</param>
    ''' <param name="deleteSearchFlag">True:削除商品も検索対象とする、False:削除商品は検索対象外とする</param>
    '''<param name="dataRow">取得結果戻り用データロー、商品マスタにデータが無い場合はnull</param>
    ''' <returns>取得結果コード</returns>
    ''' <remarks></remarks>
    Public Shared Function GetGoodsInfoByJanCode(ByVal janCode As String, ByVal deleteSearchFlag As Boolean, ByRef dataRow As DataRow()) As Integer
        ' Returns every goods row whose JanCode1, JanCode2 or JanCode3 matches janCode as a LIKE
        ' pattern. Deleted goods (DeletedDay set) are left out unless deleteSearchFlag is True.
        SyncLock syncObject
            GetGoodsInfoByJanCode = -1
            dataRow = Nothing

            If (objFlg <> 0) OrElse (_goodsDataSet Is Nothing) Then
                Exit Function
            End If

            Try
                Dim dr() As DataRow = Nothing
                If Not deleteSearchFlag Then
                    ' janCode goes into the filter as is, so the caller's DataTable wildcards
                    ' work. For example "4901*" matches any of the three JAN columns that starts
                    ' with 4901. janCode must not contain a single quote, or the filter cannot be
                    ' parsed and 12548 is returned.
                    dr = _goodsDataSet.Tables("GoodsMaster").Select("(JanCode1 LIKE '" + janCode + "' OR JanCode2 LIKE '" + janCode + "' OR JanCode3 LIKE '" + janCode + "') AND (DeletedDay IS NULL)")
                Else
                    dr = _goodsDataSet.Tables("GoodsMaster").Select("(JanCode1 LIKE '" + janCode + "' OR JanCode2 LIKE '" + janCode + "' OR JanCode3 LIKE '" + janCode + "')")
                End If

                ' dataRow is cleared on entry, so when nothing matches it stays null.
                If ((Not dr Is Nothing) AndAlso (0 < dr.Length)) Then
                    dataRow = dr
                End If

                GetGoodsInfoByJanCode = 0
            Catch ex As Exception
                GetGoodsInfoByJanCode = 12548
                'ログ書き込み
                MyLog.WriteLog(GetGoodsInfoByJanCode & ":" & ex.Message, MyLog.LogType.FUNC)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' 商品マスタからJANコードと一致する商品情報を取得する
    ''' </summary>
    ''' <param name="janCode">参照するJANコード</param>
    ''' <param name="deleteSearchFlag">True:削除商品も検索対象とする、False:削除商品は検索対象外とする</param>
    '''<param name="dataRow">取得結果戻り用データロー、商品マスタにデータが無い場合はnull</param>
    ''' <returns>取得結果コード</returns>
    ''' <remarks></remarks>
    Public Shared Function GetGoodsInfoByJanCode(ByVal janCode As String, ByVal deleteSearchFlag As Boolean, ByRef dataRow As DataRow) As Integer
        ' Exact-match overload. It uses '=' instead of LIKE on the three JAN columns and returns a
        ' single row, or Nothing when none matches.
        SyncLock syncObject
            GetGoodsInfoByJanCode = -1
            dataRow = Nothing

            If (objFlg <> 0) OrElse (_goodsDataSet Is Nothing) Then
                Exit Function
            End If

            Try
                Dim dr() As DataRow = Nothing
                If Not deleteSearchFlag Then
                    dr = _goodsDataSet.Tables("GoodsMaster").Select("(JanCode1='" + janCode + "' OR JanCode2='" + janCode + "' OR JanCode3='" + janCode + "') AND (DeletedDay IS NULL)")
                Else
                    dr = _goodsDataSet.Tables("GoodsMaster").Select("(JanCode1='" + janCode + "' OR JanCode2='" + janCode + "' OR JanCode3='" + janCode + "')")
                End If

                If ((Not dr Is Nothing) AndAlso (0 < dr.Length)) Then
                    ' No sort key is given, so when several rows share the code, the row returned
                    ' is simply the first one Select yields.
                    dataRow = dr(0)
                End If

                GetGoodsInfoByJanCode = 0
            Catch ex As Exception
                GetGoodsInfoByJanCode = 12549
                'ログ書き込み
                MyLog.WriteLog(GetGoodsInfoByJanCode & ":" & ex.Message, MyLog.LogType.FUNC)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' 商品マスタからPLUコードと一致し、指定の商品コードより大きい商品情報を取得する
    ''' </summary>
    ''' <param name="pluCode">参照するPLUコード</param>
    ''' <param name="goodsCode">参照する商品コード</param>
    ''' <param name="dataRow">取得結果戻り用データロー、商品マスタにデータが無い場合はnull</param>
    ''' <returns>取得結果コード</returns>
    Public Shared Function GetGoodsInfoByPluCodeWithoutGoodsCode(ByVal pluCode As String, ByVal goodsCode As Double, ByRef dataRow As DataRow()) As Integer
        ' Looks up live goods whose JAN columns equal pluCode and whose GoodsCode is greater than
        ' goodsCode. This lets a caller find other goods carrying the same code as a given one.
        SyncLock syncObject
            GetGoodsInfoByPluCodeWithoutGoodsCode = -1
            dataRow = Nothing

            If (objFlg <> 0) OrElse (_goodsDataSet Is Nothing) Then
                Exit Function
            End If

            Try
                ' Deleted goods are always excluded here, and there is no flag to include them.
                ' goodsCode is written into the filter as a quoted literal, which Select converts
                ' to the column's type before comparing.
                Dim dr() As DataRow = _goodsDataSet.Tables("GoodsMaster").Select("(GoodsCode>'" & goodsCode & "' AND (JanCode1='" & pluCode & "' OR JanCode2='" & pluCode & "' OR JanCode3='" & pluCode & "')) AND (DeletedDay IS NULL)")
                If ((Not dr Is Nothing) AndAlso (0 < dr.Length)) Then
                    dataRow = dr
                End If

                GetGoodsInfoByPluCodeWithoutGoodsCode = 0
            Catch ex As Exception
                ' Exceptions here report 12549, the same code used by the single-row JAN lookup.
                GetGoodsInfoByPluCodeWithoutGoodsCode = 12549
                'ログ書き込み
                MyLog.WriteLog(GetGoodsInfoByPluCodeWithoutGoodsCode & ":" & ex.Message, MyLog.LogType.FUNC)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' 引数商品コードがマスタに存在するかどうかを返す
    ''' </summary>
    ''' <param name="goodsCode">存在するかどうかを問い合わせる商品コード</param>
    ''' <param name="deleteFlag">取得した結果が削除商品だった場合はTrueを返す</param>
    ''' <returns>
    ''' True:商品マスタに存在している
    ''' False:商品マスタに存在していない
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function ExistsGoodsInfo(ByVal goodsCode As Double, ByRef deleteFlag As Boolean) As Boolean
        ' Answers whether the goods code exists at all. When it exists only as a deleted row,
        ' deleteFlag is also set. On a not-ready state or an exception the result is False, the
        ' same as "not found".
        SyncLock syncObject
            ExistsGoodsInfo = False
            If (objFlg <> 0) OrElse (_goodsDataSet Is Nothing) Then
                Exit Function
            End If

            Dim dr(), tmp() As DataRow
            Try
                ' dr holds only live rows, while tmp also includes deleted ones. Comparing the two
                ' tells a live match apart from a deleted-only match.
                dr = _goodsDataSet.Tables("GoodsMaster").Select("(GoodsCode='" & goodsCode & "') AND (DeletedDay IS NULL)", "GoodsCode ASC")
                tmp = _goodsDataSet.Tables("GoodsMaster").Select("(GoodsCode='" & goodsCode & "')", "GoodsCode ASC")

                If (dr IsNot Nothing) AndAlso (0 < dr.Length) Then
                    ExistsGoodsInfo = True
                ElseIf (tmp IsNot Nothing) AndAlso (0 < tmp.Length) Then
                    ' deleteFlag is only ever set to True, never reset. The caller must pass False
                    ' in, or a live match would still report True from an earlier call.
                    ExistsGoodsInfo = True
                    deleteFlag = True
                Else
                    ExistsGoodsInfo = False
                End If
            Catch offEx As OleDbException
                'ログ書き込み
                MyLog.WriteLog(12550 & ":" & offEx.Message, MyLog.LogType.FUNC)
            Catch ex As Exception
                'ログ書き込み
                MyLog.WriteLog(12550 & ":" & ex.Message, MyLog.LogType.FUNC)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' 商品マスタから商品情報を取得する
    ''' </summary>
    ''' <param name="dataRow">取得結果戻り用データロー、商品マスタにデータが無い場合はnull</param>
    ''' <param name="deleteSearchFlag">True:削除商品も検索対象とする、False:削除商品は検索対象外とする</param>
    ''' <returns>取得結果コード</returns>
    ''' <remarks></remarks>
    Public Shared Function GetGoodsInfo(ByRef dataRow As DataRow(), Optional ByVal deleteSearchFlag As Boolean = True) As Integer
        ' Returns the whole goods table sorted by GoodsCode ascending. The optional flag defaults
        ' to True, so deleted goods are included unless the caller passes False.
        SyncLock syncObject
            GetGoodsInfo = -1
            dataRow = Nothing

            If (objFlg <> 0) OrElse (_goodsDataSet Is Nothing) Then
                Exit Function
            End If

            Try
                Dim dr() As DataRow = Nothing
                If Not deleteSearchFlag Then
                    dr = _goodsDataSet.Tables("GoodsMaster").Select("DeletedDay IS NULL", "GoodsCode ASC")
                Else
                    ' A Nothing filter selects all current rows, and only the sort is applied.
                    dr = _goodsDataSet.Tables("GoodsMaster").Select(Nothing, "GoodsCode ASC")
                End If

                If ((Not dr Is Nothing) AndAlso (0 < dr.Length)) Then
                    dataRow = dr
                End If

                GetGoodsInfo = 0
            Catch ex As Exception
                GetGoodsInfo = 12551
                'ログ書き込み
                MyLog.WriteLog(GetGoodsInfo & ":" & ex.Message, MyLog.LogType.FUNC)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' 商品マスタから商品情報を取得する
    ''' </summary>
    ''' <param name="goodsCode">取得する商品コード</param>
    ''' <param name="dataRow">取得結果戻り用データロー、商品マスタにデータが無い場合はnull</param>
    ''' <param name="deleteSearchFlag">True:削除商品も検索対象とする、False:削除商品は検索対象外とする</param>
    ''' <returns>取得結果コード</returns>
    ''' <remarks></remarks>
    Public Shared Function GetGoodsInfo(ByVal goodsCode As String, ByVal deleteSearchFlag As Boolean, ByRef dataRow As DataRow) As Integer
        ' Single-row lookup by goods code. It returns the first match, or Nothing, and uses code
        ' 12552 on failure.
        SyncLock syncObject
            GetGoodsInfo = -1
            dataRow = Nothing

            If (objFlg <> 0) OrElse (_goodsDataSet Is Nothing) Then
                Exit Function
            End If

            Try
                Dim dr() As DataRow = Nothing
                If Not deleteSearchFlag Then
                    dr = _goodsDataSet.Tables("GoodsMaster").Select("(GoodsCode='" & goodsCode & "') AND (DeletedDay IS NULL)")
                Else
                    dr = _goodsDataSet.Tables("GoodsMaster").Select("(GoodsCode='" & goodsCode & "')")
                End If

                If ((Not dr Is Nothing) AndAlso (0 < dr.Length)) Then
                    dataRow = dr(0)
                End If

                GetGoodsInfo = 0
            Catch ex As Exception
                GetGoodsInfo = 12552
                'ログ書き込み
                MyLog.WriteLog(GetGoodsInfo & ":" & ex.Message, MyLog.LogType.FUNC)
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' 商品マスタから商品種別と一致する商品情報を取得する。
    ''' </summary>
    ''' <param name="goodsType">種別</param>
    ''' <param name="dataRow">取得結果戻り用データロー、商品マスタにデータが無い場合はnull</param>
    '''  <returns>取得結果コード</returns>
    ''' <remarks></remarks>
    Public Shared Function GetGoodsInfoByGoodsType(ByVal goodsType As Integer, ByRef dataRow As DataRow()) As Integer
        ' Returns all goods of the given type sorted by GoodsCode. Deleted goods are not filtered
        ' out, unlike the other lookups that take a flag.
        SyncLock syncObject
            GetGoodsInfoByGoodsType = -1
            dataRow = Nothing

            If (objFlg <> 0) OrElse (_goodsDataSet Is Nothing) Then
                Exit Function
            End If

            '商品種別をキーに検索
            Dim dr() As DataRow
            Try
                dr = _goodsDataSet.Tables("GoodsMaster").Select("GoodsType='" & goodsType & "'", "GoodsCode ASC")

                If ((Not dr Is Nothing) AndAlso (0 < dr.Length)) Then
                    dataRow = dr
                End If

                GetGoodsInfoByGoodsType = 0
            Catch ex As Exception
                'ログ書き込み
                MyLog.WriteLog(ex.Message, MyLog.LogType.FUNC)
                ' Unlike the other methods, the log line here carries only the exception message,
                ' without the 12553 code.
                GetGoodsInfoByGoodsType = 12553
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' 区分コード、容量範囲を指定して商品情報を取得する
    ''' </summary>
    ''' <param name="sectionCode1">取得したい区分範囲1</param>
    ''' <param name="sectionCode2">取得したい区分範囲2</param>
    ''' <param name="capacity1">取得したい容量範囲1</param>
    ''' <param name="capacity2">取得したい容量範囲2</param>
    ''' <param name="goodsDR">取得結果格納先</param>
    ''' <returns>結果コード</returns>
    ''' <remarks></remarks>
    Public Shared Function GetGoodsInfoBySectionCodeCapacity(ByVal sectionCode1 As Integer, ByVal sectionCode2 As Integer, ByVal capacity1 As Double, ByVal capacity2 As Double, ByRef goodsDR As DataRow()) As Integer
        ' Selects goods within a section-code range and a capacity range. A zero section code or a
        ' negative capacity means that bound is open. Reversed bounds are accepted and flip the
        ' sort order for that column.
        SyncLock syncObject
            GetGoodsInfoBySectionCodeCapacity = -1
            goodsDR = Nothing

            If (objFlg <> 0) OrElse (_goodsDataSet Is Nothing) Then
                Exit Function
            End If

            Dim dr As DataRow()
            Try
                ' A single given section code becomes a one-section range. For example (0, 5)
                ' becomes (5, 5) and (3, 0) becomes (3, 3). Only (0, 0) leaves sectionCode1 at
                ' zero, which means no section filter.
                If sectionCode2 = 0 Then
                    sectionCode2 = sectionCode1
                End If
                If sectionCode1 = 0 Then
                    sectionCode1 = sectionCode2
                End If

                dr = Nothing
                'SELECT文を整理
                If (sectionCode1 = 0) Then
                    ' Both capacities negative means no capacity filter. With one negative, only
                    ' the other bound applies. For example (-1, 350) gives Capacity<=350, and
                    ' (350, -1) gives Capacity>=350.
                    If (capacity1 < 0 AndAlso capacity2 < 0) Then
                        dr = _goodsDataSet.Tables("GoodsMaster").Select(Nothing, "SectionCode ASC, Capacity ASC")
                    ElseIf (capacity1 <= capacity2) Then
                        If (capacity1 < 0) Then
                            dr = _goodsDataSet.Tables("GoodsMaster").Select("Capacity<='" & capacity2 & "'", "SectionCode ASC, Capacity ASC")
                        Else
                            dr = _goodsDataSet.Tables("GoodsMaster").Select("Capacity>='" & capacity1 & "' AND Capacity<='" & capacity2 & "'", "SectionCode ASC, Capacity ASC")
                        End If
                    Else
                        If (capacity2 < 0) Then
                            dr = _goodsDataSet.Tables("GoodsMaster").Select("Capacity>='" & capacity1 & "'", "SectionCode ASC, Capacity ASC")
                        Else
                            ' When capacity1 > capacity2 and both are set, the range is swapped
                            ' and the result is sorted by Capacity descending. For example (500,
                            ' 200) gives 200..500, largest first.
                            dr = _goodsDataSet.Tables("GoodsMaster").Select("Capacity>='" & capacity2 & "' AND Capacity<='" & capacity1 & "'", "SectionCode ASC, Capacity DESC")
                        End If
                    End If
                ElseIf (sectionCode1 <= sectionCode2) Then
                    If (capacity1 < 0 AndAlso capacity2 < 0) Then
                        ' An ascending section range, such as (2, 7), gives SectionCode 2..7
                        ' sorted ascending. The capacity cases below follow the same rules as the
                        ' no-section branch.
                        dr = _goodsDataSet.Tables("GoodsMaster").Select("SectionCode>='" & sectionCode1 & "' AND SectionCode<='" & sectionCode2 & "'", "SectionCode ASC, Capacity ASC")
                    ElseIf (capacity1 <= capacity2) Then
                        If (capacity1 < 0) Then
                            dr = _goodsDataSet.Tables("GoodsMaster").Select("SectionCode>='" & sectionCode1 & "' AND SectionCode<='" & sectionCode2 & "' AND Capacity<='" & capacity2 & "'", "SectionCode ASC, Capacity ASC")
                        Else
                            dr = _goodsDataSet.Tables("GoodsMaster").Select("SectionCode>='" & sectionCode1 & "' AND SectionCode<='" & sectionCode2 & "' AND Capacity>='" & capacity1 & "' AND Capacity<='" & capacity2 & "'", "SectionCode ASC, Capacity ASC")
                        End If
                    Else
                        If (capacity2 < 0) Then
                            dr = _goodsDataSet.Tables("GoodsMaster").Select("SectionCode>='" & sectionCode1 & "' AND SectionCode<='" & sectionCode2 & "' AND Capacity>='" & capacity1 & "'", "SectionCode ASC, Capacity ASC")
                        Else
                            dr = _goodsDataSet.Tables("GoodsMaster").Select("SectionCode>='" & sectionCode1 & "' AND SectionCode<='" & sectionCode2 & "' AND Capacity>='" & capacity2 & "' AND Capacity<='" & capacity1 & "'", "SectionCode ASC, Capacity DESC")
                        End If
                    End If
                ElseIf (sectionCode1 > sectionCode2) Then
                    If (capacity1 < 0 AndAlso capacity2 < 0) Then
                        ' A reversed section range, such as (7, 2), still selects 2..7 but sorts
                        ' SectionCode descending. Capacity is sorted descending only when both
                        ' capacity bounds are set and reversed.
                        dr = _goodsDataSet.Tables("GoodsMaster").Select("SectionCode>='" & sectionCode2 & "' AND SectionCode<='" & sectionCode1 & "'", "SectionCode DESC, Capacity ASC")
                    ElseIf (capacity1 <= capacity2) Then
                        If (capacity1 < 0) Then
                            dr = _goodsDataSet.Tables("GoodsMaster").Select("SectionCode>='" & sectionCode2 & "' AND SectionCode<='" & sectionCode1 & "' AND Capacity<='" & capacity2 & "'", "SectionCode DESC, Capacity ASC")
                        Else
                            dr = _goodsDataSet.Tables("GoodsMaster").Select("SectionCode>='" & sectionCode2 & "' AND SectionCode<='" & sectionCode1 & "' AND Capacity>='" & capacity1 & "' AND Capacity<='" & capacity2 & "'", "SectionCode DESC, Capacity ASC")
                        End If
                    Else
                        If (capacity2 < 0) Then
                            dr = _goodsDataSet.Tables("GoodsMaster").Select("SectionCode>='" & sectionCode2 & "' AND SectionCode<='" & sectionCode1 & "' AND Capacity>='" & capacity1 & "'", "SectionCode DESC, Capacity ASC")
                        Else
                            dr = _goodsDataSet.Tables("GoodsMaster").Select("SectionCode>='" & sectionCode2 & "' AND SectionCode<='" & sectionCode1 & "' AND Capacity>='" & capacity2 & "' AND Capacity<='" & capacity1 & "'", "SectionCode DESC, Capacity DESC")
                        End If
                    End If
                Else
                    dr = _goodsDataSet.Tables("GoodsMaster").Select("SectionCode IS NULL OR SectionCode='0'")
                End If

                'DataRow配列に詰める
                If ((Not dr Is Nothing) AndAlso (0 < dr.Length)) Then
                    ' An empty selection leaves goodsDR as Nothing rather than an empty array, and
                    ' the result code is still 0.
                    goodsDR = dr
                End If

                GetGoodsInfoBySectionCodeCapacity = 0
            Catch ex As Exception
                GetGoodsInfoBySectionCodeCapacity = 12554
                'ログ書き込み
                MyLog.WriteLog(GetGoodsInfoBySectionCodeCapacity & ":" & ex.Message, MyLog.LogType.FUNC)
            End Try
        End SyncLock
    End Function
#End Region
End Class
