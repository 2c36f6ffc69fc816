''' <summary>
''' Polls the order server about once a second on a background thread for the next kitchen order
''' slip, parses the tab-separated reply into an orderStructure, prints slips not yet printed, and
''' reports each successful print back to the server. Every fetched slip is appended to a shared
''' list and announced through the Added event. Start resets the list, creates the second printer
''' when asked to and launches the thread; Quit asks the thread to stop and releases the printer.
''' One lock serialises the poll, GetOrder, PrintOrder and the printer release, and a run counter
''' lets a new Start retire an older thread.
''' </summary>
Public Class KitchenPrinter
    '印字された伝票を追加した時に発生する
    Public Shared Event Added(ByVal order As orderStructure)
    ''' <summary>
    ''' Called from the polling thread while syncObject is held, so Added handlers run on that
    ''' background thread inside the lock.
    ''' </summary>
    Protected Shared Sub OnAdded(ByVal order As orderStructure)
        RaiseEvent Added(order)
    End Sub

    '印字部
    Private Shared posPrinter2 As Object = Nothing
    'プリンタ名1と2には対応しないが、一応こう書いて置く
    Private Shared deviceName1 As String = "prn"
    ''' <summary>
    ''' Used both when Start creates the printer object and when PrintSlip rebuilds it after a
    ''' failed print.
    ''' </summary>
    Private Shared deviceName2 As String = "prn2"
    'ロックオブジェクト
    Private Shared ReadOnly syncObject As New Object
    ''' <summary>
    ''' Decides whether Start creates a printer object and whether PrintSlip recreates it after a
    ''' failure.
    ''' </summary>
    Private Shared usePrn As Boolean = False


    '-------------------------------------------------------------------------------
    ' 機能：取得する
    ' 戻値：なし
    ' 備考：
    '-------------------------------------------------------------------------------
    Public Structure orderStructure
        Dim orderSlipCode As Integer
        Dim dateTime As Date
        Dim tableNumber As Integer
        Dim customerCode As Integer
        Dim man As Integer
        Dim woman As Integer
        Dim child As Integer
        Dim mainTableNumber As Integer
        Dim userName As String
        Dim printOut As Integer
        Dim printer As Integer
        Dim moveTable As String
        Dim subTotal As Integer
        Dim total As Integer
        Dim goodsList() As goodsStructure
    End Structure
    Public Structure goodsStructure
        Dim name As String      '品名
        Dim number As Integer   '数量
        Dim amount As Integer   '金額
    End Structure
    ''' <summary>
    ''' 0 while running, 1 once Quit asks the thread to stop, 2 when the current thread has left its
    ''' loop; Quit waits for the change from 1 to 2.
    ''' </summary>
    Private Shared exitFlag As Integer = 0
    ''' <summary>
    ''' Grows by one entry per fetched slip; the last entry's slip code decides what the next poll
    ''' asks for.
    ''' </summary>
    Private Shared orderList() As orderStructure = Nothing
    ' Each Start gives the new polling thread its own run number; an older thread leaves its loop.
    Private Shared runGeneration As Integer = 0

    '-------------------------------------------------------------------------------
    ' 機能：取得する
    ' 戻値：なし
    ' 備考：
    '-------------------------------------------------------------------------------
    Public Shared Sub Start(ByVal usePrinter As Boolean)
        usePrn = usePrinter
        ' Clearing the list makes the first poll of this run ask by date instead of by slip code.
        orderList = Nothing
        If usePrn = True Then
            posPrinter2 = New POSPrinter(deviceName2, False, ".\..\img\logo.bmp")
        Else
            posPrinter2 = Nothing
        End If
        exitFlag = 0
        ' Changing the counter before the new thread starts makes any earlier thread's saved
        ' number stale, so that thread ends at its next loop check.
        runGeneration += 1
        Dim thread As New System.Threading.Thread(AddressOf GetOrderSlipThread)
        thread.Name = "KitchenPrinter"
        thread.IsBackground = True
        thread.Start()
    End Sub
    Public Shared Sub Quit()
        ' Only the first call after Start does anything; exitFlag stays 1 or 2 until Start sets it
        ' back to 0.
        If exitFlag <> 0 Then
            Return
        End If
        exitFlag = 1
        Dim cnt As Integer = 0
        ' Waits at most 30 rounds of 30 ms, about 0.9 s, for the thread to report 2, then releases
        ' the printer under the lock either way.
        While exitFlag = 1 And cnt < 30
            cnt += 1
            System.Threading.Thread.Sleep(30)
        End While
        SyncLock syncObject
            If posPrinter2 IsNot Nothing Then
                CType(posPrinter2, POSPrinter).Quit()
                posPrinter2 = Nothing
            End If
        End SyncLock
    End Sub

    '-------------------------------------------------------------------------------
    ' 機能：スレッド
    ' 戻値：なし
    ' 備考：
    '-------------------------------------------------------------------------------
    Private Shared Sub GetOrderSlipThread()
        Dim order As New orderStructure
        ' Saved once so the loop can tell whether a later Start has replaced this thread.
        Dim myGeneration As Integer = runGeneration
        Do While exitFlag = 0 AndAlso myGeneration = runGeneration
            SyncLock syncObject
                Dim result As Boolean = True
                Try
                    '初期化
                    order = Nothing
                    Dim option0 As String = Nothing
                    ' The first request asks for today's slips, as "DATE", tab, "yyyyMMdd"; after
                    ' that it asks for the code after the last one stored, e.g. last code 1205
                    ' gives "SLIPCODE", tab, "1206".
                    If orderList Is Nothing Then
                        option0 = "DATE" & vbTab & Now.ToString("yyyyMMdd")
                    Else
                        option0 = "SLIPCODE" & vbTab & (orderList(orderList.Length - 1).orderSlipCode + 1).ToString
                    End If
                    'コマンド発行
                    Dim cmd As String = "GET_ORDERSLIP" & vbTab & option0
                    Dim returnString As String = Nothing
                    ' The command is built as one tab-joined string and split back into an array,
                    ' e.g. {"GET_ORDERSLIP", "SLIPCODE", "1206"}.
                    Call MyServerSub2.CMD_GET_ORDERSLIP(cmd.Split(vbTab.ToCharArray), returnString)
                    If returnString IsNot Nothing AndAlso returnString <> "" Then
                        Dim resLines() As String = returnString.Replace(vbCrLf, vbLf).Split(vbLf.ToCharArray)
                        ' An order is built only for "OK" followed by at least one record; a bare
                        ' "OK" leaves the list as it is, so the same request is sent again next
                        ' round.
                        If resLines.Length > 1 AndAlso resLines(0) = "OK" Then
                            Dim opts() As String = Nothing
                            For i As Integer = 1 To resLines.Length - 1
                                opts = resLines(i).Split(vbTab.ToCharArray)
                                ' Each key is accepted only with its exact field count; unknown
                                ' keys or wrong counts are skipped. A DATETIME value CDate cannot
                                ' read throws, and the outer Catch drops the whole slip.
                                If opts(0) = "DATETIME" AndAlso opts.Length = 2 Then
                                    order.dateTime = CDate(opts(1))
                                ElseIf opts(0) = "TABLENUMBER" AndAlso opts.Length = 2 Then
                                    ' TryParse leaves the field at 0 when the text is not a
                                    ' number.
                                    Integer.TryParse(opts(1), order.tableNumber)
                                ElseIf opts(0) = "ORDERSLIPCODE" AndAlso opts.Length = 2 Then
                                    Integer.TryParse(opts(1), order.orderSlipCode)
                                ElseIf opts(0) = "CUSTOMERCODE" AndAlso opts.Length = 2 Then
                                    Integer.TryParse(opts(1), order.customerCode)
                                ElseIf opts(0) = "MAN" AndAlso opts.Length = 2 Then
                                    Integer.TryParse(opts(1), order.man)
                                ElseIf opts(0) = "WOMAN" AndAlso opts.Length = 2 Then
                                    Integer.TryParse(opts(1), order.woman)
                                ElseIf opts(0) = "CHILD" AndAlso opts.Length = 2 Then
                                    Integer.TryParse(opts(1), order.child)
                                ElseIf opts(0) = "MAINTABLENUMBER" AndAlso opts.Length = 2 Then
                                    Integer.TryParse(opts(1), order.mainTableNumber)
                                ElseIf opts(0) = "USERNAME" AndAlso opts.Length = 2 Then
                                    order.userName = opts(1)
                                ElseIf opts(0) = "SUBTOTAL" AndAlso opts.Length = 2 Then
                                    Integer.TryParse(opts(1), order.subTotal)
                                ElseIf opts(0) = "TOTAL" AndAlso opts.Length = 2 Then
                                    Integer.TryParse(opts(1), order.total)
                                ElseIf opts(0) = "GOODS" AndAlso opts.Length = 5 Then
                                    ' A GOODS record is 1-based index, name, quantity, amount. The
                                    ' array is grown to the largest index seen so records can
                                    ' arrive in any order, e.g. index 3 on an empty list gives
                                    ' length 3, with entries 1 and 2 empty until their records
                                    ' come.
                                    If order.goodsList Is Nothing OrElse CInt(opts(1)) > order.goodsList.Length Then
                                        ReDim Preserve order.goodsList(CInt(opts(1)) - 1)
                                    End If
                                    order.goodsList(CInt(opts(1)) - 1).name = opts(2)
                                    Integer.TryParse(opts(3), order.goodsList(CInt(opts(1)) - 1).number)
                                    Integer.TryParse(opts(4), order.goodsList(CInt(opts(1)) - 1).amount)
                                ElseIf opts(0) = "PRINTOUT" AndAlso opts.Length = 2 Then
                                    ' An empty value keeps the default, 0 for the two numbers and
                                    ' Nothing for the table text.
                                    If opts(1) <> "" Then
                                        order.printOut = CInt(opts(1))
                                    End If
                                ElseIf opts(0) = "PRINTER" AndAlso opts.Length = 2 Then
                                    If opts(1) <> "" Then
                                        order.printer = CInt(opts(1))
                                    End If
                                ElseIf opts(0) = "MOVETABLE" AndAlso opts.Length = 2 Then
                                    If opts(1) <> "" Then
                                        order.moveTable = opts(1)
                                    End If
                                End If
                            Next
                            ' Prints only slips with a real table number that the server has not
                            ' marked as printed; a failing sound is ignored so it cannot stop the
                            ' print.
                            If order.tableNumber > 0 AndAlso order.printOut = 0 Then
                                Try
                                    My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Asterisk)
                                    My.Computer.Audio.Play(".\..\data\order.wav", AudioPlayMode.Background)
                                Catch ex As Exception
                                End Try
                                '印字する
                                If PrintSlip(order) = 0 Then
                                    '印字した
                                    cmd = "PUT_ORDERSLIP_PRINTON" & vbTab & order.orderSlipCode
                                    ' The local printOut becomes 1 only when the server answers
                                    ' exactly "OK" to the printed notice.
                                    returnString = Nothing
                                    Call MyServerSub2.CMD_PUT_ORDERSLIP_PRINTON(cmd.Split(vbTab.ToCharArray), returnString)
                                    If returnString IsNot Nothing AndAlso returnString = "OK" Then
                                        order.printOut = 1
                                    End If
                                End If
                            End If
                            ' The slip is stored whether or not it was printed, so the next poll
                            ' moves on to the following slip code.
                            If orderList Is Nothing Then
                                ReDim orderList(0)
                            Else
                                ReDim Preserve orderList(orderList.Length)
                            End If
                            orderList(orderList.Length - 1) = order
                            OnAdded(order)
                        ElseIf resLines(0) = "OK" Then
                        Else

                        End If
                    Else
                        result = False
                    End If
                Catch ex As Exception
                    ' After a logged exception nothing is appended, so the next round asks for the
                    ' same slip code again.
                    MyLog.WriteLog(ex.Message, MyLog.LogType.Error)
                    result = False
                Finally
                End Try
            End SyncLock
            ' The one-second pause between polls is skipped once a stop has been requested.
            If exitFlag = 0 Then
                System.Threading.Thread.Sleep(1000)
            End If
        Loop
        ' Only the thread of the current run reports that it has stopped; an older thread leaving
        ' late does not touch exitFlag.
        If myGeneration = runGeneration Then
            exitFlag = 2
        End If
    End Sub
    ''' <summary>
    ''' Adds every stored slip with a matching customer code to the end of the caller's array and
    ''' keeps what it already held. The caller's array is left unchanged when nothing matches and
    ''' set to Nothing when the list is empty. Always returns 0.
    ''' </summary>
    Public Shared Function GetOrder(ByVal customerCode As Integer, ByRef order() As orderStructure) As Integer
        SyncLock syncObject
        If orderList IsNot Nothing AndAlso orderList.Length > 0 Then
            For i As Integer = 0 To orderList.Length - 1
                If orderList(i).customerCode = customerCode Then
                    If order IsNot Nothing AndAlso order.Length > 0 Then
                        ReDim Preserve order(order.Length)
                        order(order.Length - 1) = orderList(i)
                    Else
                        ReDim order(0)
                        order(0) = orderList(i)
                    End If
                End If
            Next
        Else
            order = Nothing
        End If
        End SyncLock
        Return 0
    End Function
    ''' <summary>
    ''' printOut is set on the caller's copy only; the matching entry in orderList is a separate
    ''' structure value and keeps its old state.
    ''' </summary>
    Public Shared Sub PrintOrder(ByRef order As orderStructure)
        SyncLock syncObject
            '印字する
            If PrintSlip(order) = 0 Then
                '印字した
                Dim opt As String = "PUT_ORDERSLIP_PRINTON" & vbTab & order.orderSlipCode
                Dim returnString As String = Nothing
                Call MyServerSub2.CMD_PUT_ORDERSLIP_PRINTON(opt.Split(vbTab.ToCharArray), returnString)
                If returnString IsNot Nothing AndAlso returnString = "OK" Then
                    order.printOut = 1
                End If
            End If
        End SyncLock
    End Sub
    Public Shared Function GetOrder(ByVal index As Integer) As orderStructure
        ' Reads without the lock; an index out of range, or an empty list, throws.
        Return orderList(index)
    End Function

    '-------------------------------------------------------------------------------
    ' 機能：印字する
    ' 戻値：なし
    ' 備考：
    '-------------------------------------------------------------------------------
    Private Shared Function PrintSlip(ByVal order As orderStructure) As Integer
        ' 1 means not printed, 0 means printed.
        Dim result As Integer = 1
        ' Header lines are padded to fixed widths; the adult count is men plus women.
        Dim topLine() As String = New String() { _
            "伝  票  番  号：" & order.orderSlipCode.ToString("0000000000").PadLeft(20), _
            "注  文  日  時：" & order.dateTime.ToString("yyyy/MM/dd(ddd) HH:mm"), _
            "テ  ー  ブ  ル：" & order.tableNumber.ToString.PadLeft(18) & "番", _
            "主 テ ー ブ ル：" & order.mainTableNumber.ToString.PadLeft(18) & "番", _
            "担    当    者：" & MyString.PadLeft(order.userName, 20), _
            "大          人：" & (order.man + order.woman).ToString.PadLeft(18) & "人", _
            "小          人：" & order.child.ToString.PadLeft(18) & "人" _
        }
        Dim body() As String = Nothing
        ' With no table move the slip lists the goods; with a move it is the single line old
        ' table, arrow, new table.
        If order.moveTable = "" Then
            '部品毎に列を作成する
            If order.goodsList Is Nothing Then order.goodsList = New goodsStructure() {}
            If order.goodsList IsNot Nothing Then
                ' Upper index is 2n+6 for n goods: rows 0 to 2 are the heading, goods take odd
                ' rows from 3 with a separator before each one after the first, and the last five
                ' rows hold the totals. Example n = 2: goods at 3 and 5, separator at 4, totals at
                ' 6 to 10. With n = 0 the totals start at row 2 and replace the third heading row.
                ReDim body((2 + order.goodsList.Length * 2 - 1 + 5))
            End If
            body(0) = "┏━━━━━━━━━━━┯━━┯━━━━┓"
            body(1) = "┃      品      名      │ 数 │ 金  額 ┃"
            body(2) = "┠─┬─────────┼──┼────┨"
            '品目を列挙する
            If order.goodsList.Length > 0 Then
                For i As Integer = 0 To order.goodsList.Length - 1
                    If i <> 0 Then
                        body((i + 1) * 2) = "┠─┼─────────┼──┼────┨"
                    End If
                    body((i + 1) * 2 + 1) = _
                        "┃□│" & _
                        MyString.PadRight(order.goodsList(i).name, 18) & "│" & _
                        (order.goodsList(i).number).ToString("0").PadLeft(4) & "│" & _
                        (order.goodsList(i).amount).ToString("#,0").PadLeft(8) & _
                        "┃"
                Next
            End If
            body((2 + order.goodsList.Length * 2 - 1 + 1)) = "┗━┷━━━━━┳━━┳┷━━┷━━━━┫"
            body((2 + order.goodsList.Length * 2 - 1 + 2)) = "┃小計┃" & order.subTotal.ToString("#,0").PadLeft(14) & "円┃"
            body((2 + order.goodsList.Length * 2 - 1 + 3)) = "┣━━╋━━━━━━━━┫"
            body((2 + order.goodsList.Length * 2 - 1 + 4)) = "┃合計┃" & order.total.ToString("#,0").PadLeft(14) & "円┃"
            body((2 + order.goodsList.Length * 2 - 1 + 5)) = "┗━━┻━━━━━━━━┛"
        Else
            '移動
            ReDim body(0)
            body(0) = (order.tableNumber) & "→" & (order.moveTable)
        End If
        Dim errStr As String = Nothing
        Dim bottomLine() As String = New String() {order.customerCode.ToString("0000000000")}
        If order.printer = 1 Then
            ' The call with first argument 1 is skipped for a single-line move slip; the call with
            ' 2 then decides the result.
            If body.Length = 1 OrElse OposIF.WriteSlip(1, topLine, body, bottomLine, errStr) = 0 Then
                If OposIF.WriteSlip(2, topLine, body, bottomLine, errStr) = 0 Then
                    result = 0
                End If
            End If
            If result <> 0 Then
                ' The modal message box holds up the calling thread, and with it the lock, until
                ' it is closed.
                MsgBox(errStr)
            End If
        ElseIf order.printer = 2 Then
            ' Without a printer object the result stays 1 and no message is shown; any printer
            ' value other than 1 or 2 also leaves 1.
            If posPrinter2 IsNot Nothing Then
                ' AndAlso makes the second call run only when the first one succeeded.
                If CType(posPrinter2, POSPrinter).WriteSlip(1, topLine, body, bottomLine, errStr) = 0 AndAlso _
                   CType(posPrinter2, POSPrinter).WriteSlip(2, topLine, body, bottomLine, errStr) = 0 Then
                    result = 0
                Else
                    MsgBox(errStr)
                    ' After a failed print the device is closed and opened again, so the next slip
                    ' starts on a new printer object.
                    If usePrn = True Then
                        If posPrinter2 IsNot Nothing Then
                            CType(posPrinter2, POSPrinter).Quit()
                            posPrinter2 = Nothing
                        End If
                        posPrinter2 = New POSPrinter(deviceName2, False, ".\..\img\logo.bmp")
                    End If
                End If
            End If
        End If
        Return result
    End Function
End Class
