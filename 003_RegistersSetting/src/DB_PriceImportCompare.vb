' Loads goods, price and campaign masters from CSV files into shared data sets and writes them
' back through OLE DB adapters. It also corrects and cross-checks master data that is already
' loaded. AddTest3 merges goods rows and fills their piece, case and cost prices from the older
' price table. AddCampaign rebuilds campaign headers and their goods lines.
' CompareSpecialPriceWithOutStoreSlip checks each customer special price against the newest
' shipping slip line that GetLastOutStoreSlipPrice finds. Every method needs its shared data sets
' to be filled beforehand, and the last three also need objFlg to be 0 and serialize on
' syncObject, which the comparison re-enters when it calls the slip search.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb

Partial Public Class DB
#Region "単価データセットテスト用"
    '単価
    'Optionはデフォルト値を設定したいとき
    Public Shared Function AddTest3( _
           Optional ByVal filePath As String = ".\..\data\MAST.csv" _
            ) As Integer
        ' Returns 0 only after Update succeeds. It returns 1 when either data set is missing or on
        ' any exception, which is logged and whose pending GoodsMaster changes are discarded.
        Dim ret As Integer = 1

        ' Exit Try jumps past the rest of the block straight to Return, so a missing data set
        ' yields 1 without logging anything or touching any table.
        Try
            If _goodsDataSet Is Nothing Then
                Exit Try
            End If
            If _goodsPriceOldDataSet Is Nothing Then
                Exit Try
            End If

            ' Each element of contents is one CSV record held as an ArrayList of fields. Column 0
            ' is the goods code and the other fields are read by fixed position, up to column 14
            ' for every matched record and columns 15 and 16 for new ones, so a shorter record
            ' throws and ends the whole import.
            Dim contents As ArrayList = CSVFile.CSVToArrayList2(FileIO.ReadFileS(filePath))

            Dim i As Int32
            Dim j As Int32 = contents.Count
            ' One timestamp is taken before the loop and stamped as ModifiedDay on every existing
            ' row the file touches, so all updates in a run share it.
            Dim dt As Date = Now


            Dim goodsCode As Double = 0
            Dim janCode As Double = 0
            Dim goodsRow As DataRow
            For i = 0 To j - 1

                goodsCode = 0
                janCode = 0

                ' Records whose first field is not a positive number, such as a header line, are
                ' skipped entirely; Double.TryParse leaves 0 on failure, which fails the check.
                Double.TryParse(CType(contents(i), ArrayList)(0), goodsCode)
                If goodsCode > 0 Then
                    ' The filter quotes the numeric code and relies on DataColumn expression
                    ' conversion; Select skips deleted rows, and only the first match is used.
                    Dim goodsRows() As DataRow = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & goodsCode & "'")
                    'マスタ反映処理
                    If goodsRows IsNot Nothing AndAlso goodsRows.Length > 0 Then
                        '行あり
                        goodsRow = goodsRows(0)
                        ' Existing rows keep their RegisteredDay; only new rows take their dates
                        ' from columns 15 and 16.
                        goodsRow("ModifiedDay") = dt.ToString
                    Else
                        '行なし、新規
                        goodsRow = _goodsDataSet.Tables("GoodsMaster").NewRow
                        ' The new row is added to the table before its fields are set, so it is
                        ' already in the Added state and Update will insert it.
                        _goodsDataSet.Tables("GoodsMaster").Rows.Add(goodsRow)
                        goodsRow("GoodsCode") = goodsCode
                        goodsRow("RegisteredDay") = CDate(CType(contents(i), ArrayList)(15))
                        goodsRow("ModifiedDay") = CDate(CType(contents(i), ArrayList)(16))
                    End If
                    ' The remaining fields are overwritten for new and existing rows alike. CInt
                    ' and CDbl throw on empty or non-numeric fields, which aborts the run and
                    ' rejects all pending GoodsMaster changes.
                    goodsRow("SectionCode") = CInt(CType(contents(i), ArrayList)(1))
                    goodsRow("GoodsType") = CInt(CType(contents(i), ArrayList)(2))
                    goodsRow("Capacity") = CInt(CType(contents(i), ArrayList)(3))
                    goodsRow("SetType") = CInt(CType(contents(i), ArrayList)(5))
                    goodsRow("GoodsName") = CType(contents(i), ArrayList)(6).ToString
                    goodsRow("GoodsNameKana") = CType(contents(i), ArrayList)(10).ToString
                    goodsRow("CaseAmount") = CInt(CType(contents(i), ArrayList)(11))
                    goodsRow("MakerCode") = CDbl(CType(contents(i), ArrayList)(13))
                    ' JANCode1 is written only for a positive number, formatted with "#" so that,
                    ' for example, 12345.0 becomes "12345" with no decimal part; otherwise the
                    ' column is left as it was.
                    Double.TryParse(CType(contents(i), ArrayList)(14), janCode)
                    If janCode > 0 Then
                        goodsRow("JANCode1") = janCode.ToString("#")
                    End If

                    'バラ単価取得
                    Dim goodsPriceRows0() As DataRow = _goodsPriceOldDataSet.Tables("単価マスタ").Select("商品コード='" & goodsCode & "' AND " & _
                                                                                                        "本支店コード='1' AND " & _
                                                                                                        "キャンペーンコード='0' AND " & _
                                                                                                        "取引先コード='0' AND " & _
                                                                                                        "取引先区分='1'", _
                                                                                                        "更新日 DESC")
                    ' Both selling price queries sort by 更新日 descending, so element 0 is the
                    ' newest matching row for store 1 and for store 2 respectively.
                    Dim goodsPriceRows1() As DataRow = _goodsPriceOldDataSet.Tables("単価マスタ").Select("商品コード='" & goodsCode & "' AND " & _
                                                                                                        "本支店コード='2' AND " & _
                                                                                                        "キャンペーンコード='0' AND " & _
                                                                                                        "取引先コード='0' AND " & _
                                                                                                        "取引先区分='1'", _
                                                                                                        "更新日 DESC")
                    ' Store 1 supplies the master price when it has a row, and store 2 is used
                    ' only as a fallback; when neither has a row, Price, CasePrice and TaxConfig
                    ' stay unchanged.
                    If goodsPriceRows0 IsNot Nothing AndAlso goodsPriceRows0.Length > 0 Then
                        goodsRow("Price") = goodsPriceRows0(0)("バラ単価")
                        goodsRow("CasePrice") = goodsPriceRows0(0)("ケース単価")
                        goodsRow("TaxConfig") = goodsPriceRows0(0)("税区分")

                        '2店目のがあって1店目と異なっている場合書き込み(価格)
                        If goodsPriceRows1 IsNot Nothing AndAlso goodsPriceRows1.Length > 0 Then
                            ' A per-store price for store 2 is written only when both stores have
                            ' rows and their piece or case price differs. For example, store 1 at
                            ' 100/1200 and store 2 at 98/1200 calls PutGoodsStorePrice with 98 and
                            ' 1200.
                            If CDbl(goodsPriceRows0(0)("バラ単価")) <> CDbl(goodsPriceRows1(0)("バラ単価")) OrElse _
                               CDbl(goodsPriceRows0(0)("ケース単価")) <> CDbl(goodsPriceRows1(0)("ケース単価")) Then

                                '商品個別単価マスタを書き込み(2店のみ)
                                PutGoodsStorePrice(2, goodsCode, goodsPriceRows1(0)("バラ単価"), goodsPriceRows1(0)("ケース単価"), 0, 0, 0, 0)
                            End If
                        End If
                    Else
                        If goodsPriceRows1 IsNot Nothing AndAlso goodsPriceRows1.Length > 0 Then
                            goodsRow("Price") = goodsPriceRows1(0)("バラ単価")
                            goodsRow("CasePrice") = goodsPriceRows1(0)("ケース単価")
                            goodsRow("TaxConfig") = goodsPriceRows1(0)("税区分")
                        Else
                            '取得できなかった!
                        End If
                    End If


                    '原単価取得
                    Dim goodsPriceRows2() As DataRow = _goodsPriceOldDataSet.Tables("単価マスタ").Select("商品コード='" & goodsCode & "' AND " & _
                                                                                                        "本支店コード='1' AND " & _
                                                                                                        "キャンペーンコード='0' AND " & _
                                                                                                        "納品先コード='0' AND " & _
                                                                                                        "取引先区分='2'", _
                                                                                                        "更新日 DESC")

                    ' Cost price comes from the newest store 1 row with 取引先区分 2; with no match,
                    ' CostPrice and its tax setting keep their previous values.
                    If goodsPriceRows2 IsNot Nothing AndAlso goodsPriceRows2.Length > 0 Then
                        goodsRow("CostPrice") = goodsPriceRows2(0)("バラ単価")
                        goodsRow("CostPriceTaxConfig") = goodsPriceRows2(0)("税区分")
                    End If
                    '原単価2取得
                    Dim goodsPriceRows3() As DataRow = _goodsPriceOldDataSet.Tables("単価マスタ").Select("商品コード='" & goodsCode & "' AND " & _
                                                                                                        "本支店コード='1' AND " & _
                                                                                                        "キャンペーンコード='0' AND " & _
                                                                                                        "納品先コード='1' AND " & _
                                                                                                        "取引先区分='0'", _
                                                                                                        "更新日 DESC")
                    ' The second cost price follows the same rule, using 納品先コード 1 and 取引先区分 0.
                    If goodsPriceRows3 IsNot Nothing AndAlso goodsPriceRows3.Length > 0 Then
                        goodsRow("CostPrice2") = goodsPriceRows3(0)("バラ単価")
                        goodsRow("CostPrice2TaxConfig") = goodsPriceRows3(0)("税区分")
                    End If

                End If

                ' Progress is printed at indexes 0, 100, 200 and so on, counting all records,
                ' including skipped ones.
                If (i Mod 100 = 0) Then
                    Console.WriteLine("{0}", i)
                End If

            Next

            ' Attaching the command builder lets the adapter generate the INSERT and UPDATE
            ' statements for Added and Modified rows. A single Update after the loop writes the
            ' whole table, so nothing reaches the database until every record has been processed.
            Dim cb As New OleDbCommandBuilder
            cb.DataAdapter = _goodsDataAdapter
            _goodsDataAdapter.Update(_goodsDataSet, "GoodsMaster")
            ret = 0

        Catch ex0 As OleDbException
            ' RejectChanges reverts every pending GoodsMaster change of this run, including those
            ' from records processed before the failure; rows that Update had already written and
            ' accepted are not reverted.
            _goodsDataSet.Tables("GoodsMaster").RejectChanges()
            MyLog.WriteLog(ret & ":" & ex0.Message, MyLog.LogType.Error)
        Catch ex As Exception
            _goodsDataSet.Tables("GoodsMaster").RejectChanges()
            MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Error)
        Finally

        End Try
        Return ret

    End Function

