' Reads and writes the goods master and the easy-registration goods table, both held in shared
' in-memory DataSets, and pushes edits back through their OLE DB data adapters. Every method takes
' the shared syncObject lock and does its work only when objFlg is 0 and its DataSet exists;
' otherwise it returns a nonzero status. SearchGoodsInfoByGoodsName filters GoodsMaster rows by
' name, section, capacity, tax setting and deletion state. GetEmptyMinGoodsCode finds the lowest
' GoodsMaster code at or above a given one that no row uses, without reserving it. AddGoodsInfo
' inserts or updates a GoodsMaster row by goods code after checking that its JAN codes are not
' used by another active product. The PutEasyRegGoodsInfo overloads edit or add easy-registration
' rows, with new codes allocated downward below EASYREGISTERD_CODE.
Imports System.Data.OleDb

''' <summary>
''' データベース制御クラス
''' </summary>
Partial Public Class DB

#Region "データ移行関連"
#Region "商品マスタ関連"

    ''' <summary>
    ''' 商品マスタの検索(商品名検索)
    ''' </summary>
    ''' <param name="sectionCode">部門コード</param>
    ''' <param name="capacity">容量</param>
    ''' <param name="goodsName">商品名</param>
    ''' <param name="dataRow">データ行</param>
    ''' <param name="deleteSearchFlag">Trueの場合、削除フラグを条件に含めない。Falseの場合、削除フラグを条件に含める。</param>
    ''' <param name="taxConfigFlag">消費税設定フラグ</param>
    ''' <returns>0:正常終了、0以外:エラー終了</returns>
    Public Shared Function SearchGoodsInfoByGoodsName(ByVal sectionCode As Integer, _
                                      ByVal capacity As Double, _
                                      ByVal goodsName As String, _
                                      ByVal deleteSearchFlag As Boolean, _
                                      ByVal taxConfigFlag As Integer, _
                                      ByRef dataRow() As DataRow _
                                      ) As Integer 'PC
        ' All DataSet access in this class goes through the same syncObject lock, so a search
        ' cannot see a table that AddGoodsInfo or Update is changing halfway.
        SyncLock syncObject

            ' -1 is what the caller gets when objFlg is not 0 or the DataSet is missing. dataRow
            ' is cleared first, so the caller never keeps an array from an earlier call.
            SearchGoodsInfoByGoodsName = -1
            dataRow = Nothing
            Dim sql As String = ""

            If objFlg = 0 Then
                ' When the DataSet is missing, this call only runs reopenDB and still returns -1;
                ' the search is not repeated here.
                If Not _goodsDataSet Is Nothing Then
                    Try
                        Dim drsC() As DataRow = Nothing
                        ' A taxConfigFlag of 0 or less skips every Select, so the method returns 0
                        ' with dataRow still Nothing, the same result as a search that found no
                        ' rows.
                        If taxConfigFlag > 0 Then
                            sql = ""
                            ' Flags 1 to 15 act as bits: 1 admits TaxConfig '0', 2 admits '2' or
                            ' NULL, and 4 admits '1'. Flag 8 on its own admits only NULL, and it
                            ' is ignored when combined with the other bits. Example: 6 = 2 + 4
                            ' gives '1', '2' or NULL, and 14 gives the same set.
                            If taxConfigFlag = 8 Then
                                sql = " AND (TaxConfig IS NULL)"
                            ElseIf taxConfigFlag = 7 Or taxConfigFlag = 15 Then
                                sql = " AND (TaxConfig='0' OR TaxConfig='1' OR TaxConfig='2' OR TaxConfig IS NULL)"
                            ElseIf taxConfigFlag = 6 Or taxConfigFlag = 14 Then
                                sql = " AND (TaxConfig='1' OR TaxConfig='2' OR TaxConfig IS NULL)"
                            ElseIf taxConfigFlag = 5 Or taxConfigFlag = 13 Then
                                sql = " AND (TaxConfig='0' OR TaxConfig='1')"
                            ElseIf taxConfigFlag = 4 Or taxConfigFlag = 12 Then
                                sql = " AND TaxConfig='1'"
                            ElseIf taxConfigFlag = 3 Or taxConfigFlag = 11 Then
                                sql = " AND (TaxConfig='0' OR TaxConfig='2' OR TaxConfig IS NULL)"
                            ElseIf taxConfigFlag = 2 Or taxConfigFlag = 10 Then
                                sql = " AND (TaxConfig='2' OR TaxConfig IS NULL)"
                            ElseIf taxConfigFlag = 1 Or taxConfigFlag = 9 Then
                                sql = " AND TaxConfig='0'"
                            Else
                                ' Reached only for flags above 15. It keeps rows whose TaxConfig
                                ' is set to something other than '0', '1' or '2'.
                                sql = " AND (TaxConfig<>'0' AND TaxConfig<>'1' AND TaxConfig<>'2' AND TaxConfig IS NOT NULL)"
                            End If

                            ' The branch depends on which of sectionCode and capacity are
                            ' positive. A criterion that is fixed is left out of the sort order,
                            ' so rows come back ordered by whichever of SectionCode, Capacity and
                            ' GoodsCode can still vary.
                            If sectionCode > 0 AndAlso _
                            capacity > 0 Then
                                'SALE
                                If Not goodsName Is Nothing AndAlso _
                                goodsName.Length > 0 AndAlso goodsName <> "" Then
                                    ' When deleteSearchFlag is False, rows with a DeletedDay are
                                    ' excluded. The tax clause in sql begins with AND, so it is
                                    ' appended at the top level of the expression in both forms.
                                    If deleteSearchFlag = False Then
                                        ' goodsName is inserted unchanged as the LIKE pattern, so
                                        ' any wildcard has to come from the caller.
                                        drsC = _goodsDataSet.Tables("GoodsMaster").Select( _
                                        "(GoodsName LIKE '" & goodsName & "'" & _
                                        " AND SectionCode='" & CStr(sectionCode) & "'" & _
                                        " AND Capacity='" & CStr(capacity) & "')" & _
                                        " AND (DeletedDay IS NULL)" & sql, "GoodsCode ASC")
                                    Else
                                        drsC = _goodsDataSet.Tables("GoodsMaster").Select( _
                                        "GoodsName LIKE '" & goodsName & "'" & _
                                        " AND SectionCode='" & CStr(sectionCode) & "'" & _
                                        " AND Capacity='" & CStr(capacity) & "'" & sql, "GoodsCode ASC")
                                    End If
                                Else
                                    If deleteSearchFlag = False Then
                                        drsC = _goodsDataSet.Tables("GoodsMaster").Select( _
                                        "(SectionCode='" & CStr(sectionCode) & "'" & _
                                        " AND Capacity='" & CStr(capacity) & "')" & _
                                        " AND (DeletedDay IS NULL)" & sql, "GoodsCode ASC")
                                    Else
                                        drsC = _goodsDataSet.Tables("GoodsMaster").Select( _
                                        "SectionCode='" & CStr(sectionCode) & "'" & _
                                        " AND Capacity='" & CStr(capacity) & "'" & sql, "GoodsCode ASC")
                                    End If
                                End If
                            ElseIf sectionCode > 0 Then
                                'SALE
                                If Not goodsName Is Nothing AndAlso _
                                goodsName.Length > 0 AndAlso goodsName <> "" Then
                                    ' Section-only search: results are sorted by Capacity and then
                                    ' GoodsCode.
                                    If deleteSearchFlag = False Then
                                        drsC = _goodsDataSet.Tables("GoodsMaster").Select( _
                                        "(GoodsName LIKE '" & goodsName & "'" & _
                                        " AND SectionCode='" & CStr(sectionCode) & "')" & _
                                        " AND (DeletedDay IS NULL)" & sql, "Capacity ASC, GoodsCode ASC")
                                    Else
                                        drsC = _goodsDataSet.Tables("GoodsMaster").Select( _
                                        "GoodsName LIKE '" & goodsName & "'" & _
                                        " AND SectionCode='" & CStr(sectionCode) & "'" & sql, "Capacity ASC, GoodsCode ASC")
                                    End If
                                Else
                                    If deleteSearchFlag = False Then
                                        drsC = _goodsDataSet.Tables("GoodsMaster").Select( _
                                        "(SectionCode='" & CStr(sectionCode) & "')" & _
                                        " AND (DeletedDay IS NULL)" & sql, "Capacity ASC, GoodsCode ASC")
                                    Else
                                        drsC = _goodsDataSet.Tables("GoodsMaster").Select( _
                                        "SectionCode='" & CStr(sectionCode) & "'" & sql, "Capacity ASC, GoodsCode ASC")
                                    End If
                                End If
                            ElseIf capacity > 0 Then
                                'SALE 
                                If Not goodsName Is Nothing AndAlso _
                                goodsName.Length > 0 AndAlso goodsName <> "" Then
                                    ' Capacity-only search: results are sorted by SectionCode and
                                    ' then GoodsCode.
                                    If deleteSearchFlag = False Then
                                        drsC = _goodsDataSet.Tables("GoodsMaster").Select( _
                                        "(GoodsName LIKE '" & goodsName & "'" & _
                                        " AND Capacity='" & CStr(capacity) & "')" & _
                                        " AND (DeletedDay IS NULL)" & sql, "SectionCode ASC, GoodsCode ASC")
                                    Else
                                        drsC = _goodsDataSet.Tables("GoodsMaster").Select( _
                                        "GoodsName LIKE '" & goodsName & "'" & _
                                        " AND Capacity='" & CStr(capacity) & "'" & sql, "SectionCode ASC, GoodsCode ASC")
                                    End If
                                Else
                                    If deleteSearchFlag = False Then
                                        drsC = _goodsDataSet.Tables("GoodsMaster").Select( _
                                        "(Capacity='" & CStr(capacity) & "')" & _
                                        " AND (DeletedDay IS NULL)" & sql, "SectionCode ASC, GoodsCode ASC")
                                    Else
                                        drsC = _goodsDataSet.Tables("GoodsMaster").Select( _
                                        "Capacity='" & CStr(capacity) & "'" & sql, "SectionCode ASC, GoodsCode ASC")
                                    End If
                                End If
                            Else
                                'SALE 
                                If deleteSearchFlag = False Then
                                    ' With neither section nor capacity given, the name filter is
                                    ' applied whatever goodsName holds, and no sort order is
                                    ' passed, so rows come back in the table's own order.
                                    drsC = _goodsDataSet.Tables("GoodsMaster").Select( _
                                    "(GoodsName LIKE '" & goodsName & "')" & _
                                    " AND (DeletedDay IS NULL)" & sql)
                                Else
                                    drsC = _goodsDataSet.Tables("GoodsMaster").Select( _
                                    "GoodsName LIKE '" & goodsName & "'" & sql)
                                End If
                            End If
                        End If

                        ' An empty match leaves dataRow as Nothing while the return is still 0, so
                        ' callers must test dataRow rather than the status.
                        If Not drsC Is Nothing AndAlso _
drsC.Length > 0 Then
                            dataRow = drsC
                        End If

                        SearchGoodsInfoByGoodsName = 0
                    Catch exp As Exception
                        ' Any exception from building or running the filter ends here; dataRow
                        ' stays Nothing.
                        SearchGoodsInfoByGoodsName = 12555
                        MyLog.WriteLog(SearchGoodsInfoByGoodsName & ":" & exp.Message, MyLog.LogType.WairningStatus)
                    End Try
                Else
                    reopenDB()
                End If
            End If

        End SyncLock
    End Function

    ''' <summary>
    ''' 商品マスタに登録する商品コードを決定する
    ''' </summary>
    ''' <param name="goodsCode">入力した商品コードの最小値がセットされて渡され、決定された商品コードがセットされて返る</param>
    ''' <returns>0:正常終了、0以外:エラー終了</returns>
    Public Shared Function GetEmptyMinGoodsCode(ByRef goodsCode As Double) As Integer 'ACCESS
        ' The same lock as the other methods is needed, so the table cannot gain a row between the
        ' Select and the walk below.
        SyncLock syncObject

            ' -1 leaves goodsCode unchanged. Unlike the search, this method does not call reopenDB
            ' when the DataSet is missing.
            GetEmptyMinGoodsCode = -1

            If objFlg = 0 Then
                If Not _goodsDataSet Is Nothing Then
                    Try
                        Dim drsC() As DataRow = Nothing

                        ' There is no DeletedDay condition here, so codes of deleted rows also
                        ' count as taken.
                        drsC = _goodsDataSet.Tables("GoodsMaster").Select( _
                        "GoodsCode>='" & CStr(goodsCode) & "'", "GoodsCode ASC")

                        If Not drsC Is Nothing AndAlso _
                        drsC.Length > 0 Then
                            Dim offset As Integer = 0
                            ' The walk runs over codes in ascending order, raising the candidate
                            ' past each code it meets. Example: starting at 100 with rows 100, 101
                            ' and 103, the candidate becomes 101, then 102, and the loop stops at
                            ' 103 because 102 < 103. The result is 102. Duplicate codes leave the
                            ' candidate unchanged.
                            For offset = 0 To drsC.Length - 1
                                If goodsCode < CDbl(drsC(offset).Item("GoodsCode")) Then
                                    Exit For
                                Else
                                    goodsCode = CDbl(drsC(offset).Item("GoodsCode")) + 1
                                End If
                            Next
                        End If

                        ' Nothing is written, so the returned code stays free only until some row
                        ' is added with it.
                        GetEmptyMinGoodsCode = 0
                    Catch exp As Exception
                        ' On an exception, goodsCode may already have been advanced partway
                        ' through the walk.
                        GetEmptyMinGoodsCode = 12556
                        MyLog.WriteLog(CStr(GetEmptyMinGoodsCode) & ":" & exp.Message, MyLog.LogType.WairningStatus)
                    End Try
                End If
            End If

        End SyncLock
    End Function

    ''' <summary>
    ''' 商品情報を登録
    ''' </summary>
    ''' <param name="goodsCode">商品コード</param>
    ''' <param name="goodsName">商品名</param>
    ''' <param name="goodsNameKana">商品名カナ</param>
    ''' <param name="goodsPrice">売価単価</param>
    ''' <param name="casePrice">ケース売価単価</param>
    ''' <param name="memberGoodsPrice">会員単価</param>
    ''' <param name="memberCasePrice">ケース会員単価</param>
    ''' <param name="mailMemberGoodsPrice">メール会員単価</param>
    ''' <param name="mailMemberCasePrice">メールケース会員単価</param>
    ''' <param name="janCode">JANコード1</param>
    ''' <param name="janCode2">JANコード2</param>
    ''' <param name="janCode3">JANコード3</param>
    ''' <param name="sectionCode">部門コード</param>
    ''' <param name="liquorSectionCode">酒類部門コード</param>
    ''' <param name="taxConfig">消費税設定(0:非課税、1:外税、2:内税)</param>
    ''' <param name="pointType">ポイント区分(1:ポイント非対象、非該当:ポイント対象)</param>
    ''' <param name="discountType">割引可否区分(1:不可、非該当:可)</param>
    ''' <param name="capacity">容量/単位</param>
    ''' <param name="caseAmount">ケース入数</param>
    ''' <param name="alchol">アルコール度数</param>
    ''' <param name="costPrice">原単価</param>
    ''' <param name="costPrice2">原単価(商品データから)</param>
    ''' <param name="costCasePrice">ケース原単価</param>
    ''' <param name="costCasePrice2">ケース原単価(商品データから)</param>
    ''' <param name="costPriceTaxConfig">原単価消費税設定(0:非課税、1:外税、2:内税)</param>
    ''' <param name="makerCode">メーカーコード</param>
    ''' <param name="supplierCode">仕入先コード</param>
    ''' <param name="supplierGoodsCode">仕入先商品コード</param>
    ''' <param name="caption">キャプション</param>
    ''' <param name="setType">登録管理商品区分</param>
    ''' <param name="goodsType">商品区分</param>
    ''' <param name="flag">登録状態(0未満:既存データの単価・消費税設定も更新する、1以上:既存データの単価・消費税設定は更新しない)</param>
    ''' <param name="doublePLUGoodsCode">JANコードが重複した商品の商品コード</param>
    ''' <returns>0:正常終了、0以外:エラー終了</returns>
    ''' <remarks>既に登録されている場合は、商品コードに該当する商品情報を更新する</remarks>
    Public Overloads Shared Function AddGoodsInfo(ByVal goodsCode As Double, _
                                   ByVal goodsName As String, _
                                   ByVal goodsNameKana As String, _
                                   ByVal goodsPrice As Double, _
                                   ByVal casePrice As Double, _
                                   ByVal memberGoodsPrice As Double, _
                                   ByVal memberCasePrice As Double, _
                                   ByVal mailMemberGoodsPrice As Double, _
                                   ByVal mailMemberCasePrice As Double, _
                                   ByVal janCode As Double, _
                                   ByVal janCode2 As Double, _
                                   ByVal janCode3 As Double, _
                                   ByVal sectionCode As Double, _
                                   ByVal liquorSectionCode As Integer, _
                                   ByVal taxConfig As Integer, _
                                   ByVal pointType As Integer, _
                                   ByVal discountType As Integer, _
                                   ByVal capacity As Double, _
                                   ByVal caseAmount As Integer, _
                                   ByVal alchol As Double, _
                                   ByVal costPrice As Double, _
                                   ByVal costPrice2 As Double, _
                                   ByVal costCasePrice As Double, _
                                   ByVal costCasePrice2 As Double, _
                                   ByVal costPriceTaxConfig As Integer, _
                                   ByVal makerCode As Integer, _
                                   ByVal supplierCode As Integer, _
                                   ByVal supplierGoodsCode As String, _
                                   ByVal caption As String, _
                                   ByVal setType As Integer, _
                                   ByVal goodsType As Integer, _
                                   ByVal flag As Integer, _
                                   ByRef doublePLUGoodsCode As Double _
                                   ) As Integer

        ' Status codes: 0 means written, 2 means objFlg not 0, 3 means no DataSet, 4 or 5 means an
        ' exception, 6 means goodsCode ≤ 0, 11 to 13 mean a JAN conflict with no row for this
        ' code, and 21 to 23 mean a JAN conflict when updating an existing row.
        SyncLock syncObject

            ' -1 survives only if none of the branches below sets a code.
            AddGoodsInfo = -1

            If objFlg = 0 Then
                If Not _goodsDataSet Is Nothing Then
                    Try
                        ' One timestamp is taken so that RegisteredDay or ModifiedDay matches for
                        ' the whole call.
                        Dim registerDate As Date = Now

                        ' A goodsCode of 0 or less returns 6 before any lookup is done.
                        If goodsCode > 0 Then
                            'データ行
                            Dim dRow As DataRow = Nothing
                            'データ行の状態
                            ' 1:新規データ行(作成)、2:更新(既存)
                            Dim dRowStatus As Integer = 0

                            ' drsG matches rows by code whether or not they are deleted. The three
                            ' JAN lookups each check all three JAN columns, but only among rows
                            ' with no DeletedDay.
                            Dim drsG() As DataRow = Nothing
                            Dim drsJ() As DataRow = Nothing
                            Dim drsJ2() As DataRow = Nothing
                            Dim drsJ3() As DataRow = Nothing

                            'SQL1の作成
                            '商品情報
                            '引数の商品コードから"商品コード=引数の商品コード"を抽出する
                            drsG = _goodsDataSet.Tables("GoodsMaster").Select( _
                            "GoodsCode='" & CStr(goodsCode) & "'")

                            'SQL2の作成
                            '引数のJANコード
                            '引数のJANコードから"JANコード1=引数のJANコード"					
                            '、"JANコード2=引数のJANコード"、"JANコード3=引数のJANコード"を抽出する
                            drsJ = _goodsDataSet.Tables("GoodsMaster").Select( _
                            "(JanCode1='" & CStr(janCode) & "'" & _
                            " OR JanCode2='" & CStr(janCode) & "'" & _
                            " OR JanCode3='" & CStr(janCode) & "')" & _
                            " AND (DeletedDay IS NULL)")

                            '引数のJANコード2
                            '引数のJANコードから"JANコード1=引数のJANコード2"					
                            '、"JANコード2=引数のJANコード2"、"JANコード3=引数のJANコード2"を抽出する
                            drsJ2 = _goodsDataSet.Tables("GoodsMaster").Select( _
                            "(JanCode1='" & CStr(janCode2) & "'" & _
                            " OR JanCode2='" & CStr(janCode2) & "'" & _
                            " OR JanCode3='" & CStr(janCode2) & "')" & _
                            " AND (DeletedDay IS NULL)")

                            '引数のJANコード3
                            '引数のJANコードから"JANコード1=引数のJANコード3"					
                            '、"JANコード2=引数のJANコード3"、"JANコード3=引数のJANコード3"を抽出する
                            drsJ3 = _goodsDataSet.Tables("GoodsMaster").Select( _
                            "(JanCode1='" & CStr(janCode3) & "'" & _
                            " OR JanCode2='" & CStr(janCode3) & "'" & _
                            " OR JanCode3='" & CStr(janCode3) & "')" & _
                            " AND (DeletedDay IS NULL)")

                            ' An existing row for this code is updated only when none of its
                            ' positive JAN codes belongs to a different active product.
                            If Not drsG Is Nothing AndAlso _
                            drsG.Length > 0 Then
                                'データ行に取得した結果をセット
                                If janCode > 0 AndAlso _
                                Not drsJ Is Nothing AndAlso _
                                drsJ.Length > 0 Then
                                    ' The loop does not stop at the first conflict, so
                                    ' doublePLUGoodsCode ends up holding the last conflicting
                                    ' code. Rows whose GoodsCode is NULL, or equals goodsCode, are
                                    ' not conflicts.
                                    For goodsCodeOffset As Integer = 0 To drsJ.Length - 1
                                        If Not drsJ(goodsCodeOffset).Item("GoodsCode") Is DBNull.Value AndAlso _
                                        CDbl(drsJ(goodsCodeOffset).Item("GoodsCode")) <> goodsCode Then
                                            dRow = Nothing
                                            AddGoodsInfo = 21
                                            ' If the code text does not parse, TryParse sets
                                            ' doublePLUGoodsCode to 0.
                                            Double.TryParse(drsJ(goodsCodeOffset).Item("GoodsCode").ToString, doublePLUGoodsCode)
                                        End If
                                    Next
                                End If
                                ' JAN2 is checked only when JAN1 found no conflict, so only one
                                ' conflict code, 21, 22 or 23, is ever reported.
                                If AddGoodsInfo <> 21 AndAlso _
                                 janCode2 > 0 AndAlso _
                                Not drsJ2 Is Nothing AndAlso _
                                drsJ2.Length > 0 Then
                                    For goodsCodeOffset As Integer = 0 To drsJ2.Length - 1
                                        If Not drsJ2(goodsCodeOffset).Item("GoodsCode") Is DBNull.Value AndAlso _
                                        CDbl(drsJ2(goodsCodeOffset).Item("GoodsCode")) <> goodsCode Then
                                            dRow = Nothing
                                            AddGoodsInfo = 22
                                            Double.TryParse(drsJ2(goodsCodeOffset).Item("GoodsCode").ToString, doublePLUGoodsCode)
                                        End If
                                    Next
                                End If
                                ' JAN3 is checked only when neither JAN1 nor JAN2 found a
                                ' conflict.
                                If AddGoodsInfo <> 21 Then
                                    If AddGoodsInfo <> 22 Then
                                        If janCode3 > 0 AndAlso _
                                           Not drsJ3 Is Nothing AndAlso _
                                           drsJ3.Length > 0 Then
                                            For goodsCodeOffset As Integer = 0 To drsJ3.Length - 1
                                                If Not drsJ3(goodsCodeOffset).Item("GoodsCode") Is DBNull.Value AndAlso _
                                                CDbl(drsJ3(goodsCodeOffset).Item("GoodsCode")) <> goodsCode Then
                                                    dRow = Nothing
                                                    AddGoodsInfo = 23
                                                    Double.TryParse(drsJ3(goodsCodeOffset).Item("GoodsCode").ToString, doublePLUGoodsCode)
                                                End If
                                            Next
                                        End If
                                    End If
                                End If

                                ' With no conflict, the first row with this code is updated,
                                ' including a deleted one, which the update below revives.
                                If AddGoodsInfo <> 21 AndAlso AddGoodsInfo <> 22 AndAlso AddGoodsInfo <> 23 Then
                                    dRowStatus = 2
                                    dRow = drsG(0)
                                End If
                            ElseIf janCode <> 0 AndAlso _
                            Not drsJ Is Nothing AndAlso _
                            drsJ.Length > 0 Then
                                ' No row has this code. Any nonzero JAN already used by an active
                                ' row blocks the insert, checked in the order JAN1, JAN2, JAN3,
                                ' and doublePLUGoodsCode gets the first matching row's code.
                                dRow = Nothing
                                AddGoodsInfo = 11
                                Double.TryParse(drsJ(0).Item("GoodsCode").ToString, doublePLUGoodsCode)

                            ElseIf janCode2 <> 0 AndAlso _
                          Not drsJ2 Is Nothing AndAlso _
                          drsJ2.Length > 0 Then
                                dRow = Nothing
                                AddGoodsInfo = 12
                                Double.TryParse(drsJ2(0).Item("GoodsCode").ToString, doublePLUGoodsCode)

                            ElseIf janCode3 <> 0 AndAlso _
                           Not drsJ3 Is Nothing AndAlso _
                           drsJ3.Length > 0 Then
                                dRow = Nothing
                                AddGoodsInfo = 13
                                Double.TryParse(drsJ3(0).Item("GoodsCode").ToString, doublePLUGoodsCode)
                            Else
                                '新規データ行(作成)
                                'データ行の状態
                                dRowStatus = 1
                                ' The new row joins the table at once as Added, so if a later step
                                ' throws, RejectChanges in the catch removes it again.
                                dRow = _goodsDataSet.Tables("GoodsMaster").NewRow
                                _goodsDataSet.Tables("GoodsMaster").Rows.Add(dRow)
                            End If

                            ' dRow is Nothing only after a conflict. The 11–13 or 21–23 code is
                            ' then returned with nothing written and no Update.
                            If Not dRow Is Nothing Then
                                If dRowStatus = 1 Then
                                    dRow.Item("GoodsCode") = goodsCode
                                    ' Dates are stored as the current culture's default date-time
                                    ' text.
                                    dRow.Item("RegisteredDay") = registerDate.ToString
                                ElseIf dRowStatus = 2 Then
                                    ' Clearing DeletedDay revives a row that had been deleted.
                                    dRow.Item("ModifiedDay") = registerDate.ToString
                                    '削除日時設定ヌル
                                    dRow.Item("DeletedDay") = DBNull.Value
                                End If
                                ' On an existing row, a flag of 1 or more leaves prices, cost
                                ' prices and tax settings as they were. A new row always gets
                                ' them.
                                If dRowStatus = 1 OrElse (dRowStatus = 2 AndAlso flag < 1) Then
                                    'データ行に値をセット
                                    dRow.Item("Price") = goodsPrice
                                    dRow.Item("CasePrice") = casePrice
                                    dRow.Item("MemberPrice") = memberGoodsPrice
                                    dRow.Item("MemberCasePrice") = memberCasePrice
                                    dRow.Item("MailMemberPrice") = mailMemberGoodsPrice
                                    dRow.Item("MailMemberCasePrice") = mailMemberCasePrice
                                    dRow.Item("CostPrice") = costPrice
                                    dRow.Item("CostPrice2") = costPrice2
                                    dRow.Item("CostCasePrice") = costCasePrice
                                    dRow.Item("CostCasePrice2") = costCasePrice2
                                    ' Any taxConfig other than 0, 1 or 2 is stored as NULL, which
                                    ' the search's flags 2 and 8 match.
                                    If taxConfig = 0 Or taxConfig = 1 Or taxConfig = 2 Then
                                        dRow.Item("TaxConfig") = taxConfig
                                    Else
                                        dRow.Item("TaxConfig") = DBNull.Value
                                    End If
                                    If costPriceTaxConfig = 0 Or costPriceTaxConfig = 1 Or costPriceTaxConfig = 2 Then
                                        ' One cost tax setting is written to both cost columns.
                                        dRow.Item("CostPriceTaxConfig") = costPriceTaxConfig
                                        dRow.Item("CostPrice2TaxConfig") = costPriceTaxConfig
                                    Else
                                        dRow.Item("CostPriceTaxConfig") = DBNull.Value
                                        dRow.Item("CostPrice2TaxConfig") = DBNull.Value
                                    End If
                                End If
                                ' From here on, fields are written for both new and existing rows,
                                ' whatever the flag is.
                                dRow.Item("GoodsName") = goodsName
                                dRow.Item("GoodsNameKana") = goodsNameKana
                                If janCode <> 0 Then
                                    ' ToString("0") stores the JAN as integer text without a
                                    ' decimal part, e.g. 123.0 becomes "123". A JAN of 0 is stored
                                    ' as NULL.
                                    dRow.Item("JANCode1") = janCode.ToString("0")
                                Else
                                    dRow.Item("JANCode1") = DBNull.Value
                                End If
                                If janCode2 <> 0 Then
                                    dRow.Item("JANCode2") = janCode2.ToString("0")
                                Else
                                    dRow.Item("JANCode2") = DBNull.Value
                                End If
                                If janCode3 <> 0 Then
                                    dRow.Item("JANCode3") = janCode3.ToString("0")
                                Else
                                    dRow.Item("JANCode3") = DBNull.Value
                                End If
                                dRow.Item("SectionCode") = sectionCode
                                dRow.Item("LiquorSectionCode") = liquorSectionCode
                                dRow.Item("Point") = pointType
                                dRow.Item("Discount") = discountType
                                dRow.Item("Capacity") = capacity
                                dRow.Item("CaseAmount") = caseAmount
                                dRow.Item("AlcoholByVolume") = alchol
                                dRow.Item("MakerCode") = makerCode
                                dRow.Item("SupplierCode") = supplierCode
                                dRow.Item("SupplierGoodsCode") = supplierGoodsCode
                                dRow.Item("Caption") = caption
                                dRow.Item("SetType") = setType
                                dRow.Item("GoodsType") = goodsType

                                '商品データの作成
                                Dim updateCommand As New OleDbCommandBuilder
                                ' Attaching the builder lets it generate INSERT and UPDATE
                                ' commands for the adapter from its select command.
                                updateCommand.DataAdapter = _goodsDataAdapter
                                ' Update sends every pending Added, Modified or Deleted row of
                                ' GoodsMaster, not only this one, and marks them unchanged after
                                ' success.
                                _goodsDataAdapter.Update(_goodsDataSet, "GoodsMaster")

                                ' 0 is returned only after Update has completed.
                                AddGoodsInfo = 0
                            End If
                        Else
                            ' Code 6 rejects goodsCode ≤ 0 without touching the table.
                            AddGoodsInfo = 6
                        End If
                    Catch exp As OleDbException
                        ' RejectChanges undoes every uncommitted change in GoodsMaster, including
                        ' a row added above. The log line carries the method's fixed number, with
                        ' the status in brackets.
                        AddGoodsInfo = 5
                        _goodsDataSet.Tables("GoodsMaster").RejectChanges()
                        MyLog.WriteLog(CStr(12557) & "(" & CStr(AddGoodsInfo) & "):" & exp.Message, MyLog.LogType.WairningStatus)
                    Catch exp As Exception
                        AddGoodsInfo = 4
                        _goodsDataSet.Tables("GoodsMaster").RejectChanges()
                        MyLog.WriteLog(CStr(12557) & "(" & CStr(AddGoodsInfo) & "):" & exp.Message, MyLog.LogType.WairningStatus)
                    Finally
                        '作業を終了
                    End Try
                Else
                    ' A missing DataSet is logged at normal level, and reopenDB is not called
                    ' here.
                    AddGoodsInfo = 3
                    MyLog.WriteLog(CStr(12557) & "(" & CStr(AddGoodsInfo) & "):", MyLog.LogType.NormalStatus)
                End If
            Else
                ' Code 2 means objFlg was not 0; nothing is logged.
                AddGoodsInfo = 2
            End If

        End SyncLock
    End Function
