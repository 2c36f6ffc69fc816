' Stores and reads back receipt slips held in in-memory OleDb DataSets shared across the DB
' partial class, with a separate set of DataSets for training mode. PutReceiptSlipGiftPresent
' appends extra item rows to a slip under negative ReceiptIndex values, and writes them to the
' database only when its manual flag is set. GetReceiptSlip finds a slip header, then collects
' either its positive-index or its negative-index item rows. It passes the work to
' SetReceiptSlipSum1, which builds the header array and picks a sign that can flip amounts, and
' SetReceiptSlipSum2, which appends one 29-field string array per item using that sign. Both
' public methods hold syncObject and act only when objFlg is 0 and the DataSets they need exist;
' otherwise they return -1.
Imports System
Imports System.Xml.XPath
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports Microsoft.Office.Interop
Imports Ionic.Zip
Imports System.Data.OleDb


Partial Public Class DB

#Region " 変数 "


#End Region

    ''' <summary>
    ''' Adds one ReceiptSlipItemMaster row per entry of item for the given store, register and slip,
    ''' reading fields 0 to 28 of each entry. Returns 0 when rows were added or when item is null or
    ''' empty, -1 when objFlg is nonzero or a needed DataSet is missing, and 13829 after logging any
    ''' exception. An entry shorter than 29 strings throws into the catch, and rows added before it
    ''' stay in the table.
    ''' </summary>
    Public Shared Function PutReceiptSlipGiftPresent(ByVal trainingMode As Boolean, ByVal manual As Boolean, ByVal storeCode As Integer, ByVal regiCode As Integer, ByVal receiptSlipCode As Double, ByVal item As String()()) As Integer
        ' The lock serializes use of the shared DataSets and adapters with any other code that
        ' locks syncObject.
        SyncLock syncObject
            Dim ret As Integer = -1
            If objFlg = 0 Then
                ' Training mode needs only the T DataSets; otherwise only the unchecked pair is
                ' checked.
                If (Not trainingMode AndAlso _receiptSlipUncheckedDataSet IsNot Nothing AndAlso _receiptSlipItemUncheckedDataSet IsNot Nothing) OrElse
                   (trainingMode AndAlso _receiptSlipTDataSet IsNot Nothing AndAlso _receiptSlipItemTDataSet IsNot Nothing) Then
                    Try
                        Dim dr As DataRow = Nothing
                        If item IsNot Nothing AndAlso item.Length > 0 Then
                            Dim rows As DataRow() = Nothing
                            If Not trainingMode Then
                                ' Sorted ascending, so rows(0) holds the lowest existing
                                ' ReceiptIndex for this store, register and slip.
                                rows = _receiptSlipItemUncheckedDataSet.Tables("ReceiptSlipItemMaster").Select("StoreCode='" & storeCode.ToString() & "' AND RegiCode='" & regiCode.ToString() & "' AND ReceiptSlipCode='" & receiptSlipCode.ToString() & "'", "ReceiptIndex ASC")
                            Else
                                rows = _receiptSlipItemTDataSet.Tables("ReceiptSlipItemMaster").Select("StoreCode='" & storeCode.ToString() & "' AND RegiCode='" & regiCode.ToString() & "' AND ReceiptSlipCode='" & receiptSlipCode.ToString() & "'", "ReceiptIndex ASC")
                            End If
                            ' idx stays 0 when the slip has no item rows or the first index does
                            ' not parse. A non-manual call then takes the -100 branch, and a
                            ' manual call starts at -1001.
                            Dim idx As Integer = 0
                            If rows IsNot Nothing AndAlso rows.Length > 0 Then
                                Integer.TryParse(rows(0)("ReceiptIndex").ToString(), idx)
                            End If
                            For i As Integer = 0 To item.Length - 1
                                If Not trainingMode Then
                                    dr = _receiptSlipItemUncheckedDataSet.Tables("ReceiptSlipItemMaster").NewRow()
                                Else
                                    dr = _receiptSlipItemTDataSet.Tables("ReceiptSlipItemMaster").NewRow()
                                End If
                                dr("StoreCode") = storeCode
                                dr("RegiCode") = regiCode
                                dr("ReceiptSlipCode") = receiptSlipCode
                                ' New rows always get negative indexes, which keeps them apart
                                ' from the positive regular lines; GetReceiptSlip with itemIdx
                                ' True reads exactly these. Manual rows start at -1001 when the
                                ' lowest existing index is above -1000, e.g. 5 or -100, giving
                                ' -1001, -1002 and so on.
                                If manual Then
                                    If idx > -1000 Then
                                        dr("ReceiptIndex") = -1001 - i
                                    Else
                                        ' The lowest index is already -1000 or below, say -1003,
                                        ' so numbering continues at idx - 2 - i: -1005, -1006.
                                        dr("ReceiptIndex") = idx - i - 2
                                    End If
                                ElseIf idx > 0 Then
                                    ' The lowest index is still positive, so only regular lines
                                    ' exist, and the new rows get -1, -2, -3 and so on.
                                    dr("ReceiptIndex") = 0 - i - 1
                                ElseIf idx > -100 Then
                                    ' The lowest index lies between -99 and 0, including the
                                    ' no-rows case: the rows start at -100. For example, after a
                                    ' run that left -2, the next run gets -100, -101.
                                    dr("ReceiptIndex") = -100 - i
                                Else
                                    ' The lowest index is -100 or below, say -101: numbering
                                    ' continues at idx - 2 - i, giving -103, -104.
                                    dr("ReceiptIndex") = idx - i - 2
                                End If
                                ' Null or empty strings are skipped, so the column keeps its
                                ' default. Other strings are assigned as they are, and the
                                ' DataColumn converts them to its type; a value that cannot
                                ' convert throws into the catch.
                                If item(i)(0) IsNot Nothing AndAlso item(i)(0) <> "" Then
                                    dr("GoodsCode") = item(i)(0)
                                End If
                                If item(i)(1) IsNot Nothing AndAlso item(i)(1) <> "" Then
                                    dr("GoodsName") = item(i)(1)
                                End If
                                If item(i)(2) IsNot Nothing AndAlso item(i)(2) <> "" Then
                                    dr("GoodsPrice") = item(i)(2)
                                End If
                                If item(i)(3) IsNot Nothing AndAlso item(i)(3) <> "" Then
                                    dr("GoodsQuantity") = item(i)(3)
                                End If
                                If item(i)(4) IsNot Nothing AndAlso item(i)(4) <> "" Then
                                    dr("GoodsCaseQuantity") = item(i)(4)
                                End If
                                If item(i)(5) IsNot Nothing AndAlso item(i)(5) <> "" Then
                                    dr("DiscountAmount") = item(i)(5)
                                End If
                                If item(i)(6) IsNot Nothing AndAlso item(i)(6) <> "" Then
                                    dr("DiscountType") = item(i)(6)
                                End If
                                If item(i)(7) IsNot Nothing AndAlso item(i)(7) <> "" Then
                                    dr("GoodsAmount") = item(i)(7)
                                End If
                                If item(i)(8) IsNot Nothing AndAlso item(i)(8) <> "" Then
                                    dr("SectionCode") = item(i)(8)
                                End If
                                If item(i)(9) IsNot Nothing AndAlso item(i)(9) <> "" Then
                                    dr("SectionName") = item(i)(9)
                                End If
                                If item(i)(10) IsNot Nothing AndAlso item(i)(10) <> "" Then
                                    dr("NonReadCode") = item(i)(10)
                                End If
                                If item(i)(11) IsNot Nothing AndAlso item(i)(11) <> "" Then
                                    ' Stores True only for the code "3"; any other non-empty code
                                    ' stores False.
                                    dr("NonDiscount") = CBool(IIf(item(i)(11) = "3", True, False))
                                End If
                                If item(i)(12) IsNot Nothing AndAlso item(i)(12) <> "" Then
                                    ' Stores True only for the code "2"; any other non-empty code
                                    ' stores False.
                                    dr("NonPoint") = CBool(IIf(item(i)(12) = "2", True, False))
                                End If
                                If item(i)(13) IsNot Nothing AndAlso item(i)(13) <> "" Then
                                    dr("NetGoodsPrice") = item(i)(13)
                                End If
                                If item(i)(14) IsNot Nothing AndAlso item(i)(14) <> "" Then
                                    dr("NetCostPrice") = item(i)(14)
                                End If
                                If item(i)(15) IsNot Nothing AndAlso item(i)(15) <> "" Then
                                    dr("NetCostPrice2") = item(i)(15)
                                End If
                                If item(i)(16) IsNot Nothing AndAlso item(i)(16) <> "" Then
                                    dr("UnitAmount") = item(i)(16)
                                End If
                                If item(i)(17) IsNot Nothing AndAlso item(i)(17) <> "" Then
                                    dr("PreGoodsPrice") = item(i)(17)
                                End If
                                If item(i)(18) IsNot Nothing AndAlso item(i)(18) <> "" Then
                                    dr("MmtCode") = item(i)(18)
                                End If
                                If item(i)(19) IsNot Nothing AndAlso item(i)(19) <> "" Then
                                    dr("MmtAmount") = item(i)(19)
                                End If
                                If item(i)(20) IsNot Nothing AndAlso item(i)(20) <> "" Then
                                    dr("MmtPrice") = item(i)(20)
                                End If
                                If item(i)(21) IsNot Nothing AndAlso item(i)(21) <> "" Then
                                    dr("MmtType") = item(i)(21)
                                End If
                                If item(i)(22) IsNot Nothing AndAlso item(i)(22) <> "" Then
                                    dr("TaxConfig") = item(i)(22)
                                End If
                                If item(i)(23) IsNot Nothing AndAlso item(i)(23) <> "" Then
                                    dr("NetCostPriceTaxConfig") = item(i)(23)
                                End If
                                If item(i)(24) IsNot Nothing AndAlso item(i)(24) <> "" Then
                                    dr("NetCostPrice2TaxConfig") = item(i)(24)
                                End If
                                If item(i)(25) IsNot Nothing AndAlso item(i)(25) <> "" Then
                                    dr("Tax") = item(i)(25)
                                End If
                                If item(i)(26) IsNot Nothing AndAlso item(i)(26) <> "" Then
                                    dr("Capacity") = item(i)(26)
                                End If
                                If item(i)(27) IsNot Nothing AndAlso item(i)(27) <> "" Then
                                    dr("CaseAmount") = item(i)(27)
                                End If
                                If item(i)(28) IsNot Nothing AndAlso item(i)(28) <> "" Then
                                    dr("SectionPoint") = item(i)(28)
                                End If
                                ' Without manual, this method leaves the added rows only in the
                                ' in-memory table and writes nothing out.
                                If Not trainingMode Then
                                    _receiptSlipItemUncheckedDataSet.Tables("ReceiptSlipItemMaster").Rows.Add(dr)
                                Else
                                    _receiptSlipItemTDataSet.Tables("ReceiptSlipItemMaster").Rows.Add(dr)
                                End If
                            Next
                            If manual Then
                                ' The command builder creates the INSERT command that Update needs
                                ' from the adapter's SelectCommand. Update then pushes every
                                ' pending change in the table, not just the rows from this call.
                                Dim cb As New OleDbCommandBuilder()
                                If Not trainingMode Then
                                    cb.DataAdapter = _receiptSlipItemUncheckedDataAdapter
                                    cb.DataAdapter.Update(_receiptSlipItemUncheckedDataSet, "ReceiptSlipItemMaster")
                                Else
                                    cb.DataAdapter = _receiptSlipItemTDataAdapter
                                    cb.DataAdapter.Update(_receiptSlipItemTDataSet, "ReceiptSlipItemMaster")
                                End If
                            End If
                        End If
                        ' Also reached when item is null or empty, so such a call reports success
                        ' without touching any table.
                        ret = 0
                    Catch ex As Exception
                        ' Rows added before the failure remain in the DataSet; only the return
                        ' code signals the error.
                        ret = 13829
                        MyLog.WriteLog(CStr(ret) & ":" & ex.Message, MyLog.LogType.Error)
                    End Try
                End If
            End If
            Return ret
        End SyncLock
    End Function

    ''' <summary>
    ''' Fills header with a slip's totals and item with its lines, matching on ReceiptSlipCode
    ''' alone, with no store or register filter. With itemIdx False it returns the rows with
    ''' ReceiptIndex &gt; 0 in ascending order; with True it returns the negative-index rows in
    ''' descending order. item is appended to, so a non-empty incoming array keeps its old entries
    ''' first. Returns -1 when nothing is found, 0 on success and 13830 after a logged exception.
    ''' </summary>
    Public Shared Function GetReceiptSlip(ByVal trainingMode As Boolean, ByVal itemIdx As Boolean, ByVal receiptSlipCode As Double, ByRef header As String(), ByRef item As String()()) As Integer
        SyncLock syncObject
            Dim ret As Integer = -1
            If objFlg = 0 Then
                ' Outside training mode all four DataSets must exist, because a miss in the
                ' unchecked tables falls back to the other pair.
                If (Not trainingMode AndAlso _receiptSlipDataSet IsNot Nothing AndAlso _receiptSlipItemDataSet IsNot Nothing AndAlso _receiptSlipUncheckedDataSet IsNot Nothing AndAlso _receiptSlipItemUncheckedDataSet IsNot Nothing) OrElse
                   (trainingMode AndAlso _receiptSlipTDataSet IsNot Nothing AndAlso _receiptSlipItemTDataSet IsNot Nothing) Then
                    Try
                        Dim notFound As Boolean = False
                        Dim rows As DataRow() = Nothing
                        If Not trainingMode Then
                            ' notFound is set only in non-training mode, so training lookups have
                            ' no fallback.
                            rows = _receiptSlipUncheckedDataSet.Tables("ReceiptSlipMaster").Select("ReceiptSlipCode='" & CStr(receiptSlipCode) & "'")
                            If rows Is Nothing OrElse rows.Length = 0 Then
                                notFound = True
                            End If
                        Else
                            rows = _receiptSlipTDataSet.Tables("ReceiptSlipMaster").Select("ReceiptSlipCode='" & CStr(receiptSlipCode) & "'")
                        End If
                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            Dim sign As Integer = 1
                            ' sign starts at 1, and SetReceiptSlipSum1 may set it to -1;
                            ' SetReceiptSlipSum2 then applies it to every line.
                            SetReceiptSlipSum1(rows(0), sign, header)
                            Dim itemRows As DataRow() = Nothing
                            If Not trainingMode Then
                                If Not itemIdx Then
                                    itemRows = _receiptSlipItemUncheckedDataSet.Tables("ReceiptSlipItemMaster").Select("ReceiptSlipCode='" & receiptSlipCode.ToString() & "' AND ReceiptIndex>'0'", "ReceiptIndex ASC")
                                Else
                                    ' Descending order on negative values puts the index closest
                                    ' to zero first, e.g. -100, -101, -102, which is the order in
                                    ' which PutReceiptSlipGiftPresent created each block.
                                    itemRows = _receiptSlipItemUncheckedDataSet.Tables("ReceiptSlipItemMaster").Select("ReceiptSlipCode='" & receiptSlipCode.ToString() & "' AND ReceiptIndex<'0'", "ReceiptIndex DESC")
                                End If
                            ElseIf Not itemIdx Then
                                itemRows = _receiptSlipItemTDataSet.Tables("ReceiptSlipItemMaster").Select("ReceiptSlipCode='" & receiptSlipCode.ToString() & "' AND ReceiptIndex>'0'", "ReceiptIndex ASC")
                            Else
                                itemRows = _receiptSlipItemTDataSet.Tables("ReceiptSlipItemMaster").Select("ReceiptSlipCode='" & receiptSlipCode.ToString() & "' AND ReceiptIndex<'0'", "ReceiptIndex DESC")
                            End If
                            ' A header with no matching items still counts as success, and item is
                            ' left as passed in.
                            If itemRows IsNot Nothing AndAlso itemRows.Length > 0 Then
                                For i As Integer = 0 To itemRows.Length - 1
                                    SetReceiptSlipSum2(rows(0), itemRows(i), sign, item)
                                Next
                            End If
                            ret = 0
                        End If
                        ' The slip was not in the unchecked tables, so the same header and item
                        ' extraction runs against _receiptSlipDataSet and _receiptSlipItemDataSet.
                        If notFound Then
                            rows = _receiptSlipDataSet.Tables("ReceiptSlipMaster").Select("ReceiptSlipCode='" & CStr(receiptSlipCode) & "'")
                            If rows IsNot Nothing AndAlso rows.Length > 0 Then
                                Dim sign2 As Integer = 1
                                SetReceiptSlipSum1(rows(0), sign2, header)
                                Dim itemRows2 As DataRow() = Nothing
                                If Not itemIdx Then
                                    itemRows2 = _receiptSlipItemDataSet.Tables("ReceiptSlipItemMaster").Select("ReceiptSlipCode='" & receiptSlipCode.ToString() & "' AND ReceiptIndex>'0'", "ReceiptIndex ASC")
                                Else
                                    itemRows2 = _receiptSlipItemDataSet.Tables("ReceiptSlipItemMaster").Select("ReceiptSlipCode='" & receiptSlipCode.ToString() & "' AND ReceiptIndex<'0'", "ReceiptIndex DESC")
                                End If
                                If itemRows2 IsNot Nothing AndAlso itemRows2.Length > 0 Then
                                    For i As Integer = 0 To itemRows2.Length - 1
                                        SetReceiptSlipSum2(rows(0), itemRows2(i), sign2, item)
                                    Next
                                End If
                                ' If neither source has the slip, ret stays -1 and header and item
                                ' keep their incoming values.
                                ret = 0
                            End If
                        End If
                    Catch ex As Exception
                        ' Any exception here, such as a null column that CDbl or CInt cannot
                        ' convert in the helpers, is logged with code 13830.
                        ret = 13830
                        MyLog.WriteLog(CStr(ret) & ":" & ex.Message, MyLog.LogType.Error)
                    End Try
                End If
            End If
            Return ret
        End SyncLock
    End Function

    ''' <summary>
    ''' Replaces header with nine fixed fields, then appends one preformatted text line for each
    ''' nonzero payment amount. sign is ByRef: it is set to -1 when Type is "1" or "3" and otherwise
    ''' left as passed, so GetReceiptSlip passes 1.
    ''' </summary>
    Private Shared Function SetReceiptSlipSum1(ByVal dr1 As DataRow, ByRef sign As Integer, ByRef header As String()) As Integer
        header = New String(8) {}
        ' CDate throws on a null ReceiptDateTime, which ends in GetReceiptSlip's catch.
        header(0) = CDate(dr1("ReceiptDateTime")).ToString("yyyy/MM/dd HH:mm")
        header(1) = dr1("Type").ToString()
        ' A Type that is empty or "0", a null Type, and any value other than "1" or "3" all leave
        ' sign unchanged.
        If dr1("Type") IsNot DBNull.Value AndAlso (dr1("Type").ToString() = Nothing OrElse dr1("Type").ToString() = "" OrElse dr1("Type").ToString() = "0") Then
        ElseIf dr1("Type") IsNot DBNull.Value AndAlso (dr1("Type").ToString() = "1" OrElse dr1("Type").ToString() = "3") Then
            sign = -1
        End If
        header(2) = dr1("UserName").ToString()
        ' When sign is -1 the amounts are negated, e.g. a SalesTotal of 1500 becomes "-1500".
        ' These columns must be non-null, while a null TaxAmount falls back to "0".
        header(3) = (CDbl(dr1("SalesTotal")) * sign).ToString()
        header(4) = (CDbl(dr1("Accept")) * sign).ToString()
        header(5) = (CDbl(dr1("Charge")) * sign).ToString()
        header(6) = (CDbl(dr1("Point")) * sign).ToString()
        header(7) = dr1("MemberCode").ToString()
        If dr1("TaxAmount") IsNot DBNull.Value Then
            header(8) = (CDbl(dr1("TaxAmount")) * sign).ToString()
        Else
            header(8) = "0"
        End If
        ' Each extra line is added only for a non-null, nonzero column, so header has 9 to 14
        ' elements. Index 9 onward holds free text lines in the order Credit1, Credit2, Giftcard,
        ' Coupon, PointChange, skipping absent ones.
        If dr1("Credit1") IsNot DBNull.Value AndAlso CDbl(dr1("Credit1")) <> 0 Then
            ' ReDim Preserve with an upper bound equal to the old length grows the array by one,
            ' e.g. from 9 to 10, so the new slot header.Length - 1 is index 9.
            ReDim Preserve header(header.Length)
            ' The amount is formatted with "#,#" and left-padded to 13 characters, e.g. 12345
            ' becomes "12,345", or "-12,345" with sign -1. It follows a fixed-width label, and the
            ' whole line then goes through MyString.PadLeft with width 42.
            header(header.Length - 1) = MyString.PadLeft("クレジットカード" & (CDbl(dr1("Credit1")) * sign).ToString("#,#").PadLeft(13) & "円      ", 42)
        End If
        If dr1("Credit2") IsNot DBNull.Value AndAlso CDbl(dr1("Credit2")) <> 0 Then
            ReDim Preserve header(header.Length)
            header(header.Length - 1) = MyString.PadLeft("後払い          " & (CDbl(dr1("Credit2")) * sign).ToString("#,#").PadLeft(13) & "円      ", 42)
        End If
        If dr1("Giftcard") IsNot DBNull.Value AndAlso CDbl(dr1("Giftcard")) <> 0 Then
            ReDim Preserve header(header.Length)
            header(header.Length - 1) = MyString.PadLeft("ギフト券        " & (CDbl(dr1("Giftcard")) * sign).ToString("#,#").PadLeft(13) & "円      ", 42)
        End If
        If dr1("Coupon") IsNot DBNull.Value AndAlso CDbl(dr1("Coupon")) <> 0 Then
            ReDim Preserve header(header.Length)
            header(header.Length - 1) = MyString.PadLeft("金券            " & (CDbl(dr1("Coupon")) * sign).ToString("#,#").PadLeft(13) & "円      ", 42)
        End If
        If dr1("PointChange") IsNot DBNull.Value AndAlso CDbl(dr1("PointChange")) <> 0 Then
            ReDim Preserve header(header.Length)
            header(header.Length - 1) = MyString.PadLeft("ポイント値引    " & (CDbl(dr1("PointChange")) * sign).ToString("#,#").PadLeft(13) & "円      ", 42)
        End If
    End Function

    ''' <summary>
    ''' Appends one 29-element string array to item, built from item row dr2; header row dr1 is read
    ''' only for Type. Indexes 0 to 28 follow the same column order that PutReceiptSlipGiftPresent
    ''' reads.
    ''' </summary>
    Private Shared Function SetReceiptSlipSum2(ByVal dr1 As DataRow, ByVal dr2 As DataRow, ByVal sign As Integer, ByRef item As String()()) As Integer
        ' ReDim Preserve item(item.Length) adds one slot, and a null or empty item starts as a
        ' one-element array, so three calls give lengths 1, 2 and 3.
        If item IsNot Nothing AndAlso item.Length > 0 Then
            ReDim Preserve item(item.Length)
        Else
            item = New String(0)() {}
        End If
        ' Each entry is a fresh array with upper bound 28, so it has 29 fields.
        item(item.Length - 1) = New String(28) {}
        item(item.Length - 1)(0) = dr2("GoodsCode").ToString()
        item(item.Length - 1)(1) = dr2("GoodsName").ToString()
        item(item.Length - 1)(2) = dr2("GoodsPrice").ToString()
        ' With Type "3", quantities keep their stored sign while GoodsAmount is still negated;
        ' with Type "1" both are negated. For example, quantity 2 and amount 300 give "2" and
        ' "-300" under Type "3", and "-2" and "-300" under Type "1".
        If sign = -1 AndAlso dr1("Type").ToString() = "3" Then
            item(item.Length - 1)(3) = CInt(dr2("GoodsQuantity")).ToString()
        Else
            item(item.Length - 1)(3) = (CInt(dr2("GoodsQuantity")) * sign).ToString()
        End If
        If sign = -1 AndAlso dr1("Type").ToString() = "3" Then
            ' A null case quantity becomes an empty string rather than reaching CInt, which would
            ' throw.
            If dr2("GoodsCaseQuantity") Is DBNull.Value Then
                item(item.Length - 1)(4) = ""
            Else
                item(item.Length - 1)(4) = CInt(dr2("GoodsCaseQuantity")).ToString()
            End If
        ElseIf dr2("GoodsCaseQuantity") Is DBNull.Value Then
            item(item.Length - 1)(4) = ""
        Else
            item(item.Length - 1)(4) = (CInt(dr2("GoodsCaseQuantity")) * sign).ToString()
        End If
        item(item.Length - 1)(5) = dr2("DiscountAmount").ToString()
        item(item.Length - 1)(6) = dr2("DiscountType").ToString()
        ' GoodsQuantity and GoodsAmount go through CInt, so they must be non-null, and fractional
        ' values round to the nearest even integer, e.g. 2.5 becomes 2.
        item(item.Length - 1)(7) = (CInt(dr2("GoodsAmount")) * sign).ToString()
        item(item.Length - 1)(8) = dr2("SectionCode").ToString()
        item(item.Length - 1)(9) = dr2("SectionName").ToString()
        item(item.Length - 1)(10) = dr2("NonReadCode").ToString()
        ' These flags come back as the column's ToString text, not as the "3" and "2" codes that
        ' PutReceiptSlipGiftPresent accepts.
        item(item.Length - 1)(11) = dr2("NonDiscount").ToString()
        item(item.Length - 1)(12) = dr2("NonPoint").ToString()
        item(item.Length - 1)(13) = dr2("NetGoodsPrice").ToString()
        item(item.Length - 1)(14) = dr2("NetCostPrice").ToString()
        item(item.Length - 1)(15) = dr2("NetCostPrice2").ToString()
        item(item.Length - 1)(16) = dr2("UnitAmount").ToString()
        item(item.Length - 1)(17) = dr2("PreGoodsPrice").ToString()
        item(item.Length - 1)(18) = dr2("MmtCode").ToString()
        item(item.Length - 1)(19) = dr2("MmtAmount").ToString()
        item(item.Length - 1)(20) = dr2("MmtPrice").ToString()
        item(item.Length - 1)(21) = dr2("MmtType").ToString()
        item(item.Length - 1)(22) = dr2("TaxConfig").ToString()
        item(item.Length - 1)(23) = dr2("NetCostPriceTaxConfig").ToString()
        item(item.Length - 1)(24) = dr2("NetCostPrice2TaxConfig").ToString()
        item(item.Length - 1)(25) = dr2("Tax").ToString()
        item(item.Length - 1)(26) = dr2("Capacity").ToString()
        item(item.Length - 1)(27) = dr2("CaseAmount").ToString()
        ' A null SectionPoint defaults to "1", while other null columns become "" through
        ' DBNull.ToString.
        If dr2("SectionPoint") Is DBNull.Value Then
            item(item.Length - 1)(28) = "1"
        Else
            item(item.Length - 1)(28) = dr2("SectionPoint").ToString()
        End If
    End Function

End Class