#End Region

#Region "キャンペーンコードテストプレ"
    'キャンペーン

    Public Shared Function AddCampaign( _
           Optional ByVal filePath As String = ".\..\data\campaign.csv" _
            ) As Integer
        ' Returns 0 only after both Updates succeed. It returns 1 when the campaign data set is
        ' missing or on any exception, which is logged and whose pending changes are discarded.
        Dim ret As Integer = 1

        Try
            If _campaignDataSet Is Nothing Then
                Exit Try
            End If


            ' Records are either headers, marked by -99 in column 0, or detail lines with a
            ' positive goods code in column 0; anything else is ignored.
            Dim contents As ArrayList = CSVFile.CSVToArrayList2(FileIO.ReadFileS(filePath))

            Dim i As Int32
            Dim j As Int32 = contents.Count

            'ヘッダ
            Dim campaignCode As Double = 0
            Dim campaignRow As DataRow
            '明細
            Dim idx As Integer = 1
            Dim goodsCode As Double

            For i = 0 To j - 1

                ' Although goodsCode starts at -1, Double.TryParse sets it to 0 when column 0 is
                ' not a number, so such records fall into neither branch.
                goodsCode = -1
                Double.TryParse(CType(contents(i), ArrayList)(0), goodsCode)
                ' In a header, column 1 is the campaign code and columns 2 and 3 are the start and
                ' end of the period. Converting a non-numeric code to Double throws, which aborts
                ' the run and rejects its changes.
                If goodsCode = -99 Then
                    'ヘッダ
                    campaignCode = CType(contents(i), ArrayList)(1)

                    'キャンペーン割引ヘッダを取得
                    Dim campaignRows() As DataRow = _campaignDataSet.Tables("CampaignMaster").Select("CampaignCode='" & campaignCode.ToString & "'")
                    ' An existing header is updated in place; otherwise a new row is added before
                    ' its code is set, so Update inserts it.
                    If campaignRows IsNot Nothing AndAlso campaignRows.Length > 0 Then
                        'レコードあり
                        campaignRow = campaignRows(0)
                    Else
                        'レコードなし、新規
                        campaignRow = _campaignDataSet.Tables("CampaignMaster").NewRow
                        _campaignDataSet.Tables("CampaignMaster").Rows.Add(campaignRow)
                        campaignRow("CampaignCode") = campaignCode
                    End If
                    campaignRow("StartPeriod") = CDate(CType(contents(i), ArrayList)(2))
                    campaignRow("EndPeriod") = CDate(CType(contents(i), ArrayList)(3))

                    '一旦クリア(状態を変える)
                    'キャンペーン割引明細
                    Dim customerPriceRows() As DataRow = _campaignItemDataSet.Tables("CampaignGoods").Select("CampaignCode='" & campaignCode & "'")
                    If customerPriceRows IsNot Nothing AndAlso customerPriceRows.Length > 0 Then
                        'レコードあり(クリア（削除状態)
                        For row As Integer = 0 To customerPriceRows.Length - 1
                            customerPriceRows(row).Delete()
                        Next
                    End If

                ElseIf goodsCode > 0 Then
                    '明細

                    'キャンペーン割引明細
                    Dim customerPriceRows() As DataRow = _campaignItemDataSet.Tables("CampaignGoods").Select( _
                        "CampaignCode='" & campaignCode & "' AND " & _
                        "GoodsCode='" & goodsCode & "'")
                    Dim customerPriceRow As DataRow
                    ' Select skips the rows deleted at the header. A goods code that was already
                    ' in the old list therefore gets a new Added row while its old row stays
                    ' Deleted, and a goods code repeated within the same block reuses the row
                    ' added earlier.
                    If customerPriceRows IsNot Nothing AndAlso customerPriceRows.Length > 0 Then
                        'レコードあり
                        customerPriceRow = customerPriceRows(0)
                    Else
                        'レコードなし、新規
                        customerPriceRow = _campaignItemDataSet.Tables("CampaignGoods").NewRow
                        _campaignItemDataSet.Tables("CampaignGoods").Rows.Add(customerPriceRow)
                        ' Detail lines that come before any header are filed under campaign code
                        ' 0, the initial value of campaignCode.
                        customerPriceRow("CampaignCode") = campaignCode
                        customerPriceRow("GoodsCode") = CDbl(CType(contents(i), ArrayList)(0))
                    End If

                    ' Every detail line is stored for store 1, and its price comes from column 3
                    ' of the record.
                    customerPriceRow("StoreCode") = 1
                    customerPriceRow("Price") = CDbl(CType(contents(i), ArrayList)(3))
                    customerPriceRow("Idx") = idx
                    idx += 1

                End If
            Next

            Dim cb As New OleDbCommandBuilder

            'キャンペーン割引マスタ
            cb.DataAdapter = _campaignDataAdapter
            ' The header table is written first and the goods table second. If the second Update
            ' fails, the header rows already written stay in the database, and
            ' RejectCampaignChanges can only discard what is still pending.
            _campaignDataAdapter.Update(_campaignDataSet, "CampaignMaster")

            'キャンペーン割引商品マスタ
            cb.DataAdapter = _campaignItemDataAdapter
            _campaignItemDataAdapter.Update(_campaignItemDataSet, "CampaignGoods")

            ret = 0

        Catch ex0 As OleDbException
            RejectCampaignChanges()
            MyLog.WriteLog(ret & ":" & ex0.Message, MyLog.LogType.Error)
        Catch ex As Exception
            RejectCampaignChanges()
            MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Error)
        Finally


        End Try
        Return ret

    End Function

    ''' <summary>
    ''' Discards pending changes in both campaign tables. Each data set is checked for Nothing
    ''' because this runs from the exception handlers, where either one might be missing.
    ''' </summary>
    Private Shared Sub RejectCampaignChanges()
        If _campaignDataSet IsNot Nothing Then
            _campaignDataSet.Tables("CampaignMaster").RejectChanges()
        End If
        If _campaignItemDataSet IsNot Nothing Then
            _campaignItemDataSet.Tables("CampaignGoods").RejectChanges()
        End If
    End Sub