#End Region

#Region "簡易登録用マスタ関連"

    ''' <summary>
    ''' 簡易登録用マスタの設定
    ''' </summary>
    ''' <param name="goodsCode">商品コード</param>
    ''' <param name="janCode">JANコード</param>
    ''' <returns>0:正常終了、0以外:エラー終了</returns>
    Public Overloads Shared Function PutEasyRegGoodsInfo(ByVal goodsCode As Double, _
                                               ByVal janCode As Double _
                                               ) As Integer
        ' This overload moves an existing easy-registration entry, found by its JAN, to a new
        ' goods code; it never creates a row.
        SyncLock syncObject

            PutEasyRegGoodsInfo = -1

            If objFlg = 0 Then
                If Not _easyRegGoodsCodeDataSet Is Nothing Then
                    Try
                        Dim registerDate As Date = Now
                        '更新行データ
                        Dim regGoodsRow As DataRow = Nothing
                        '更新データ
                        If goodsCode > 0 Then

                            Dim drsP() As DataRow = Nothing

                            '引数のJANコードから"JANコード1=引数のJANコード"を抽出する
                            regGoodsRow = Nothing
                            ' Only the JanCode1 column is searched, deleted rows included, and
                            ' only the first match is changed.
                            drsP = _easyRegGoodsCodeDataSet.Tables("EasyRegGoodsCodeMaster").Select( _
                                "JanCode1='" & CStr(janCode) & "'")

                            'データ行に取得した結果をセット

                            If Not drsP Is Nothing AndAlso _
                               drsP.Length > 0 Then
                                '参照して該当するデータがある場合は、
                                regGoodsRow = drsP(0)
                                ' Only GoodsCode and the date columns change; price, name and tax
                                ' stay as stored.
                                regGoodsRow.Item("GoodsCode") = goodsCode
                                regGoodsRow.Item("ModifiedDay") = registerDate.ToString
                                '削除日時設定ヌル
                                regGoodsRow.Item("DeletedDay") = DBNull.Value


                                '更新
                                Dim updateCommand As New OleDbCommandBuilder
                                updateCommand.DataAdapter = _easyRegGoodsCodeDataAdapter
                                ' Update sends every pending change of EasyRegGoodsCodeMaster, not
                                ' only this row.
                                updateCommand.DataAdapter.Update(_easyRegGoodsCodeDataSet, "EasyRegGoodsCodeMaster")
                                PutEasyRegGoodsInfo = 0
                            Else
                                ' Code 7 means no row carries this JAN; the table is left
                                ' unchanged.
                                PutEasyRegGoodsInfo = 7
                            End If

                        Else
                            ' Code 6 rejects goodsCode ≤ 0 before any lookup.
                            PutEasyRegGoodsInfo = 6
                        End If

                    Catch exp As OleDbException
                        ' These catch blocks only log, so the edited row keeps its pending changes
                        ' in the DataSet, and the next successful Update on this table sends them.
                        PutEasyRegGoodsInfo = 5
                        MyLog.WriteLog(CStr(12814) & ":" & exp.Message, MyLog.LogType.WairningStatus)
                    Catch exp As Exception
                        PutEasyRegGoodsInfo = 4
                        MyLog.WriteLog(CStr(12814) & ":" & exp.Message, MyLog.LogType.WairningStatus)
                    Finally
                    End Try
                Else
                    ' Code 3 means the easy-registration DataSet is missing.
                    PutEasyRegGoodsInfo = 3
                End If

            Else
                ' Code 2 means objFlg was not 0.
                PutEasyRegGoodsInfo = 2
            End If
        End SyncLock
    End Function

    ''' <summary>
    ''' 簡易登録用マスタの設定
    ''' </summary>
    ''' <param name="goodsCode">商品コード</param>
    ''' <param name="goodsName">商品名</param>
    ''' <param name="goodsPrice">売価単価</param>
    ''' <param name="goodsCasePrice">ケース売価単価</param>
    ''' <param name="janCode">JANコード1</param>
    ''' <param name="sectionCode">部門コード</param>
    ''' <param name="taxConfig">課税設定(0:非課税、1:外税、2:内税)</param>
    ''' <returns>0:正常終了、0以外:エラー終了</returns>
    Public Overloads Shared Function PutEasyRegGoodsInfo(ByVal goodsCode As Double, _
                                               ByVal goodsName As String, _
                                               ByVal goodsPrice As Double, _
                                               ByVal goodsCasePrice As Double, _
                                               ByVal janCode As Double, _
                                               ByVal sectionCode As Double, _
                                               ByVal taxConfig As Integer _
                                               ) As Integer 'ACCESS
        ' This overload adds or edits an easy-registration row. A positive goodsCode selects the
        ' row by code; a negative one selects by JAN, and a new code is allocated when no row has
        ' that JAN.
        SyncLock syncObject

            PutEasyRegGoodsInfo = -1

            If objFlg = 0 Then
                If Not _easyRegGoodsCodeDataSet Is Nothing Then
                    Try
                        Dim registerDate As Date = Now
                        '更新行データ
                        Dim regGoodsRow As DataRow = Nothing
                        ' When goodsCode is 0, neither lookup runs, no row is created, and the
                        ' method returns -1 with nothing written.
                        Dim goodsRow() As DataRow = Nothing

                        'SQL
                        '商品情報
                        If goodsCode > 0 Then
                            '引数の商品コードが0より大きい場合は、引数の
                            '商品コードから"商品コード=引数の商品コード"を
                            '抽出する 
                            goodsRow = _easyRegGoodsCodeDataSet.Tables("EasyRegGoodsCodeMaster").Select( _
                            "GoodsCode='" & CStr(goodsCode) & "'")
                        ElseIf goodsCode < 0 Then
                            '商品コードが0より小さい場合は、引数の
                            'JANコードから"JANコード1=引数のJANコード"を
                            '抽出する 
                            goodsRow = _easyRegGoodsCodeDataSet.Tables("EasyRegGoodsCodeMaster").Select( _
                            "JanCode1='" & CStr(janCode) & "'")
                            '結果から該当するデータがない場合
                            If goodsRow Is Nothing OrElse _
                            goodsRow.Length = 0 Then

                                ' New codes grow downward: the candidate starts just below
                                ' EASYREGISTERD_CODE.
                                goodsCode = EASYREGISTERD_CODE - 1

                                Dim regGoodsRows() As DataRow = _easyRegGoodsCodeDataSet.Tables("EasyRegGoodsCodeMaster").Select( _
                                     "GoodsCode<'" & EASYREGISTERD_CODE & "'", "GoodsCode DESC")
                                If Not regGoodsRows Is Nothing AndAlso _
                                regGoodsRows.Length > 0 Then
                                    Dim i As Integer
                                    ' The walk runs over codes in descending order, lowering the
                                    ' candidate below each code it meets. Example: with rows at
                                    ' E-1, E-2 and E-4, where E is EASYREGISTERD_CODE, the
                                    ' candidate goes E-1, E-2, E-3, and the loop stops because E-3
                                    ' > E-4. The result is E-3.
                                    For i = 0 To regGoodsRows.Length - 1
                                        If goodsCode > CDbl(regGoodsRows(i).Item("GoodsCode")) Then
                                            Exit For
                                        Else
                                            goodsCode = CDbl(regGoodsRows(i).Item("GoodsCode")) - 1
                                        End If
                                    Next
                                Else
                                    ' No row lies below the constant, so the starting candidate is
                                    ' kept.
                                    goodsCode = EASYREGISTERD_CODE - 1
                                End If
                            End If
                        End If

                        ' A matched row keeps its own GoodsCode; the method's goodsCode, possibly
                        ' negative, is not written to it.
                        If Not goodsRow Is Nothing AndAlso _
                        goodsRow.Length > 0 Then
                            '参照して該当するデータがある場合は、
                            regGoodsRow = goodsRow(0)
                            regGoodsRow.Item("ModifiedDay") = registerDate.ToString
                            '削除日時設定ヌル
                            regGoodsRow.Item("DeletedDay") = DBNull.Value
                        Else
                            '参照して該当するデータがない、かつ、商品コードが0以外の場合は、
                            '新規にデータ行を作成する
                            If goodsCode <> 0 Then
                                ' A new row is created when nothing matched: with the caller's
                                ' positive code, or with the allocated code when the caller passed
                                ' a negative one. It is added to the table before its fields are
                                ' set.
                                regGoodsRow = _easyRegGoodsCodeDataSet.Tables("EasyRegGoodsCodeMaster").NewRow
                                _easyRegGoodsCodeDataSet.Tables("EasyRegGoodsCodeMaster").Rows.Add(regGoodsRow)
                                regGoodsRow.Item("GoodsCode") = goodsCode
                                regGoodsRow.Item("RegisteredDay") = registerDate.ToString
                            End If
                        End If

                        ' Fields are written only when a row was found or created. A zero price or
                        ' case price leaves the stored value unchanged, while GoodsName is always
                        ' overwritten.
                        If Not regGoodsRow Is Nothing Then
                            ' 売価(0以外の場合)をデータテーブルにセット
                            If goodsPrice <> 0 Then regGoodsRow.Item("Price") = goodsPrice
                            ' ケース売価(0以外の場合)をデータテーブルにセット
                            If goodsCasePrice <> 0 Then regGoodsRow.Item("CasePrice") = goodsCasePrice
                            ' 商品名をデータテーブルにセット
                            regGoodsRow.Item("GoodsName") = goodsName
                            ' JANコード1(0以外の場合)をデータテーブルにセット
                            If janCode <> 0 Then
                                ' The JAN is stored as integer text, and 0 becomes NULL.
                                regGoodsRow.Item("JANCode1") = janCode.ToString("0")
                            Else
                                regGoodsRow.Item("JANCode1") = DBNull.Value
                            End If
                            ' 部門コードをデータテーブルにセット
                            regGoodsRow.Item("SectionCode") = sectionCode
                            ' 消費税設定(0、1、2の場合)をデータテーブルにセット
                            If taxConfig = 0 Or taxConfig = 1 Or taxConfig = 2 Then
                                ' A tax setting outside 0, 1 and 2 is stored as NULL.
                                regGoodsRow.Item("TaxConfig") = taxConfig
                            Else
                                regGoodsRow.Item("TaxConfig") = DBNull.Value
                            End If

                            '更新
                            Dim updateCommand As New OleDbCommandBuilder
                            updateCommand.DataAdapter = _easyRegGoodsCodeDataAdapter
                            ' All pending changes in EasyRegGoodsCodeMaster are sent to the
                            ' database together.
                            updateCommand.DataAdapter.Update(_easyRegGoodsCodeDataSet, "EasyRegGoodsCodeMaster")
                            ' 0 is returned only after Update has completed.
                            PutEasyRegGoodsInfo = 0
                        End If
                    Catch exp As OleDbException
                        ' As in the other overload, there is no RejectChanges here, so a row added
                        ' or edited above stays pending in the DataSet.
                        PutEasyRegGoodsInfo = 5
                        MyLog.WriteLog(CStr(12814) & ":" & exp.Message, MyLog.LogType.WairningStatus)
                    Catch exp As Exception
                        PutEasyRegGoodsInfo = 4
                        MyLog.WriteLog(CStr(12814) & ":" & exp.Message, MyLog.LogType.WairningStatus)
                    Finally
                    End Try
                Else
                    ' Code 3 means the easy-registration DataSet is missing.
                    PutEasyRegGoodsInfo = 3
                End If
            Else
                ' Code 2 means objFlg was not 0.
                PutEasyRegGoodsInfo = 2
            End If

        End SyncLock
    End Function
#End Region
#End Region

End Class
