' Gives a receipt register one shared entry point to its cash drawer, line display, an OPOS
' receipt printer and a second printer driven through ESCPOS. Init stores device names and use
' flags, then builds the devices on a background thread through DeviceInit and raises Initialized
' when that finishes; SetUse, ReInit and PrinterReInit rebuild devices from the same stored
' settings. Each print call goes to the OPOS printer when posPrinter1Use is set, otherwise to
' ESCPOS when posPrinter2Use is set. It returns 0 on success or when no printer is in use, 1 when
' the OPOS printer was never created, and 2 when printing fails. All members are Shared, so there
' is one set of devices per process.
Imports System.Threading

Public Class OposIF

    ''' <summary>
    ''' Device fields are typed Object and cast with DirectCast at each use. Nothing means the
    ''' device is switched off or was not created.
    ''' </summary>
    Private Shared cashDrawer1 As Object = Nothing
    'ラインディスプレイデバイスオブジェクト
    Private Shared lineDisplay1 As Object = Nothing
    'POSプリンターデバイスオブジェクト
    Private Shared posPrinter1 As Object = Nothing
    ''' <summary>
    ''' Default device names; Init overwrites all of them before any device is built.
    ''' </summary>
    Private Shared posPrinter1Name As String = "prn"
    Private Shared posPrinter23Name As String = "prn23"
    Private Shared lineDisplayName As String = "ld"
    Private Shared cashDrawerName As String = "drw"
    Private Shared journalUseFlag As Boolean = False
    ''' <summary>
    ''' Relative logo path, used whenever a POSPrinter is created and when ESCPOS.Init runs.
    ''' </summary>
    Private Shared imgPath As String = ".\..\img\logo.bmp"


    ''' <summary>
    ''' Use flags decide which devices DeviceInit builds and which path each call takes.
    ''' </summary>
    Private Shared cashDrawer1Use As Boolean = True
    Private Shared cashDrawer2Use As Boolean = True
    Private Shared lineDisplayUse As Boolean = True
    Private Shared posPrinter1Use As Boolean = True
    Private Shared posPrinter2Use As Boolean = True
    Private Shared posPrinter3Use As Boolean = True

    ''' <summary>
    ''' True while POSPrinter_ChangeStateEvent is subscribed to the shared POSPrinter.ChangeState
    ''' event. It keeps repeated initialization from adding the handler twice, which would raise
    ''' ChangePrinterState twice per change.
    ''' </summary>
    Private Shared posPrinterEvent As Boolean = False

    ''' <summary>
    ''' Raised on the OPOS_Init worker thread, so handlers that touch UI must marshal back
    ''' themselves.
    ''' </summary>
    Public Shared Event Initialized(ByVal ret As Integer)

    Protected Shared Sub OnInitialized(ByVal ret As Integer)
        RaiseEvent Initialized(ret)
    End Sub

    Public Shared Event ChangePrinterState(ByVal ret As Integer)

    Protected Shared Sub OnChangePrinterState(ByVal ret As Integer)
        RaiseEvent ChangePrinterState(ret)
    End Sub

    ''' <summary>
    ''' Only the stored path changes, and the function returns the default 0. Printers created
    ''' earlier keep the path they were given; the new path takes effect the next time a POSPrinter
    ''' is built or ESCPOS.Init runs.
    ''' </summary>
    Public Shared Function SetLogo(ByVal imgPath As String) As Integer
        OposIF.imgPath = imgPath
    End Function


    ''' <summary>
    ''' Compares each argument with its stored value and rebuilds only if something differs. The
    ''' ElseIf chain stops at the first difference because one is enough to set reinit. All values
    ''' are stored before ReInit, so the rebuild sees the new settings. Unlike Init, the rebuild
    ''' runs on the caller's thread and raises no Initialized event.
    ''' </summary>
    Public Shared Function SetUse(ByVal cashDrawer1Use As Boolean, ByVal cashDrawer2Use As Boolean, ByVal lineDisplayUse As Boolean, ByVal posPrinter1Use As Boolean, ByVal posPrinter2Use As Boolean, ByVal posPrinter3Use As Boolean, ByVal posPrinter23Name As String) As Integer

        Dim reinit As Boolean = False
        If Not OposIF.cashDrawer1Use = cashDrawer1Use Then
            reinit = True
        ElseIf Not OposIF.cashDrawer2Use = cashDrawer2Use Then
            reinit = True
        ElseIf Not OposIF.lineDisplayUse = lineDisplayUse Then
            reinit = True
        ElseIf Not OposIF.posPrinter1Use = posPrinter1Use Then
            reinit = True
        ElseIf Not OposIF.posPrinter2Use = posPrinter2Use Then
            reinit = True
        ElseIf Not OposIF.posPrinter3Use = posPrinter3Use Then
            reinit = True
        ElseIf Not OposIF.posPrinter23Name = posPrinter23Name Then
            reinit = True
        End If

        OposIF.cashDrawer1Use = cashDrawer1Use
        OposIF.cashDrawer2Use = cashDrawer2Use
        OposIF.lineDisplayUse = lineDisplayUse
        OposIF.posPrinter1Use = posPrinter1Use
        OposIF.posPrinter2Use = posPrinter2Use
        OposIF.posPrinter3Use = posPrinter3Use
        OposIF.posPrinter23Name = posPrinter23Name

        If reinit = True Then
            OposIF.ReInit()
        End If

    End Function


    ''' <summary>
    ''' Returns at once with the default 0 while devices are built on the worker thread. Until
    ''' Initialized fires, the device fields may still be Nothing, so print and display calls can
    ''' return 1 and OpenCashDrawer can return -2.
    ''' </summary>
    Public Shared Function Init(ByVal posPrinter1Name As String, ByVal posPrinter23Name As String, ByVal lineDisplayName As String, ByVal cashDrawerName As String, ByVal journalUseFlag As Boolean, ByVal imgPath As String, ByVal cashDrawer1Use As Boolean, ByVal cashDrawer2Use As Boolean, ByVal lineDisplayUse As Boolean, ByVal posPrinter1Use As Boolean, ByVal posPrinter2Use As Boolean, ByVal posPrinter3Use As Boolean) As Integer

        Try

            OposIF.posPrinter1Name = posPrinter1Name
            OposIF.posPrinter23Name = posPrinter23Name
            OposIF.lineDisplayName = lineDisplayName
            OposIF.cashDrawerName = cashDrawerName
            OposIF.journalUseFlag = journalUseFlag
            OposIF.imgPath = imgPath

            OposIF.cashDrawer1Use = cashDrawer1Use
            OposIF.cashDrawer2Use = cashDrawer2Use
            OposIF.lineDisplayUse = lineDisplayUse
            OposIF.posPrinter1Use = posPrinter1Use
            OposIF.posPrinter2Use = posPrinter2Use
            OposIF.posPrinter3Use = posPrinter3Use


            Dim th As New Thread(AddressOf InitThread)
            th.Name = "OPOS_Init"
            ' A background thread does not keep the process alive if the application exits during
            ' slow device opening.
            th.IsBackground = True
            th.Start()
        Catch ex As Exception
        End Try


    End Function


    Private Shared Sub InitThread()
        Dim ret As Integer = 0

        'ポスデバイスのうち使っているものだけの初期化
        Try

            DeviceInit()

        Catch ex As Exception
            ret = 1
        End Try

        ' Runs after DeviceInit returns, on this worker thread.
        OnInitialized(ret)

    End Sub


    ''' <summary>
    ''' Builds devices in a fixed order: drawer, display, OPOS printer, then ESCPOS. The single Try
    ''' means an exception in one step skips every later step. For example, if the CashDrawer
    ''' constructor throws, lineDisplay1 and posPrinter1 keep whatever they held before and
    ''' ESCPOS.Init is not called. ESCPOS.Init runs regardless of the posPrinter2Use and
    ''' posPrinter3Use flags.
    ''' </summary>
    Private Shared Sub DeviceInit()

        Dim ret As Integer = 0
        Try

            'キャッシュドロワーデバイスオブジェクトの初期化
            If (cashDrawer1Use = True) Then
                cashDrawer1 = New CashDrawer(cashDrawerName)
            Else
                cashDrawer1 = Nothing
            End If

            'ラインディスプレイデバイスオブジェクトの初期化
            If (lineDisplayUse = True) Then
                lineDisplay1 = New LineDisplay(lineDisplayName)
                'クリアーを押した場合に表示される文字をセット
                DirectCast(lineDisplay1, LineDisplay).Clear()
                ' Shows a katakana "initializing" message right after the display opens.
                DirectCast(lineDisplay1, LineDisplay).WriteString("ｼｮｷｶﾁｭｳ", 0, Nothing)
            Else
                lineDisplay1 = Nothing
            End If

            'POSプリンターデバイスオブジェクトの初期化
            If (posPrinter1Use = True) Then
                posPrinter1 = New POSPrinter(posPrinter1Name, journalUseFlag, imgPath)
                If (posPrinterEvent = False) Then
                    AddHandler POSPrinter.ChangeState, AddressOf POSPrinter_ChangeStateEvent
                    posPrinterEvent = True
                End If
            Else
                posPrinter1 = Nothing
            End If

            'ESCPOS
            ESCPOS.Init(posPrinter23Name, imgPath)

        Catch ex As Exception
            ret = 1
        End Try

    End Sub


    ''' <summary>
    ''' Unsubscribes first so no state change is relayed while the printer closes. Only posPrinter1
    ''' is reset to Nothing. cashDrawer1 and lineDisplay1 keep their references until DeviceInit
    ''' replaces them or sets them to Nothing. Any exception is swallowed, so a device that fails to
    ''' close does not stop the next rebuild.
    ''' </summary>
    Public Shared Function Quit() As Integer
        Try

            If (posPrinterEvent = True) Then
                RemoveHandler POSPrinter.ChangeState, AddressOf POSPrinter_ChangeStateEvent
                posPrinterEvent = False
            End If


            If (cashDrawer1 IsNot Nothing) Then
                DirectCast(cashDrawer1, CashDrawer).Quit()
            End If
            If (lineDisplay1 IsNot Nothing) Then
                ' Blanks the display before it is closed.
                ClearDisplay()
                DirectCast(lineDisplay1, LineDisplay).Quit()
            End If

            If (posPrinter1 IsNot Nothing) Then
                DirectCast(posPrinter1, POSPrinter).Quit()
                posPrinter1 = Nothing
            End If


        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Rebuilds only the OPOS printer. The Finally makes sure the old printer is closed and
    ''' released even if removing the handler throws. The second Try creates a new printer only when
    ''' posPrinter1Use is set and subscribes again. Construction errors are swallowed, leaving
    ''' posPrinter1 as Nothing.
    ''' </summary>
    Public Shared Function PrinterReInit() As Integer

        Try

            If (posPrinterEvent = True) Then
                RemoveHandler POSPrinter.ChangeState, AddressOf POSPrinter_ChangeStateEvent
                posPrinterEvent = False
            End If

        Finally
            If (posPrinter1 IsNot Nothing) Then
                DirectCast(posPrinter1, POSPrinter).Quit()
                posPrinter1 = Nothing
            End If
        End Try


        Try
            If (posPrinter1Use = True) Then
                posPrinter1 = New POSPrinter(posPrinter1Name, journalUseFlag, imgPath)
                If (posPrinterEvent = False) Then
                    AddHandler POSPrinter.ChangeState, AddressOf POSPrinter_ChangeStateEvent
                    posPrinterEvent = True
                End If
            End If

        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' Closes everything, then rebuilds synchronously from the stored settings. It returns 0
    ''' whatever happens, because both steps handle their own exceptions.
    ''' </summary>
    Public Shared Function ReInit() As Integer

        Quit()

        DeviceInit()

    End Function


    ''' <summary>
    ''' Result codes are 0 for opened or no drawer in use, 1 for busy, -2 for drawer 1 not created,
    ''' and -3 for a failed open. Drawer 1 takes precedence. Drawer 2 is opened through ESCPOS on
    ''' posPrinter23Name only when drawer 1 is off and that name is non-empty. If both drawers are
    ''' off, this returns 0 without doing anything.
    ''' </summary>
    Public Shared Function OpenCashDrawer(ByRef errMsg As String) As Integer


        Dim ret As Integer = -1

        If (cashDrawer1Use = True) Then


            If (cashDrawer1 IsNot Nothing) Then
                Dim res As Integer = DirectCast(cashDrawer1, CashDrawer).OpenCashDrawer(errMsg)
                If res = CashDrawer.ERROR_TYPE.SUCCESS Then
                    ret = 0
                ElseIf res = CashDrawer.ERROR_TYPE.BUSY Then
                    ret = 1
                ElseIf res <> CashDrawer.ERROR_TYPE.SUCCESS Then
                    Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)
                    ret = -3
                End If
            Else

                ' Chr(13) & Chr(10) inserts CRLF line breaks so the message shows as three lines.
                errMsg = "ドロワーの初期化エラー" & Chr(13) & Chr(10) & "ドロワーの開閉を手動にてお願いします。" & Chr(13) & Chr(10) & "ドロワーエラーを繰り返す場合は、再起動をお願いします。"
                Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)

                ret = -2

            End If

        ElseIf (cashDrawer2Use = True AndAlso posPrinter23Name IsNot Nothing AndAlso posPrinter23Name.Length > 0) Then

            Dim res As Integer = ESCPOS.OpenCashDrawer(posPrinter23Name, errMsg)
            If res = ESCPOS.ERROR_TYPE.SUCCESS Then
                ret = 0
            Else
                Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)
                ret = -3
            End If

        Else
            ret = 0
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Does nothing when the display is off or was never created, and always returns the default 0.
    ''' </summary>
    Public Shared Function ClearDisplay() As Integer

        If (lineDisplayUse = True) Then
            If (lineDisplay1 IsNot Nothing) Then
                DirectCast(lineDisplay1, LineDisplay).Clear()
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns 0 when written or when the display is off, 1 when it was never created, and 2 when
    ''' the write fails. The text goes through MyString.PadRight with width 40 before WriteString,
    ''' and type is passed through unchanged.
    ''' </summary>
    Public Shared Function WriteDisplay(ByVal text As String, ByVal type As Integer, ByRef errMsg As String) As Integer

        If (lineDisplayUse = True) Then
            If (lineDisplay1 IsNot Nothing) Then
                If (DirectCast(lineDisplay1, LineDisplay).WriteString(MyString.PadRight(text, 40), type, errMsg) <> LineDisplay.ERROR_TYPE.SUCCESS) Then
                    Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)
                    Return 2
                End If

            Else

                errMsg = "ラインディスプレーの初期化エラー"
                Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)
                Return 1

            End If

        End If

        Return 0

    End Function


    ''' <summary>
    ''' Relays the printer's shared ChangeState event to this class's ChangePrinterState, using the
    ''' same integer.
    ''' </summary>
    Private Shared Sub POSPrinter_ChangeStateEvent(ByVal ret As Integer)
        OnChangePrinterState(ret)
    End Sub

    ''' <summary>
    ''' Returns -1 when the OPOS printer is off or not created, otherwise whatever
    ''' POSPrinter.CheckState reports. ESCPOS printers are never checked here.
    ''' </summary>
    Public Shared Function CheckPritnerState() As Integer
        Dim ret As Integer = -1
        If (posPrinter1Use = True) Then
            If (posPrinter1 IsNot Nothing) Then
                ret = DirectCast(posPrinter1, POSPrinter).CheckState()
            End If
        End If

        Return ret

    End Function

    ''' <summary>
    ''' This is the pattern that the print calls below repeat. On an OPOS failure it logs errMsg,
    ''' closes the printer and immediately builds a new one with the stored settings, so the next
    ''' call can succeed without ReInit. If that constructor throws, the exception reaches the
    ''' caller and posPrinter1 stays Nothing, so later calls return 1. The ChangeState subscription
    ''' is on the shared event, so it survives the rebuild.
    ''' </summary>
    Public Shared Function WriteSales(ByVal type As Integer, ByVal dt As Date, ByVal code As String, ByVal checkType As Integer, ByVal msg As String, ByRef errMsg As String) As Integer

        If (posPrinter1Use = True) Then
            If (posPrinter1 IsNot Nothing) Then
                If (DirectCast(posPrinter1, POSPrinter).WriteSales(type, dt, code, checkType, msg, errMsg) <> POSPrinter.ERROR_TYPE.SUCCESS) Then

                    Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)

                    If (posPrinter1 IsNot Nothing) Then
                        DirectCast(posPrinter1, POSPrinter).Quit()
                        posPrinter1 = Nothing
                    End If
                    posPrinter1 = New POSPrinter(posPrinter1Name, journalUseFlag, imgPath)
                    Return 2

                End If

            Else

                errMsg = "プリンタの初期化エラー"
                Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)
                Return 1

            End If
        ElseIf (posPrinter2Use = True) Then
            ' On the ESCPOS path, errMsg is only filled for the caller; nothing is logged and no
            ' device is rebuilt.
            If (ESCPOS.WriteSales(type, dt, code, checkType, msg, errMsg) <> ESCPOS.ERROR_TYPE.SUCCESS) Then
                Return 2
            End If
        End If

        Return 0

    End Function


    ''' <summary>
    ''' The header, item, footer and barcode arrays pass through untouched to whichever printer is
    ''' selected.
    ''' </summary>
    Public Shared Function WriteReceiptDetail(ByVal type As Integer, ByVal header() As String, ByVal item() As String, ByVal footer1() As String, ByVal barcode() As String, ByVal footer2() As String, ByRef errMsg As String) As Integer
        If (posPrinter1Use = True) Then
            If (posPrinter1 IsNot Nothing) Then
                If (DirectCast(posPrinter1, POSPrinter).WriteReceiptDetail(type, header, item, footer1, barcode, footer2, errMsg) <> POSPrinter.ERROR_TYPE.SUCCESS) Then

                    Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)

                    If (posPrinter1 IsNot Nothing) Then
                        DirectCast(posPrinter1, POSPrinter).Quit()
                        posPrinter1 = Nothing
                    End If
                    posPrinter1 = New POSPrinter(posPrinter1Name, journalUseFlag, imgPath)
                    Return 2

                End If

            Else

                errMsg = "プリンタの初期化エラー"
                Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)
                Return 1

            End If

        ElseIf (posPrinter2Use = True) Then
            If (ESCPOS.WriteReceiptDetail(type, header, item, footer1, barcode, footer2, errMsg) <> ESCPOS.ERROR_TYPE.SUCCESS) Then
                Return 2
            End If

        End If

        Return 0


    End Function

    ''' <summary>
    ''' Amounts are Doubles and the date arrives as a string; both are passed unchanged to the
    ''' printer.
    ''' </summary>
    Public Shared Function WriteReceiptSum(ByVal type As Integer, ByVal num As Double, ByVal total As Double, ByVal taxTotal As Double, ByVal dt As String, ByVal storeName As String, ByVal storeAddress As String, ByVal storePhoneNumber As String, ByRef errMsg As String) As Integer

        If (posPrinter1Use = True) Then
            If (posPrinter1 IsNot Nothing) Then
                If (DirectCast(posPrinter1, POSPrinter).WriteReceiptSum(type, num, total, taxTotal, dt, storeName, storeAddress, storePhoneNumber, errMsg) <> POSPrinter.ERROR_TYPE.SUCCESS) Then

                    Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)

                    If (posPrinter1 IsNot Nothing) Then
                        DirectCast(posPrinter1, POSPrinter).Quit()
                        posPrinter1 = Nothing
                    End If
                    posPrinter1 = New POSPrinter(posPrinter1Name, journalUseFlag, imgPath)
                    Return 2

                End If

            Else

                errMsg = "プリンタの初期化エラー"
                Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)
                Return 1

            End If

        ElseIf (posPrinter2Use = True) Then
            If (ESCPOS.WriteReceiptSum(type, num, total, taxTotal, dt, storeName, storeAddress, storePhoneNumber, errMsg) <> ESCPOS.ERROR_TYPE.SUCCESS) Then
                Return 2
            End If

        End If


        Return 0
    End Function

    ''' <summary>
    ''' Same routing and return codes as WriteSales; the two date strings and store details go to
    ''' the printer unchanged.
    ''' </summary>
    Public Shared Function WriteCoupon(ByVal type As Integer, ByVal name As String, ByVal amount As Double, ByVal dt1 As String, ByVal dt2 As String, ByVal storeName As String, ByVal storeAddress As String, ByVal storePhoneNumber As String, ByRef errMsg As String) As Integer


        If (posPrinter1Use = True) Then
            If (posPrinter1 IsNot Nothing) Then
                If (DirectCast(posPrinter1, POSPrinter).WriteCoupon(type, name, amount, dt1, dt2, storeName, storeAddress, storePhoneNumber, errMsg) <> POSPrinter.ERROR_TYPE.SUCCESS) Then

                    Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)

                    If (posPrinter1 IsNot Nothing) Then
                        DirectCast(posPrinter1, POSPrinter).Quit()
                        posPrinter1 = Nothing
                    End If
                    posPrinter1 = New POSPrinter(posPrinter1Name, journalUseFlag, imgPath)
                    Return 2

                End If

            Else

                errMsg = "プリンタの初期化エラー"
                Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)
                Return 1

            End If

        ElseIf (posPrinter2Use = True) Then
            If (ESCPOS.WriteCoupon(type, name, amount, dt1, dt2, storeName, storeAddress, storePhoneNumber, errMsg) <> ESCPOS.ERROR_TYPE.SUCCESS) Then
                Return 2
            End If

        End If

        Return 0

    End Function


    ''' <summary>
    ''' Line breaking is done here, before routing, so both printers get the same lines. text must
    ''' not be Nothing, or the Replace call throws before any device is checked.
    ''' </summary>
    Public Shared Function WriteText(ByVal text As String, ByVal logo As Boolean, ByVal textSize As Integer, ByRef errMsg As String) As Integer

        Dim text2() As String = Nothing
        ' CRLF is first folded to LF so one split handles both endings. For example, "AB" & vbCrLf
        ' & "CD" becomes "AB" & vbLf & "CD", which splits to {"AB", "CD"}. A trailing break yields
        ' a final empty element.
        Dim lines() As String = text.Replace(vbCrLf, vbLf).Split(vbLf.ToCharArray)
        If (Not lines Is Nothing AndAlso lines.Length > 0) Then
            Dim i As Integer
            For i = 0 To lines.Length - 1
                ' Each line is cut by MyString.SplitLength with length 21, and the pieces are
                ' appended in order. text2 starts as Nothing, so the first ConcatStringArray call
                ' receives Nothing as its first array.
                Dim text3() As String = MyString.SplitLength(lines(i), 21)
                text2 = MyArray.ConcatStringArray(text2, text3)
            Next i
        End If


        If (posPrinter1Use = True) Then
            If (posPrinter1 IsNot Nothing) Then
                If (DirectCast(posPrinter1, POSPrinter).WriteText(text2, logo, textSize, errMsg) <> POSPrinter.ERROR_TYPE.SUCCESS) Then

                    Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)

                    If (posPrinter1 IsNot Nothing) Then
                        DirectCast(posPrinter1, POSPrinter).Quit()
                        posPrinter1 = Nothing
                    End If
                    posPrinter1 = New POSPrinter(posPrinter1Name, journalUseFlag, imgPath)
                    Return 2

                End If

            Else

                errMsg = "プリンタの初期化エラー"
                Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)
                Return 1

            End If

        ElseIf (posPrinter2Use = True) Then
            If (ESCPOS.WriteText(text2, logo, textSize, errMsg) <> ESCPOS.ERROR_TYPE.SUCCESS) Then
                Return 2
            End If

        End If

        Return 0

    End Function


    ''' <summary>
    ''' kind is passed through unchanged and selects the slip layout inside the printer class.
    ''' </summary>
    Public Shared Function WriteSlip(ByVal kind As Integer, ByVal header() As String, ByVal item() As String, ByVal footer() As String, ByRef errMsg As String) As Integer


        If (posPrinter1Use = True) Then
            If (posPrinter1 IsNot Nothing) Then
                If (DirectCast(posPrinter1, POSPrinter).WriteSlip(kind, header, item, footer, errMsg) <> POSPrinter.ERROR_TYPE.SUCCESS) Then

                    Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)

                    If (posPrinter1 IsNot Nothing) Then
                        DirectCast(posPrinter1, POSPrinter).Quit()
                        posPrinter1 = Nothing
                    End If
                    posPrinter1 = New POSPrinter(posPrinter1Name, journalUseFlag, imgPath)
                    Return 2

                End If

            Else

                errMsg = "プリンタの初期化エラー"
                Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)
                Return 1

            End If

        ElseIf (posPrinter2Use = True) Then
            If (ESCPOS.WriteSlip(kind, header, item, footer, errMsg) <> ESCPOS.ERROR_TYPE.SUCCESS) Then
                Return 2
            End If

        End If

        Return 0

    End Function


    ''' <summary>
    ''' The parameter imgPath hides the shared field of the same name. The image being printed is
    ''' this argument.
    ''' </summary>
    Public Shared Function WriteImage(ByVal imgPath As String, ByRef errMsg As String) As Integer


        If (posPrinter1Use = True) Then
            If (posPrinter1 IsNot Nothing) Then
                If (DirectCast(posPrinter1, POSPrinter).WriteImage(imgPath, errMsg) <> POSPrinter.ERROR_TYPE.SUCCESS) Then

                    Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)

                    If (posPrinter1 IsNot Nothing) Then
                        DirectCast(posPrinter1, POSPrinter).Quit()
                        posPrinter1 = Nothing
                    End If
                    ' OposIF.imgPath is named explicitly so the rebuilt printer gets the stored
                    ' logo, not the image that just failed to print.
                    posPrinter1 = New POSPrinter(posPrinter1Name, journalUseFlag, OposIF.imgPath)
                    Return 2

                End If

            Else

                errMsg = "プリンタの初期化エラー"
                Call MyLog.WriteLog(errMsg, MyLog.LogType.ErrorType)
                Return 1

            End If

        ElseIf (posPrinter2Use = True) Then
            If (ESCPOS.WriteImage(imgPath, errMsg) <> ESCPOS.ERROR_TYPE.SUCCESS) Then
                Return 2
            End If

        End If

        Return 0

    End Function



End Class