#End Region


#Region "マスタデータ補正"

    ''' <summary>
    ''' パッケージ商品の場合、SetTypeを2に変更する
    ''' </summary>
    Public Shared Function a20140319() As Integer
        ' -1 means nothing was done because objFlg was non-zero or a data set was missing; 0 means
        ' success, and 14356 means an exception that was logged.
        Dim ret As Integer = -1
        ' The lock on syncObject serializes this correction with the other synchronized methods,
        ' and a Return inside it still releases the lock.
        SyncLock syncObject

            If objFlg <> 0 Then
                Return ret
            End If

            If _goodsDataSet Is Nothing OrElse _goodsSetDataSet Is Nothing Then
                Return ret
            End If

            Try

                ' Select with no filter returns every current row of the set table; when that
                ' table is empty, nothing is written and 0 is still returned.
                Dim goodsSetRows() As DataRow = _goodsSetDataSet.Tables("GoodsSetMaster").Select()
                If goodsSetRows Is Nothing OrElse goodsSetRows.Length > 0 Then

                    Dim i As Int32
                    Dim goodsCode As Double = 0
                    Dim goodsRows() As DataRow
                    For i = 0 To goodsSetRows.Length - 1
                        goodsCode = 0
                        ' Rows with a null, unreadable or non-positive GoodsCode are passed over.
                        If goodsSetRows(i)("GoodsCode") IsNot System.DBNull.Value AndAlso Double.TryParse(goodsSetRows(i)("GoodsCode").ToString, goodsCode) AndAlso goodsCode > 0 Then
                            goodsRows = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & goodsCode & "'")
                            If goodsRows Is Nothing OrElse goodsRows.Length > 0 Then
                                ' SetType is compared as text, so rows already at 2 or 3 keep
                                ' their value and any other value, including null, becomes 2. Only
                                ' the first GoodsMaster row for each code is changed.
                                If goodsRows(0)("SetType").ToString <> "3" AndAlso goodsRows(0)("SetType").ToString <> "2" Then
                                    goodsRows(0)("SetType") = 2
                                End If
                            End If
                        End If
                    Next

                    ' Update runs once after the loop and writes every modified GoodsMaster row in
                    ' a single call.
                    Dim goodsCb As New OleDbCommandBuilder
                    goodsCb.DataAdapter = _goodsDataAdapter
                    goodsCb.DataAdapter.Update(_goodsDataSet, "GoodsMaster")
                End If

                ret = 0

            Catch ex As Exception
                ret = 14356
                MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Error)
            Finally

            End Try

        End SyncLock
        Return ret
    End Function

    ''' <summary>
    ''' 特別単価と出荷伝票の単価を比較する
    ''' </summary>
    ''' <param name="text">(IN/OUT)比較結果</param>
    Public Shared Function CompareSpecialPriceWithOutStoreSlip(ByRef text() As String) As Integer
        ' -1 means nothing was checked; 0 means the loop ended normally or was cancelled; 14356
        ' means an exception; a non-zero result from GetLastOutStoreSlipPrice is passed back as
        ' is.
        Dim ret As Integer = -1
        SyncLock syncObject

            If objFlg <> 0 Then
                Return ret
            End If

            If _customerPriceDataSet Is Nothing Then
                Return ret
            End If

            Try
                ' Only rows flagged special for the piece price, the case price or both are
                ' checked, with the flags compared as the string 'True'.
                Dim customerPriceRows() As DataRow = _customerPriceDataSet.Tables("CustomerPriceMaster").Select("Special='True' OR CaseSpecial='True'")
                Dim customerRow As DataRow = Nothing
                If customerPriceRows Is Nothing OrElse customerPriceRows.Length > 0 Then

                    Dim i As Int32
                    Dim goodsCode As Double = 0

                    Dim storecode As Int32 = 0
                    Dim customerCode As Int32 = 0
                    Dim special As Double = 0
                    Dim caseSpecial As Double = 0
                    Dim specialFlag As Boolean = False
                    Dim caseSpecialFlag As Boolean = False
                    Dim taxConfig As Int32 = 0

                    Dim ignoreCount As Int32 = 0
                    Dim notSpecialCount As Int32 = 0
                    Dim sameSpecialAndCaseSpecialCount As Int32 = 0
                    Dim nodataSpecialCount As Int32 = 0
                    Dim sameSpecialOrCaseSpecialCount As Int32 = 0
                    Dim notDiffCount As Int32 = 0
                    Dim errorCount As Int32 = 0

                    ' Each pass pumps the message queue so the progress form can redraw and its
                    ' cancel flag can be read. A cancel leaves the loop and still returns 0 with
                    ' the lines gathered so far.
                    For i = 0 To customerPriceRows.Length - 1

                        Application.DoEvents()
                        CalcForm.SetText((i + 1).ToString & "/" & customerPriceRows.Length.ToString)
                        Application.DoEvents()
                        If CalcForm.GetCancelFlag() Then Exit For

                        goodsCode = 0
                        ' Special prices are read from Price and CasePrice only when the matching
                        ' flag reads 'True'. An unreadable price parses to 0, and the record is
                        ' then ignored below.
                        If Double.TryParse(customerPriceRows(i)("GoodsCode").ToString, goodsCode) AndAlso goodsCode > 0 Then
                            Int32.TryParse(customerPriceRows(i)("StoreCode").ToString, storecode)
                            Int32.TryParse(customerPriceRows(i)("CustomerCode").ToString, customerCode)
                            If customerPriceRows(i)("Special").ToString = "True" Then
                                specialFlag = True
                                Double.TryParse(customerPriceRows(i)("Price").ToString, special)
                            Else
                                specialFlag = False
                                special = 0
                            End If
                            If customerPriceRows(i)("CaseSpecial").ToString = "True" Then
                                caseSpecialFlag = True
                                Double.TryParse(customerPriceRows(i)("CasePrice").ToString, caseSpecial)
                            Else
                                caseSpecialFlag = False
                                caseSpecial = 0
                            End If
                            Int32.TryParse(customerPriceRows(i)("TaxConfig").ToString, taxConfig)
                            '単価を求める
                            Dim commonSpecial As Double = 0
                            Dim commonCaseSpecial As Double = 0
                            ' Stays at Date.MinValue when GetLastOutStoreSlipPrice finds no matching
                            ' slip line, and it is printed as is.
                            Dim commonSpecialDate As Date = Nothing
                            Dim commonCaseSpecialDate As Date = Nothing
                            Dim commonSpecialCD As Double = 0
                            Dim commonCaseSpecialCD As Double = 0
                            ' A price that GetLastOutStoreSlipPrice leaves at 0 means no slip line was
                            ' found for that kind, and the checks below treat it that way.
                            Dim searchRet As Integer = GetLastOutStoreSlipPrice(storecode, customerCode, goodsCode, specialFlag, caseSpecialFlag, commonSpecial, commonCaseSpecial, commonSpecialDate, commonCaseSpecialDate, commonSpecialCD, commonCaseSpecialCD)
                            ' A failing slip search ends the whole comparison at once, without
                            ' setting text(0), and its error code becomes the result.
                            If searchRet <> 0 Then
                                Return searchRet
                            End If

                            ' Result codes are '=' when a flagged special price is 0, '-' when
                            ' neither flag is set, 'o' for a match and 'x' otherwise; only 'x'
                            ' raises errorCount.
                            Dim result As String = "x"
                            ' A zero special price causes the record to be ignored even when the
                            ' other kind has a valid price.
                            If (specialFlag AndAlso special = 0) OrElse (caseSpecialFlag AndAlso caseSpecial = 0) Then
                                '元単価(バラまたはケース)が0の場合は無視
                                result = "="
                                ignoreCount += 1
                            Else
                                If specialFlag = False AndAlso caseSpecialFlag = False Then
                                    '単価設定なしの場合は違うとみなす
                                    result = "-"
                                    notSpecialCount += 1
                                ElseIf specialFlag AndAlso special = commonSpecial AndAlso caseSpecialFlag AndAlso caseSpecial = commonCaseSpecial Then
                                    result = "o"
                                    sameSpecialAndCaseSpecialCount += 1
                                Else
                                    ' A missing slip price of 0 counts as agreeing here only when
                                    ' both flags are set. With special 100 and case 1200 against
                                    ' slip prices 0 and 1200, the piece side passes through
                                    ' commonSpecial = 0 and the record is counted in
                                    ' nodataSpecialCount.
                                    If specialFlag AndAlso ((commonSpecial = 0) OrElse (special = commonSpecial)) AndAlso caseSpecialFlag AndAlso ((commonCaseSpecial = 0) OrElse (caseSpecial = commonCaseSpecial)) Then
                                        result = "o"
                                        nodataSpecialCount += 1
                                    ElseIf ((specialFlag = False) OrElse (special = commonSpecial)) AndAlso ((caseSpecialFlag = False) OrElse (caseSpecial = commonCaseSpecial)) Then
                                        result = "o"
                                        sameSpecialOrCaseSpecialCount += 1
                                    ElseIf ((specialFlag = False) OrElse (commonSpecial = 0) OrElse (special = commonSpecial)) AndAlso _
                                        ((caseSpecialFlag = False) OrElse (commonCaseSpecial = 0) OrElse (caseSpecial = commonCaseSpecial)) Then
                                        result = "o"
                                        notDiffCount += 1
                                    Else
                                        errorCount += 1
                                    End If
                                End If
                            End If

                            ' Every record that is not 'o' is appended, including ignored '='
                            ' ones; the names stay empty when a lookup fails.
                            If result <> "o" Then
                                Dim customerName As String = ""
                                Dim goodsName As String = ""
                                '追加対象
                                Dim customerInfo As DataRow = Nothing
                                ' The customer is looked up for the store number from Config, not
                                ' for the StoreCode of the price row.
                                If GetCustomerInfo(Config.GetStoreNo(), customerCode, customerInfo) = 0 AndAlso customerInfo IsNot Nothing Then
                                    '取得成功
                                    customerName = customerInfo("Name").ToString
                                End If

                                Dim goodsInfo As DataRow = Nothing
                                If GetGoodsInfo(goodsCode.ToString, True, goodsInfo) = 0 AndAlso goodsInfo IsNot Nothing Then
                                    '取得成功
                                    goodsName = goodsInfo("GoodsName").ToString
                                End If
                                ' ReDim Preserve grows text by one element for each finding and
                                ' keeps what the caller put in, so text must not be Nothing.
                                ReDim Preserve text(text.Length)
                                ' Each line holds the result, the customer name and code, and the
                                ' goods name. For each kind it then gives the special price with
                                ' '*', the slip price, and the slip date in yyyy/MM/dd with the
                                ' slip code in parentheses, or '-' for an unflagged kind. IIf
                                ' evaluates both branches, so both strings are always built.
                                text(text.Length - 1) = result & ":" & customerName & "(" & customerCode & ")," & goodsName & ":バラ" & IIf(specialFlag, special & "*," & commonSpecial & commonSpecialDate.ToString("(yyyy/MM/dd, ") & commonSpecialCD & ")", "-").ToString & ":" & IIf(caseSpecialFlag, ", ケース" & caseSpecial & "*," & commonCaseSpecial & commonCaseSpecialDate.ToString("(yyyy/MM/dd, ") & commonCaseSpecialCD & ")", ", -").ToString
                            End If

                        End If

                    Next

                    ' text(0) is overwritten with the count of 'x' records only, so text needs at
                    ' least one element reserved for it before the call; findings are appended
                    ' after the existing elements.
                    text(0) = errorCount & "件"
                End If
                ret = 0
            Catch ex As Exception
                ret = 14356
                MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Error)
            Finally

            End Try

        End SyncLock
        Return ret
    End Function

#End Region

#Region "マスタデータとデータセットと出荷伝票データセット"

    ''' <summary>
    ''' 出荷伝票から直近の販売単価を検索
    ''' </summary>
    ''' <param name="storeCode">店コード</param>
    ''' <param name="customerCode">納品先コード</param>
    ''' <param name="goodsCode">商品コード</param>
    ''' <param name="price">(OUT)販売単価(バラ)</param>
    ''' <param name="casePrice">(OUT)販売単価(ケース)</param>
    ''' <returns>0:正常、それ以外:エラー</returns>
    Public Shared Function GetLastOutStoreSlipPrice(ByVal storeCode As Int32 _
                             , ByVal customerCode As Int32 _
                             , ByVal goodsCode As Double _
                             , ByVal searchPrice As Boolean _
                             , ByVal searchCasePrice As Boolean _
                             , ByRef price As Double _
                             , ByRef casePrice As Double _
                             , ByRef priceSlipDay As Date _
                             , ByRef casePriceSlipDay As Date _
                             , ByRef priceSlipCode As Double _
                             , ByRef casePriceSlipCode As Double _
                             ) As Integer
        ' Returns -1 when objFlg is non-zero or the slip data set is missing, 0 after a search
        ' that completed or was cancelled, and 14356 on an exception.
        Dim ret As Integer = -1
        ' A caller that already holds syncObject, such as the price comparison, re-enters the lock
        ' on the same thread without blocking.
        SyncLock syncObject
            If objFlg <> 0 Then
                Return ret
            End If
            If _outstoreSlipDataSet Is Nothing Then
                Return ret
            End If
            Try
                ' Only price and casePrice are reset; priceSlipDay, casePriceSlipDay, priceSlipCode
                ' and casePriceSlipCode keep the caller's values when no slip line matches. When -1
                ' is returned earlier, price and casePrice are untouched as well.
                price = 0
                casePrice = 0

                ' Slips for the store and customer come newest first, so the first matching item
                ' line found belongs to the latest sale; the goods code is checked per item line,
                ' not in this filter.
                Dim outstoreSlipRows() As DataRow = _outstoreSlipDataSet.Tables("OutStoreSlipMaster").Select("StoreCode='" & storeCode & "' AND CustomerCode='" & customerCode & "'", "SlipDateTime DESC")

                Dim i As Int32
                Dim srcGoodsCode As Double = 0
                For i = 0 To outstoreSlipRows.Length - 1
                    ' The item lines of one slip are taken in SlipIndex order and keyed by store,
                    ' register code and slip code.
                    Dim outstoreSlipItemRows() As DataRow = _outstoreSlipDataSet.Tables("OutStoreSlipItemMaster").Select("StoreCode='" & storeCode & "' AND RegiCode='" & CInt(outstoreSlipRows(i)("RegiCode")) & "' AND OutStoreSlipCode='" & CDbl(outstoreSlipRows(i)("OutStoreSlipCode")) & "'", "SlipIndex ASC")
                    Dim j As Int32
                    For j = 0 To outstoreSlipItemRows.Length - 1
                        srcGoodsCode = 0
                        ' A price is taken only from lines whose goods code matches exactly as a
                        ' number.
                        If outstoreSlipItemRows(j)("GoodsCode") IsNot System.DBNull.Value AndAlso Double.TryParse(outstoreSlipItemRows(j)("GoodsCode").ToString, srcGoodsCode) AndAlso srcGoodsCode = goodsCode Then
                            Dim outputQuantity As Int32 = 0
                            Dim outputCaseQuantity As Int32 = 0
                            Dim outputPrice As Double = 0
                            ' The piece price is filled from the first line with a positive
                            ' GoodsQuantity while price is still 0. A zero or unreadable
                            ' GoodsPrice leaves price at 0, yet the slip day and code are still
                            ' recorded, so a later, older line may fill the price and overwrite
                            ' them.
                            If searchPrice AndAlso price = 0 AndAlso outstoreSlipItemRows(j)("GoodsQuantity") IsNot System.DBNull.Value AndAlso Int32.TryParse(outstoreSlipItemRows(j)("GoodsQuantity").ToString, outputQuantity) AndAlso outputQuantity > 0 Then
                                If outstoreSlipItemRows(j)("GoodsPrice") IsNot System.DBNull.Value AndAlso Double.TryParse(outstoreSlipItemRows(j)("GoodsPrice").ToString, outputPrice) AndAlso outputPrice <> 0 Then
                                    price = outputPrice
                                End If
                                If outstoreSlipRows(i)("SlipDateTime") IsNot System.DBNull.Value Then
                                    priceSlipDay = outstoreSlipRows(i)("SlipDateTime")
                                End If
                                If outstoreSlipRows(i)("OutStoreSlipCode") IsNot System.DBNull.Value Then
                                    Double.TryParse(outstoreSlipRows(i)("OutStoreSlipCode").ToString, priceSlipCode)
                                End If
                            End If
                            ' The case price uses the same GoodsPrice column but is chosen by a
                            ' positive GoodsCaseQuantity, so a line with both quantities positive
                            ' fills both outputs with the same value.
                            If searchCasePrice AndAlso casePrice = 0 AndAlso outstoreSlipItemRows(j)("GoodsCaseQuantity") IsNot System.DBNull.Value AndAlso _
                               Int32.TryParse(outstoreSlipItemRows(j)("GoodsCaseQuantity").ToString, outputCaseQuantity) AndAlso outputCaseQuantity > 0 Then
                                If outstoreSlipItemRows(j)("GoodsPrice") IsNot System.DBNull.Value AndAlso Double.TryParse(outstoreSlipItemRows(j)("GoodsPrice").ToString, outputPrice) _
                                    AndAlso outputPrice <> 0 Then
                                    casePrice = outputPrice
                                End If
                                If outstoreSlipRows(i)("SlipDateTime") IsNot System.DBNull.Value Then
                                    casePriceSlipDay = outstoreSlipRows(i)("SlipDateTime")
                                End If
                                If outstoreSlipRows(i)("OutStoreSlipCode") IsNot System.DBNull.Value Then
                                    Double.TryParse(outstoreSlipRows(i)("OutStoreSlipCode").ToString, casePriceSlipCode)
                                End If
                            End If
                        End If
                        ' The search stops once every requested kind has a non-zero price or the
                        ' progress form reports cancel. A cancelled search still returns 0 and
                        ' leaves zeros for the prices not yet found.
                        If CalcForm.GetCancelFlag() Then Exit For
                        If searchPrice = False OrElse price <> 0 Then
                            If searchCasePrice = False OrElse casePrice <> 0 Then
                                Exit For
                            End If
                        End If
                    Next
                    ' The same checks repeat here because the Exit For above leaves only the inner
                    ' loop.
                    If CalcForm.GetCancelFlag() Then Exit For
                    If searchPrice = False OrElse price <> 0 Then
                        If searchCasePrice = False OrElse casePrice <> 0 Then
                            Exit For
                        End If
                    End If
                Next

                ret = 0
            Catch ex As Exception
                ret = 14356
                MyLog.WriteLog(ret & ":" & ex.Message, MyLog.LogType.Error)
            Finally

            End Try

        End SyncLock
        Return ret
    End Function
#End Region

End Class
