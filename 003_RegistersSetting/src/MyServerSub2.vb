''' <summary>
''' Answers client commands. Each CMD_ routine reads its arguments from cmd (index 0 is the leading
''' token, arguments follow), queries or updates the database through DB, and builds the reply in
''' snd. Replies use tab-separated fields and CR, LF or CRLF separated records, usually led by "OK"
''' or ComCommands.ResOK. Most routines assign snd only when the DB call returns 0, so on failure
''' the caller's value of snd is sent unchanged. CMD_SEND_IMAGE saves a received compressed bitmap
''' and prints it through OposIF. ConvertTo1bbpIndexed thresholds a bitmap to 1 bit per pixel and
''' uses Win32API.CopyArrayTo to write the packed pixels into the locked bitmap memory.
''' </summary>
Module MyServerSub2
    ''' <summary>
    ''' Handler with no body; the reply is whatever snd already held.
    ''' </summary>
    Public Sub CMD_(ByVal cmd As String(), ByRef snd As String)
    End Sub
    ''' <summary>
    ''' Appends one "TableNumber TAB state TAB" pair per table to whatever snd already holds, with
    ''' no header and a trailing tab. The output depends only on whether Drows was filled, not on
    ''' the return code of GetTableState.
    ''' </summary>
    Public Sub CMD_GET_TABLESTATE(ByVal cmd As String(), ByRef snd As String)
        Dim Drows As DataRow() = Nothing
        DB.GetTableState(Drows)
        If Drows IsNot Nothing Then
            Dim i As Integer
            Dim tblstate As String = "0"
            For i = 0 To Drows.Length - 1
                ' Reset for each row so one table's state never carries into the next; an occupied
                ' table, or a free one with an unlisted AcceptStatus, stays "0".
                tblstate = "0"
                ' Worked cases: CustomerCode "15" gives "0" whatever the statuses; empty code with
                ' AcceptStatus "2" gives "3", "3" gives "4"; AcceptStatus "1" gives "2" when
                ' ReserveStatus is "2", otherwise "1".
                If Drows(i)("CustomerCode").ToString = "" Then
                    ' 空き
                    If Drows(i)("AcceptStatus").ToString = "2" Then
                        ' 洗浄中
                        tblstate = "3"
                    ElseIf Drows(i)("AcceptStatus").ToString = "3" Then
                        ' 消毒中
                        tblstate = "4"
                    ElseIf Drows(i)("AcceptStatus").ToString = "1" Then
                        ' Only reached for a free table whose AcceptStatus is "1".
                        If Drows(i)("ReserveStatus").ToString = "2" Then
                            ' 予約中
                            tblstate = "2"
                        Else
                            ' 会計済
                            tblstate = "1"
                        End If
                    End If
                End If
                ' Two tables, 1 occupied and 2 in AcceptStatus "2", produce "1 TAB 0 TAB 2 TAB 3
                ' TAB".
                snd += Drows(i)("TableNumber").ToString + vbTab + tblstate + vbTab
            Next
        End If
    End Sub
    ''' <summary>
    ''' Sends "OK" and then one CRLF line per table with nine fields: table, AcceptStatus,
    ''' CustomerCode, ReserveStatus, elapsed minutes, man, woman, child, total. The last five come
    ''' from the customer's order record and are filled only for occupied tables.
    ''' </summary>
    Public Sub CMD_GET_TABLEINFO_ALL(ByVal cmd As String(), ByRef snd As String)
        Dim Drows As DataRow() = Nothing
        If DB.GetTableState(Drows) = 0 Then
            If Drows IsNot Nothing Then
                snd = "OK" + vbCrLf
                Dim i As Integer
                Dim dif As TimeSpan = Nothing
                Dim totaltime As String
                Dim man As String
                Dim woman As String
                Dim child As String
                Dim total As String
                For i = 0 To Drows.Length - 1
                    ' Cleared on each row so free tables, and customers with no record or null
                    ' columns, send empty fields rather than the previous table's values.
                    totaltime = ""
                    man = ""
                    woman = ""
                    child = ""
                    total = ""
                    ' An empty CustomerCode marks a free table, so no customer lookup is made.
                    If Drows(i)("CustomerCode").ToString <> "" Then
                        Dim cnt As DataRow = Nothing
                        If DB.GetOrderCustomerInfo(Drows(i)("CustomerCode"), cnt) = 0 Then
                            If cnt IsNot Nothing Then
                                ' The DBNull check keeps CDate away from a null order time;
                                ' without a time the minutes field stays empty.
                                If cnt("NewOrderDateTime") IsNot DBNull.Value Then
                                    dif = Now - CDate(cnt("NewOrderDateTime"))
                                    ' Whole minutes since the first order, seconds dropped: 1 day
                                    ' 2 hours 5 minutes gives 1440 + 120 + 5 = 1565.
                                    Dim nTime As Integer = (dif.Days * 1440) + (dif.Hours * 60) + dif.Minutes
                                    totaltime = nTime.ToString
                                End If
                                If cnt("Man") IsNot DBNull.Value Then
                                    man = cnt("Man").ToString
                                End If
                                If cnt("Woman") IsNot DBNull.Value Then
                                    woman = cnt("Woman").ToString
                                End If
                                If cnt("Child") IsNot DBNull.Value Then
                                    child = cnt("Child").ToString
                                End If
                                If cnt("Total") IsNot DBNull.Value Then
                                    total = cnt("Total").ToString
                                End If
                            End If
                        End If
                    End If
                    snd += Drows(i)("TableNumber").ToString + vbTab + _
                          Drows(i)("AcceptStatus").ToString + vbTab + _
                          Drows(i)("CustomerCode").ToString + vbTab + _
                          Drows(i)("ReserveStatus").ToString + vbTab + _
                          totaltime + vbTab + _
                          man + vbTab + _
                          woman + vbTab + _
                          child + vbTab + _
                          total + vbCrLf
                Next
                ' Removes the final CRLF. With an empty row array only "OK" plus CRLF was built,
                ' so the reply becomes "OK".
                snd = snd.Substring(0, snd.Length - 2)
            End If
        End If
    End Sub
    ''' <summary>
    ''' cmd(1) is the table number. The field order here is table, CustomerCode, AcceptStatus,
    ''' ReserveStatus, which differs from the order used by CMD_GET_TABLEINFO_ALL.
    ''' </summary>
    Public Sub CMD_GET_TABLEINFO(ByVal cmd As String(), ByRef snd As String)
        Dim Drow As DataRow = Nothing
        DB.GetTableInfo(cmd(1), Drow)
        If Drow IsNot Nothing Then
            snd = Drow("TableNumber").ToString + vbTab + _
                  Drow("CustomerCode").ToString + vbTab + _
                  Drow("AcceptStatus").ToString + vbTab + _
                  Drow("ReserveStatus").ToString
        End If
    End Sub
    ''' <summary>
    ''' Passes cmd(1) and cmd(2) straight to DB.PutTableState and answers ResOK only when it returns
    ''' 0.
    ''' </summary>
    Public Sub CMD_PUT_TABLESTATE(ByVal cmd As String(), ByRef snd As String)
        If DB.PutTableState(cmd(1), cmd(2)) = 0 Then
            snd = ComCommands.ResOK
        End If
    End Sub
    ''' <summary>
    ''' Passes three arguments to DB.MoveTable and answers ResOK only on a 0 result.
    ''' </summary>
    Public Sub CMD_MOVE_TABLE(ByVal cmd As String(), ByRef snd As String)
        If DB.MoveTable(cmd(1), cmd(2), cmd(3)) = 0 Then
            snd = ComCommands.ResOK
        End If
    End Sub
    ''' <summary>
    ''' Sends ResOK, then the slip header as KEY TAB value lines, then one "GOODS" line per item
    ''' (index, name, quantity, amount). Every line, including the last, ends in CRLF. If the lookup
    ''' succeeds but returns no header, only ResOK is sent.
    ''' </summary>
    Public Sub CMD_GET_ORDERSLIP(ByVal cmd As String(), ByRef snd As String)
        Dim drow As DataRow = Nothing
        Dim drows As DataRow() = Nothing
        If DB.GetOrderSlip(cmd(1), cmd(2), drow, drows) = 0 Then
            snd = ComCommands.ResOK
            If drow IsNot Nothing Then
                snd += vbCrLf + "ORDERSLIPCODE" + vbTab + drow("OrderSlipCode").ToString + _
                       vbCrLf + "DATETIME" + vbTab + drow("OrderDateTime").ToString + _
                       vbCrLf + "TABLENUMBER" + vbTab + drow("TableNumber").ToString + _
                       vbCrLf + "CUSTOMERCODE" + vbTab + drow("CustomerCode").ToString + _
                       vbCrLf + "MAN" + vbTab + drow("Man").ToString + _
                       vbCrLf + "WOMAN" + vbTab + drow("Woman").ToString + _
                       vbCrLf + "CHILD" + vbTab + drow("Child").ToString + _
                       vbCrLf + "MAINTABLENUMBER" + vbTab + drow("MainTableNumber").ToString + _
                       vbCrLf + "USERNAME" + vbTab + drow("UserName").ToString + _
                       vbCrLf + "SUBTOTAL" + vbTab + drow("SubTotal").ToString + _
                       vbCrLf + "TOTAL" + vbTab + drow("Total").ToString + _
                       vbCrLf + "PRINTOUT" + vbTab + drow("PrintOut").ToString + _
                       vbCrLf + "PRINTER" + vbTab + drow("Printer").ToString + _
                       vbCrLf + "MOVETABLE" + vbTab + drow("MoveTable").ToString + _
                       vbCrLf
                ' Item lines are written only after a header, so items are never sent on their
                ' own.
                If drows IsNot Nothing Then
                    If drows.Length > 0 Then
                        Dim i As Integer
                        For i = 0 To drows.Length - 1
                            snd += "GOODS" + vbTab + _
                                   drows(i)("OrderIndex").ToString + vbTab + _
                                   drows(i)("GoodsName").ToString + vbTab + _
                                   drows(i)("GoodsQuantity").ToString + vbTab + _
                                   drows(i)("GoodsAmount").ToString + vbCrLf
                        Next
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Marks the slip named by cmd(1) through DB.PutOrderSlipPrintOn; ResOK only on 0.
    ''' </summary>
    Public Sub CMD_PUT_ORDERSLIP_PRINTON(ByVal cmd As String(), ByRef snd As String)
        If DB.PutOrderSlipPrintOn(cmd(1)) = 0 Then
            snd = ComCommands.ResOK
        End If
    End Sub
    ''' <summary>
    ''' ResOK is set before the query, so a failed query still answers a bare ResOK. An empty stock
    ''' list is signalled by a CRLF followed by a single "0" line.
    ''' </summary>
    Public Sub CMD_GET_ORDERGOODSSTOCK(ByVal cmd As String(), ByRef snd As String)
        snd = ComCommands.ResOK
        Dim drws As DataRow() = Nothing
        If DB.GetStock(drws) = 0 Then
            If drws IsNot Nothing AndAlso drws.Length > 0 Then
                Dim i As Integer
                For i = 0 To drws.Length - 1
                    snd += vbCrLf + drws(i)("GoodsCode").ToString + vbTab + drws(i)("Stock").ToString
                Next
            Else
                snd += vbCrLf + "0"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each argument from cmd(1) on is "code LF stock"; CRLF is normalised to LF first. The reply
    ''' lists, after ResOK, each code whose update affected exactly one row. For example, arguments
    ''' "101 LF 5" and "102 LF 3" where only 101 exists give ResOK TAB 101.
    ''' </summary>
    Public Sub CMD_PUT_ORDERGOODSSTOCK(ByVal cmd As String(), ByRef snd As String)
        snd = ComCommands.ResOK
        Dim line As String()
        Dim i As Integer
        Dim rAffect As Integer
        ' i runs from 0 to Length-2 and reads cmd(i + 1), so every element after cmd(0) is
        ' visited.
        For i = 0 To cmd.Length - 2
            line = cmd(i + 1).Replace(vbCrLf, vbLf).Split(vbLf)
            rAffect = 0
            ' Entries that do not split into exactly two parts are skipped without any mention in
            ' the reply. CInt raises an exception on non-numeric text.
            If line.Length = 2 Then
                If DB.SetStock(CInt(line(0)), CInt(line(1)), rAffect) = 0 Then
                    If rAffect = 1 Then
                        snd += vbTab + line(0)
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' cmd(1) must be numeric because CInt converts it before DB.DeleteStock is called.
    ''' </summary>
    Public Sub CMD_DELETE_ORDERGOODSSTOCK(ByVal cmd As String(), ByRef snd As String)
        If DB.DeleteStock(CInt(cmd(1))) = 0 Then
            snd = ComCommands.ResOK
        End If
    End Sub
    ''' <summary>
    ''' The price number is appended after a tab only when the query succeeds; otherwise the reply
    ''' is a bare ResOK.
    ''' </summary>
    Public Sub CMD_GET_PRICENUMBER(ByVal cmd As String(), ByRef snd As String)
        snd = ComCommands.ResOK
        Dim PriceNumber As Integer = 0
        If DB.GetOrderPriceNumber(PriceNumber) = 0 Then
            snd += vbTab + PriceNumber.ToString
        End If
    End Sub
    ''' <summary>
    ''' cmd(1) gives how many categories to send, starting at category 1. The result is ResOK
    ''' followed, per category, by CR and the category name, then per goods item TAB, code, LF,
    ''' printer, LF, name. CR separates categories, TAB separates items and LF separates the fields
    ''' of one item.
    ''' </summary>
    Public Sub CMD_GET_MENU(ByVal cmd As String(), ByRef snd As String)
        snd = ComCommands.ResOK
        Dim CategoryNumber As Integer = CInt(cmd(1))
        ' Zero or a negative count answers a bare ResOK.
        If CategoryNumber > 0 Then
            Dim Drows As DataRow() = Nothing
            If DB.GetMenuCategoryName(CategoryNumber, Drows) = 0 Then
                If Drows IsNot Nothing Then
                    ' Menu data is built only when exactly eight category names come back.
                    If Drows.Length = 8 Then
                        Dim i As Integer
                        For i = 0 To CategoryNumber - 1
                            Dim drws As DataRow() = Nothing
                            If DB.GetMenu(i + 1, drws) = 0 Then
                                If drws IsNot Nothing Then
                                    ' A category whose goods query fails or returns Nothing is
                                    ' left out entirely, name included, so later categories move
                                    ' up in the reply.
                                    snd += vbCr + Drows(i)("CategoryName").ToString
                                    If drws.Length > 0 Then
                                        Dim j As Integer
                                        For j = 0 To drws.Length - 1
                                            snd += vbTab + drws(j)("GoodsCode").ToString + vbLf + _
                                                   drws(j)("Printer").ToString + vbLf + _
                                                   drws(j)("GoodsName").ToString
                                        Next
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only the "CODE" form is handled; cmd(2) is the goods code. The reply is LF-separated KEY TAB
    ''' value pairs, and any other form answers a bare ResOK.
    ''' </summary>
    Public Sub CMD_GET_ORDERGOODSINFO1(ByVal cmd As String(), ByRef snd As String)
        snd = ComCommands.ResOK
        If cmd(1) = "CODE" Then
            Dim drows As DataRow = Nothing
            If DB.GetGoodsInfo(cmd(2), False, drows) = 0 Then
                ' PRICE, PRICE1 and PRICE2 all carry the same Price column. CRLF in the caption
                ' becomes CR so that LF stays the only record separator.
                snd += vbLf + "CODE" + vbTab + drows("GoodsCode").ToString + _
                       vbLf + "NAME" + vbTab + drows("GoodsName").ToString + _
                       vbLf + "PRICE" + vbTab + drows("Price").ToString + _
                       vbLf + "PRICE1" + vbTab + drows("Price").ToString + _
                       vbLf + "PRICE2" + vbTab + drows("Price").ToString + _
                       vbLf + "CAPTION" + vbTab + drows("Caption").ToString.Replace(vbCrLf, vbCr) + _
                       vbLf + "SECTION" + vbTab + drows("SectionCode").ToString
            End If
        End If
    End Sub
    ''' <summary>
    ''' Lists every goods item the query returns as CRLF, code, TAB, name; a failed query answers a
    ''' bare ResOK.
    ''' </summary>
    Public Sub CMD_GET_ORDERGOODSINFO2(ByVal cmd As String(), ByRef snd As String)
        snd = ComCommands.ResOK
        Dim drows As DataRow() = Nothing
        If DB.GetGoodsInfo(drows, True) = 0 Then
            If drows IsNot Nothing Then
                Dim i As Integer
                For i = 0 To drows.Length - 1
                    snd += vbCrLf + drows(i)("GoodsCode").ToString + vbTab + drows(i)("GoodsName").ToString
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' cmd(1) to cmd(6) go to DB as they are, and cmd(7) onward becomes the integer array gidx of
    ''' cmd.Length-7 elements. With exactly seven elements, New Integer(-1) yields an empty array
    ''' and the loop does not run. On success the reply echoes cmd(1).
    ''' </summary>
    Public Sub CMD_PUT_ORDERCUSTOMERINFO(ByVal cmd As String(), ByRef snd As String)
        Dim gidx As Integer() = New Integer(cmd.Length - 8) {}
        Dim i As Integer
        For i = 0 To cmd.Length - 8
            gidx(i) = CInt(cmd(i + 7))
        Next
        If DB.PutOrderCustomerInfo(cmd(1), cmd(2), cmd(3), cmd(4), cmd(5), cmd(6), gidx) = 0 Then
            snd = cmd(1).ToString
        End If
    End Sub
    ''' <summary>
    ''' cmd(1) names a table. A table with no customer answers "OK" and five zero fields. Otherwise
    ''' the reply gives code, man, woman, child and main table, then optional RELATIONTABLENUMBER
    ''' and SLIPNUMBER lines.
    ''' </summary>
    Public Sub CMD_GET_ORDERCUSTOMERINFO(ByVal cmd As String(), ByRef snd As String)
        Dim row As DataRow = Nothing
        If DB.GetTableInfo(cmd(1), row) = 0 Then
            If row IsNot Nothing Then
                ' This check tests for DBNull, unlike other handlers that compare CustomerCode's
                ' text with "".
                If row("CustomerCode") IsNot DBNull.Value Then
                    Dim cstno As Integer = CInt(row("CustomerCode"))
                    ' row is reused here: the table row is replaced by the customer's order
                    ' record, so later reads such as MainTableNumber come from that record.
                    If DB.GetOrderCustomerInfo(cstno, row) = 0 Then
                        If row IsNot Nothing Then
                            snd = "OK" + vbCrLf + row("CustomerCode").ToString + vbTab + _
                                          row("Man").ToString + vbTab + _
                                          row("Woman").ToString + vbTab + _
                                          row("Child").ToString + vbTab + _
                                          row("MainTableNumber").ToString

                            Dim intArray As Integer() = Nothing
                            If DB.GetTableNumber(row("CustomerCode").ToString, intArray) = 0 Then
                                If intArray IsNot Nothing Then
                                    If intArray.Length > 0 Then
                                        ' The related-table line appears only when the customer
                                        ' occupies more than one table.
                                        If intArray.Length > 1 Then
                                            snd += vbCrLf + "RELATIONTABLENUMBER"
                                            Dim i As Integer
                                            For i = 0 To intArray.Length - 1
                                                ' The main table is excluded. Tables 3, 5 and 7 with
                                                ' main table 5 give "RELATIONTABLENUMBER TAB 3 TAB
                                                ' 7".
                                                If intArray(i) <> CInt(row("MainTableNumber")) Then
                                                    snd += vbTab + intArray(i).ToString
                                                End If
                                            Next
                                        End If
                                    End If
                                End If
                            End If

                            ' The slip line is added only when the customer has at least one slip
                            ' code.
                            Dim intArray2 As Integer() = Nothing
                            If DB.GetOrderSlipCode(row("CustomerCode").ToString, intArray2) = 0 Then
                                If intArray2 IsNot Nothing Then
                                    If intArray2.Length > 0 Then
                                        snd += vbCrLf + "SLIPNUMBER"
                                        Dim i As Integer
                                        For i = 0 To intArray2.Length - 1
                                            snd += vbTab + intArray2(i).ToString
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    snd = "OK" + vbCrLf + "0" + vbTab + "0" + vbTab + "0" + vbTab + "0" + vbTab + "0"
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Answers "OK", CRLF, then each slip code followed by a tab, leaving a trailing tab. With no
    ''' codes, snd is left unchanged.
    ''' </summary>
    Public Sub CMD_GET_ORDERSLIPCODE(ByVal cmd As String(), ByRef snd As String)
        Dim slipcodes As Integer() = Nothing
        If DB.GetOrderSlipCode(cmd(1), slipcodes) = 0 Then
            If slipcodes IsNot Nothing Then
                If slipcodes.Length > 0 Then
                    snd = "OK" + vbCrLf
                    Dim i As Integer
                    For i = 0 To slipcodes.Length - 1
                        snd += slipcodes(i).ToString + vbTab
                    Next
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' cmd(1) is the slip header and must split into 10 LF-separated fields. Each later argument is
    ''' an item of exactly 5 fields. Any item of another length stops the loop before saving, so
    ''' nothing is stored and snd is not set.
    ''' </summary>
    Public Sub CMD_PUT_ORDER(ByVal cmd As String(), ByRef snd As String)
        Dim ord As String() = cmd(1).Replace(vbCrLf, vbLf).Split(vbLf)
        Dim det As String()
        If ord.Length = 10 Then
            ' Upper bound cmd.Length-3 gives one slot for each of cmd(2) through the last element.
            Dim strArray(cmd.Length - 3)() As String
            Dim i As Integer
            For i = 2 To cmd.Length - 1
                det = cmd(i).Replace(vbCrLf, vbLf).Split(vbLf)
                ' The ReDim allocation is replaced by det on the next line when the item is valid.
                ReDim strArray(i - 2)(4)
                If det.Length = 5 Then
                    strArray(i - 2) = det
                    ' The save runs only in the final iteration, after every item has passed the
                    ' length check. A command with no items never reaches the save.
                    If i = cmd.Length - 1 Then
                        If DB.PutOrderSlip(ord, strArray) = 0 Then
                            snd = "OK"
                        End If
                    End If
                Else
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Answers "OK", CRLF and the slip code, then five tab-separated fields per detail. When there
    ''' are no details it sends a "0" line, followed by TableList when that is set.
    ''' </summary>
    Public Sub CMD_GET_ORDER(ByVal cmd As String(), ByRef snd As String)
        Dim slipcode As Integer = 0
        Dim Details As String()() = Nothing
        Dim TableList As String = Nothing
        If DB.GetOrder(cmd(1), slipcode, Details, TableList) = 0 Then
            snd = "OK" + vbCrLf & slipcode
            If Details IsNot Nothing AndAlso Details.Length > 0 Then
                Dim i As Integer
                For i = 0 To Details.Length - 1
                    snd += vbCrLf + Details(i)(0) + vbTab + Details(i)(1) + vbTab + Details(i)(2) + vbTab + Details(i)(3) + vbTab + Details(i)(4)
                Next
            Else
                snd += vbCrLf + "0"
                If TableList IsNot Nothing Then
                    snd += vbCrLf + TableList
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' cmd(1) is parsed with CDate. Only consecutive repeats of a table number are dropped, so 3,
    ''' 3, 5, 3 gives "3", "5", "3", each ending in CRLF. The reply always starts with "OK" and a
    ''' tab, even when the query fails.
    ''' </summary>
    Public Sub CMD_GET_USEDTABLE(ByVal cmd As String(), ByRef snd As String)
        Dim s As String = Nothing
        Dim dr As DataRow() = Nothing

        If DB.GetOrderUsedTable(CDate(cmd(1)), dr) = 0 Then
            If dr IsNot Nothing Then
                If dr.Length > 0 Then
                    Dim prev As String = Nothing
                    Dim cur As String = Nothing
                    Dim i As Integer
                    For i = 0 To dr.Length - 1
                        ' A null TableNumber keeps the previous value of cur, so that row counts
                        ' as a repeat and adds nothing.
                        If dr(i)("TableNumber") IsNot DBNull.Value Then
                            cur = dr(i)("TableNumber").ToString
                        End If
                        If cur IsNot Nothing Then
                            If prev <> cur Then
                                s += cur + vbCrLf
                            End If
                        End If
                        prev = cur
                    Next
                End If
            End If
        End If
        ' When nothing was collected, s is Nothing and the concatenation yields just "OK" and a
        ' tab.
        snd = "OK" + vbTab + s
    End Sub
    ''' <summary>
    ''' rcv is the raw received text. The reply starts as ResNG and becomes ResOK only when both the
    ''' file save and the print return 0; any exception in decoding or conversion leaves ResNG after
    ''' a message box.
    ''' </summary>
    Public Sub CMD_SEND_IMAGE(ByVal cmd As String(), ByVal rcv As String, ByRef snd As String)
        snd = ComCommands.ResNG
        Try
            ' The file goes to an "order" folder under the parent of the application directory and
            ' is overwritten on every call.
            Dim fname As String = My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, ".\..\order\rcv.bmp")
            If Not My.Computer.FileSystem.DirectoryExists(IO.Path.GetDirectoryName(fname)) Then
                My.Computer.FileSystem.CreateDirectory(IO.Path.GetDirectoryName(fname))
            End If
            ' The payload starts after cmd(0) and one separator character: if cmd(0) has 10
            ' characters, decoding begins at index 11. The text is base64-decoded, then
            ' decompressed.
            Dim dat As Byte() = Compress.Decompress(Convert.FromBase64String(rcv.Substring(cmd(0).Length + 1)))
            Dim CNV As New ImageConverter
            Dim img As Image = DirectCast(CNV.ConvertFrom(dat), Image)

            Dim rslt As Integer = 0
            ' The inner Try lets the image be disposed whether or not the save fails, before the
            ' file is handed to the printer.
            Try
                img.Save(fname, Imaging.ImageFormat.Bmp)
            Catch ex As Exception
                rslt = 1
            Finally
                img.Dispose()
                img = Nothing
            End Try
            If rslt = 0 Then
                Dim msg As String = Nothing
                ' WriteImage returns 0 on success and may also fill msg; both outcomes are shown
                ' to the operator.
                rslt = OposIF.WriteImage(fname, msg)
                If rslt <> 0 Then
                    MsgBox("印字失敗")
                End If
                ' This message appears even when WriteImage returned 0.
                If (msg IsNot Nothing) AndAlso (msg.Length > 0) Then
                    MsgBox("印字エラーあり：" + msg)
                End If
            Else
                MsgBox("保存失敗")
            End If

            If rslt = 0 Then
                snd = ComCommands.ResOK
            End If
            Return
        Catch ex As Exception
            MsgBox("エラー：" + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Pixels whose weighted luminance is at least luminanceCutOff get palette index 1; the rest
    ''' get 0. Bits are packed eight per byte, leftmost pixel in the most significant bit, in a
    ''' managed buffer that is copied into the bitmap in one step.
    ''' </summary>
    Public Function ConvertTo1bbpIndexed(ByVal src As Bitmap, ByVal luminanceCutOff As Integer) As Bitmap
        Dim w As Integer = src.Width
        Dim h As Integer = src.Height

        Dim res As New Bitmap(w, h, Imaging.PixelFormat.Format1bppIndexed)
        ' Copies the source DPI so the converted image keeps its physical size.
        res.SetResolution(src.HorizontalResolution, src.VerticalResolution)

        Dim resBits As System.Drawing.Imaging.BitmapData
        Dim resRect As New Rectangle(0, 0, w, h)
        resBits = res.LockBits(resRect, Imaging.ImageLockMode.WriteOnly, Imaging.PixelFormat.Format1bppIndexed)

        Dim scan As IntPtr = resBits.Scan0
        Dim p As Integer
        ' With a negative stride the rows run downward in memory, so p is moved to the lowest
        ' address of the block and a single forward copy covers all rows.
        If resBits.Stride > 0 Then
            p = scan.ToInt32
        Else
            p = scan.ToInt32 + resBits.Stride * (h - 1)
        End If
        Dim stride As Integer = Math.Abs(resBits.Stride)
        ' The VB upper bound makes the buffer one byte longer than h * stride; only h * stride
        ' bytes are copied. Padding bytes at the end of each row stay zero.
        Dim rgbValues(h * stride) As Byte

        Dim x, y, idx As Integer
        Dim pixelBits As Integer
        Dim luminance As Double
        Dim c As System.Drawing.Color
        For y = 0 To h - 1
            For x = 0 To w - 1
                c = src.GetPixel(x, y)
                ' Byte index is the row offset plus x divided by 8, rounded down: x = 10, y = 2,
                ' stride = 4 gives 8 + 1 = 9.
                idx = y * stride + Int(x / 8)
                ' Selects the bit within the byte from the left: x Mod 8 = 2 gives 128 / 4 = 32.
                pixelBits = CInt(128 / (2 ^ (x Mod 8)))

                ' Luminance runs from 0 to 255. Pure red (255, 0, 0) gives about 76.2, which is
                ' below a cutoff of 128, so its bit is cleared.
                luminance = c.R * 0.299 + c.G * 0.587 + c.B * 0.114

                If luminance >= luminanceCutOff Then
                    rgbValues(idx) = rgbValues(idx) Or pixelBits
                Else
                    rgbValues(idx) = rgbValues(idx) And Not pixelBits
                End If
            Next
        Next

        ' Writes the whole packed buffer into the locked pixel memory starting at p.
        Win32API.CopyArrayTo(p, rgbValues, h * stride)

        ' Unlocking commits the written bits to res; reading or saving res before this point would
        ' not be allowed.
        res.UnlockBits(resBits)

        Return res
    End Function

    ''' <summary>
    ''' Declares kernel32's RtlMoveMemory as CopyArrayTo, taking the destination as a 32-bit integer
    ''' address, a byte array as the source, and a byte count.
    ''' </summary>
    Public Class Win32API
        Declare Auto Sub CopyArrayTo Lib "KERNEL32.DLL" Alias "RtlMoveMemory" _
        (<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.I4)> ByVal hpvDest As Integer, _
         <System.Runtime.InteropServices.[In](), System.Runtime.InteropServices.Out()> ByVal hpvSource As Byte(), _
         ByVal cbCopy As Integer)
    End Class

End Module
