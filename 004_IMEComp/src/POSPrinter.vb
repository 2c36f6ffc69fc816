''' <summary>
''' Wraps one OPOS receipt/journal printer control and turns caller data into complete printed
''' slips: sales statements, itemised receipts, receipt summaries, coupons, waiting tickets, slips,
''' free text and images. The constructor opens, claims and enables the device and stores a logo as
''' bitmap 1. Every Write method then runs the same cycle: check for a receipt station, start a
''' print transaction, send UnifiedPOS escape-sequence text, feed to the cutter and cut, check
''' ResultCode, poll until the device is idle, and end the transaction. Each one returns an integer
''' code with 0 meaning success and reports failures through errMsg. Status-update handling keeps
''' cover, paper and journal flags and reports them as a bitmask, both through CheckState and
''' through the shared ChangeState event. Quit releases the device; any Write call after it fails
''' inside its own Try block.
''' </summary>
Public Class POSPrinter

    ''' <summary>
    ''' The single control instance used by every method; it is Nothing only after Quit. Inside the
    ''' Write methods, both the With block and the Me.oposPrinter calls refer to this same object.
    ''' </summary>
    Private WithEvents oposPrinter As OPOSPOSPrinter_CCO.OPOSPOSPrinterClass

    ''' <summary>
    ''' The event is Shared, so subscribers listen at class level rather than per instance. ret
    ''' carries the same 1/2/4 bitmask that CheckState returns.
    ''' </summary>
    Public Shared Event ChangeState(ByVal ret As Integer)
    Protected Shared Sub OnChangeState(ByVal ret As Integer)
        RaiseEvent ChangeState(ret)
    End Sub

    ''' <summary>
    ''' Cover, receipt-paper and journal-paper OK flags. Each starts False, so the printer counts as
    ''' not ready until a status update sets a flag True.
    ''' </summary>
    Dim m_bStateCover As Boolean
    Dim m_bStatePaper As Boolean
    Dim m_bStateJournal As Boolean
    Dim m_bCoverSensor As Boolean
    ''' <summary>
    ''' This flag is Shared, so the most recently constructed instance decides, for all instances,
    ''' whether journal status takes part in the bitmask.
    ''' </summary>
    Private Shared journalUseFlag As Boolean = False

    ''' <summary>Write系メソッドの戻り値</summary>
    Public Enum ERROR_TYPE
        ''' <summary>
        ''' Matches the 0 that every Write method returns on success; the nonzero failure codes are
        ''' plain integers that exist only inside each method.
        ''' </summary>
        SUCCESS = 0
    End Enum

    ''' <summary>
    ''' Opens, claims and enables the named printer. The logo at imagePath is stored as bitmap 1,
    ''' which the receipts print with ESC|1B.
    ''' </summary>
    Public Sub New(ByVal deviceName As String, ByVal journal As Boolean, ByVal imagePath As String)
        ' This sets the Shared journal flag before the device is opened, so it takes effect even
        ' if Open or ClaimDevice later throws.
        journalUseFlag = journal
        oposPrinter = New OPOSPOSPrinter_CCO.OPOSPOSPrinterClass
        With oposPrinter
            .Open(deviceName)
            ' ClaimDevice takes a timeout in milliseconds, so this waits up to one second for
            ' exclusive access. The device must be claimed before DeviceEnabled can be set.
            .ClaimDevice(1000)
            .DeviceEnabled = True
            If Not imagePath Is Nothing AndAlso System.IO.File.Exists(imagePath) AndAlso .CapRecBitmap Then
                ' The logo is scaled to two thirds of the receipt line width and centred. For
                ' example, a RecLineWidth of 576 gives CInt(384) = 384, and a width of 512 gives
                ' 341.33, which rounds to 341.
                .SetBitmap(1, OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, imagePath, CInt(.RecLineWidth * 2 / 3), OPOSPOSPrinter_CCO.OposPrinter.PTR_BM_CENTER)
            End If
        End With
    End Sub

    ''' <summary>
    ''' プリンタの解放
    ''' </summary>
    Public Sub Quit()
        ' The field is set to Nothing at the end, so a second Quit does nothing. After Quit, any
        ' Write method throws on the null control inside its Try block and returns 1 or 2.
        If oposPrinter IsNot Nothing Then
            ' The teardown mirrors the constructor in reverse order: disable, then release the
            ' claim, then close.
            oposPrinter.DeviceEnabled = False
            oposPrinter.ReleaseDevice()
            oposPrinter.Close()
            oposPrinter = Nothing
        End If
    End Sub

#Region "  ◆オープン・クローズのコールバック関数 ========="

    ''' <summary>
    ''' The message is built from ResultCode and ResultCodeExtended into the local s only.
    ''' pErrorResponse is never assigned, so the value the control passed in stands.
    ''' </summary>
    Private Sub OPOSPOSPrinter_ErrorEvent(ByVal ResultCode As Integer, ByVal ResultCodeExtended As Integer, ByVal ErrorLocus As Integer, ByRef pErrorResponse As Integer)
        Dim s As String = "プリンタエラー" & vbNewLine & vbNewLine
        s += "ResultCode = " & ResultCode & vbNewLine
        s += "ResultCodeExtended = " & ResultCodeExtended
    End Sub

#End Region

#Region "  ◆印刷中の出力完了のコールバック ==============="

    ''' <summary>
    ''' This shows a modal box each time the control reports that an output request has finished.
    ''' </summary>
    Private Sub OPOSPOSPrinter_OutputCompleteEvent(ByVal OutputID As Integer)
        MsgBox("印字が終了しました。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information)
    End Sub

#End Region

    ' 20091204 POSKeyのステータスチェック用に追加
    Public Function CheckState() As Integer
        ' Builds the status bitmask from the cached flags without querying the device. Bit 1 means
        ' the cover is not OK, bit 2 means receipt paper is not OK, and bit 4 means journal paper
        ' is not OK, but only while the journal is in use. Before any status event arrives, the
        ' result is 3 without a journal or 7 with one.
        Dim ret As Integer = 0
        If m_bStateCover = False Then
            ret = ret Or 1
        End If
        If m_bStatePaper = False Then
            ret = ret Or 2
        End If
        ' When the journal is not in use, bit 4 is never set, whatever m_bStateJournal holds.
        If journalUseFlag = True Then
            If m_bStateJournal = False Then
                ret = ret Or 4
            End If
        End If
        Return ret
    End Function

    Private Sub OPOSPOSPrinter_StatusUpdateEvent(ByVal Data As Integer)

        ' Each status code updates exactly one flag. Codes that are not listed leave every flag
        ' unchanged, but the bitmask below is still recomputed and raised.
        Select Case Data
            ' カバーとか
            Case OPOSPOSPrinter_CCO.OposEvents.PTR_SUE_COVER_OK '12
                m_bStateCover = True
            Case OPOSPOSPrinter_CCO.OposEvents.PTR_SUE_COVER_OPEN '11
                m_bStateCover = False
                ' ジャーナルとか
            Case OPOSPOSPrinter_CCO.OposEvents.PTR_SUE_JRN_PAPEROK '23
                ' Journal codes are ignored while the journal is not in use, so m_bStateJournal
                ' keeps its last value.
                If journalUseFlag = True Then
                    m_bStateJournal = True
                End If
            Case OPOSPOSPrinter_CCO.OposEvents.PTR_SUE_JRN_EMPTY '21
                If journalUseFlag = True Then
                    m_bStateJournal = False
                End If
            ' Near-empty is treated the same as empty, so the journal is reported as not OK before
            ' the paper actually runs out.
            Case OPOSPOSPrinter_CCO.OposEvents.PTR_SUE_JRN_NEAREMPTY '22
                If journalUseFlag = True Then
                    m_bStateJournal = False
                End If

                'レシートとか
            Case OPOSPOSPrinter_CCO.OposEvents.PTR_SUE_REC_PAPEROK ' 26
                m_bStatePaper = True
            Case OPOSPOSPrinter_CCO.OposEvents.PTR_SUE_REC_EMPTY ' 24
                m_bStatePaper = False
            ' Near-empty receipt paper also clears the flag, which sets bit 2 in the bitmask.
            Case OPOSPOSPrinter_CCO.OposEvents.PTR_SUE_REC_NEAREMPTY ' 25
                m_bStatePaper = False
        End Select

        Dim printReady As Boolean

        If (m_bStatePaper And (m_bStateCover Or Not m_bCoverSensor)) Then
            printReady = True
        Else
            printReady = False
        End If

        ' This is the same bitmask rule as CheckState. For example, cover open, receipt OK and
        ' journal near-empty with the journal in use gives 1 Or 4 = 5.
        Dim ret2 As Integer = 0
        If m_bStateCover = False Then
            ret2 = ret2 Or 1
        End If
        If m_bStatePaper = False Then
            ret2 = ret2 Or 2
        End If
        If journalUseFlag = True Then
            If m_bStateJournal = False Then
                ret2 = ret2 Or 4
            End If
        End If

        ' A ChangeState event is raised on every status update, even when the bitmask has not
        ' changed.
        OnChangeState(ret2)

    End Sub
    ' POSKeyのステータスチェックここまで

    ''' <summary>
    ''' 販売額ステートメントレシート発行
    ''' </summary>
    Public Function WriteSales(ByVal type As Integer, ByVal dt As DateTime, ByVal code As String, ByVal checkType As Integer, ByVal msg As String, ByRef errMsg As String) As Integer
        ' The method starts at 1, the generic failure code, and ends at 0 only after the closing
        ' TransactionPrint succeeds. Other exits set 6 (no receipt station), 5 (transaction start
        ' failed), 4 (output failed) or 3 (transaction end failed).
        Dim ret As Integer = 1 ' エラーコードは1から順に(0:成功)
        Dim isErr As Boolean
        Dim CMD_ESC As String

        Try
            isErr = False
            ' ESC (character 27) prefixes every UnifiedPOS escape sequence in the strings below,
            ' such as |cA for centring, |rA for right alignment, |N for normal style and |#uF for
            ' feeding # units.
            CMD_ESC = Chr(27)

            ' プリンタ部分 --------------------------------------------------'
            With oposPrinter
                ' (1) プリンタのステータスチェック
                If Not .CapRecPresent Then
                    errMsg = "紙がありません。"
                    ret = 6
                    Exit Try
                End If

                ' (2) プリンタ排他制御開始
                .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_TRANSACTION)
                ' Between this point and the closing TransactionPrint, output is buffered as one
                ' transaction on the receipt station. The Exit Try exits above and here skip the
                ' closing call.
                If .ResultCode <> 0 Then
                    errMsg = "プリンタが使用できません。"
                    ret = 5
                    Exit Try
                End If

                ' ESC|1B prints bitmap 1, which the constructor stored only when the logo file
                ' existed and the printer supports bitmaps. A 500-unit feed follows it.
                If .CapRecBitmap Then
                    ' ロゴファイル読込
                    Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|1B")
                    ' ロゴファイル印刷反転
                    Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|500uF")
                End If

                ' レシート印刷
                .RecLineChars = 42

                ' ESC|N resets to normal style, and vbNewLine prints a blank line ahead of the
                ' body.
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|N" & vbNewLine)
                ' checkType 1 prints the settlement layout and also sends a journal copy when bit
                ' 2 of type is set. checkType 3 prints a reprint banner. Any other value prints
                ' the inspection banner. None of these branches reads bit 1 of type.
                If checkType = 1 Then
                    ' The header line takes its timestamp from the current clock, not from dt, and
                    ' appends code. dt appears only as the date line below.
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|rA" & Now.ToString("yyyy/MM/dd(ddd) HH:mm ") & code & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|100uF")
                    ' ESC|4C prints the centred title at double width and double height.
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & CMD_ESC & "|4C精算" & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|150uF")
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & dt.ToString("yyyy年MM月dd日") & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & msg & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|100uF")

                    ' ジャーナルにも出力
                    If (type And 2) <> 0 Then
                        ' The journal copy repeats the title, date and message without the code
                        ' and without the large-size sequence.
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_JOURNAL, CMD_ESC & "|rA" & Now.ToString("yyyy/MM/dd(ddd) HH:mm") & vbNewLine)
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_JOURNAL, CMD_ESC & "|cA精算" & vbNewLine)
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_JOURNAL, CMD_ESC & "|cA" & dt.ToString("yyyy年MM月dd日") & vbNewLine)
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_JOURNAL, CMD_ESC & "|cA" & msg & vbNewLine)
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_JOURNAL, CMD_ESC & "|100uF")
                    End If
                ElseIf checkType = 3 Then
                    '3.リップ
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|rA" & Now.ToString("yyyy/MM/dd(ddd) HH:mm ") & code & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|100uF")
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & CMD_ESC & "|4C精算" & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA= = = = = = = リ プ リ ン ト = = = = = = =" & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & dt.ToString("yyyy年MM月dd日") & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & msg & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|100uF")
                Else
                    ' The default branch has no 100-unit gap after the header and uses a banner
                    ' line instead of the enlarged title.
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|rA" & Now.ToString("yyyy/MM/dd(ddd) HH:mm ") & code & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA= = = = = = = = = =点検= = = = = = = = = =" & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & dt.ToString("yyyy年MM月dd日") & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & msg & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|100uF")
                End If

                ' ESC|#lF feeds RecLinesToPaperCut lines so the last printed line passes the
                ' cutter. For example, a value of 5 sends ESC|5lF.
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|" & .RecLinesToPaperCut & "lF")
                ' カット
                If .CapRecPapercut Then
                    ' CutPaper takes a percentage of the paper width, so 100 asks for a full cut.
                    .CutPaper(100)
                End If

                ' (6) 完全に印刷されるまで待つ
                If .ResultCode <> 0 Then
                    ' ResultCode holds the result of the most recent control call, here the feed
                    ' or the cut. ClearOutput discards what is still buffered, and the method then
                    ' returns 4.
                    errMsg = "プリンタへの出力に失敗しました。"
                    .ClearOutput()
                    isErr = True
                    ret = 4
                End If

                If Not isErr Then
                    ' (6) 完全に印刷されるまで待つ
                    Do Until .State = OPOSPOSPrinter_CCO.OposPrinter.PTR_S_IDLE
                        ' DoEvents keeps the Windows message loop running while State is polled,
                        ' so the UI and control events are serviced during the wait. The loop has
                        ' no timeout.
                        System.Windows.Forms.Application.DoEvents()
                    Loop

                    ' (7) プリンタ排他制御終了
                    .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_NORMAL)
                    ' The closing TransactionPrint with PTR_TP_NORMAL releases the buffered
                    ' transaction. Only a zero ResultCode here produces a return value of 0.
                    If .ResultCode <> 0 Then
                        errMsg = "プリンタが使用できません。"
                        .ClearOutput()
                        ret = 3
                    Else
                        ret = 0
                    End If
                End If

            End With

        Catch ex As Exception
            ' Any exception, including one from a control that Quit has already released, becomes
            ' code 1 with the exception text in errMsg.
            errMsg = ex.Message
            ret = 1
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 明細レシート発行
    ''' </summary>
    ''' <param name="type">明細印字タイプ</param>
    ''' <param name="header">ヘッダー文字列配列</param>
    ''' <param name="item">商品名文字列配列</param>
    ''' <param name="footer1">フッター文字列配列</param>
    ''' <param name="barcode">バーコード文字列配列</param>
    ''' <param name="footer2">フッター文字列配列</param>
    ''' <param name="errMsg">エラーメッセージ</param>
    Public Function WriteReceiptDetail(ByVal type As Integer, ByVal header As String(), ByVal item As String(), ByVal footer1 As String(), ByVal barcode As String(), ByVal footer2 As String(), ByRef errMsg As String) As Integer
        ' Bit 1 of type selects receipt output and bit 2 selects journal output. Header and item
        ' lines go to both stations; footers and barcodes go only to the receipt. The return codes
        ' are the same as in WriteSales.
        Dim ret As Integer = 1 ' エラーコードは1から順に(0:成功)
        Dim isErr As Boolean
        Dim CMD_ESC As String
        Dim i As Integer

        Try

            ' With neither bit set, the method returns 0 without touching the printer, so errMsg
            ' is left unchanged. For example, type = 4 returns 0 here.
            If (type And 1) = 0 AndAlso (type And 2) = 0 Then
                ' ジャーナルにもレシートにも出力しない場合は終了
                ret = 0
                Exit Try
            End If

            isErr = False
            CMD_ESC = Chr(27)

            ' プリンタ部分 --------------------------------------------------'
            With oposPrinter
                ' (1) プリンタのステータスチェック
                If Not .CapRecPresent Then
                    errMsg = "紙がありません。"
                    ret = 6
                    Exit Try
                End If

                ' The line width is set to 42 characters before the transaction starts, and it is
                ' set again before the header and item blocks.
                .RecLineChars = 42

                ' (2) プリンタ排他制御開始
                .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_TRANSACTION)
                If .ResultCode <> 0 Then
                    errMsg = "プリンタが使用できません。"
                    ret = 5
                    Exit Try
                End If

                ' (4) プリンタへのイメージ出力（レシートのみ）
                If .CapRecBitmap AndAlso (type And 1) <> 0 Then
                    ' ロゴファイル読込
                    Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|1B")
                    ' ロゴファイル印刷反転
                    Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|500uF")
                End If

                ' (5) プリンタへの文字出力
                '   ヘッダー
                If Not header Is Nothing AndAlso header.Length > 0 Then
                    .RecLineChars = 42
                    For i = 0 To header.Length - 1
                        If (type And 1) <> 0 Then
                            ' レシートにも印刷する場合
                            .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|N" & CMD_ESC & "|rA" & header(i) & vbNewLine)
                            .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|100uF")
                        End If
                        If (type And 2) <> 0 Then
                            ' ジャーナルにも印刷する場合
                            .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_JOURNAL, CMD_ESC & "|N" & CMD_ESC & "|rA" & header(i) & vbNewLine)
                        End If
                    Next i
                End If
                ' This feed is printed after the header block whenever receipt output is on, even
                ' when header is empty or Nothing.
                If (type And 1) <> 0 Then
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|100uF")
                End If

                '   明細
                If Not item Is Nothing AndAlso item.Length > 0 Then
                    .RecLineChars = 42
                    For i = 0 To item.Length - 1
                        If (type And 1) <> 0 Then
                            ' A line containing the total label, written with a full-width space,
                            ' is printed with ESC|3C at double height; every other item line is
                            ' printed as passed. A 150-unit feed follows every receipt item line.
                            If item(i).IndexOf("合　計") >= 0 Then
                                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|3C" & item(i) & vbNewLine)
                                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|150uF")
                            Else
                                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, item(i) & vbNewLine)
                                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|150uF")
                            End If
                        End If
                        If (type And 2) <> 0 Then
                            ' The journal receives the raw item text with no escape prefix and no
                            ' feed.
                            .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_JOURNAL, item(i) & vbNewLine)
                        End If
                    Next i
                End If

                '   フッタ（１）
                If Not footer1 Is Nothing AndAlso footer1.Length > 0 Then
                    If footer1.Length > 0 Then
                        ' The loop runs to Length - 1, so every footer1 element is printed.
                        For i = 0 To footer1.Length - 1
                            If (type And 1) <> 0 Then
                                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|N" & CMD_ESC & "|rA" & footer1(i) & vbNewLine)
                            End If
                        Next i
                    End If
                End If

                ' バーコード
                If Not barcode Is Nothing AndAlso barcode.Length > 0 Then
                    ' Each element is printed as a Code39 barcode, with height 1000 and width
                    ' RecLineWidth, centred and without readable text. Elements are skipped
                    ' silently when the printer lacks barcode support.
                    For i = 0 To barcode.Length - 1
                        If (type And 1) <> 0 Then
                            ' 改行
                            .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|200uF")
                            If .CapRecBarCode Then
                                ' バーコード印刷
                                .PrintBarCode(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, barcode(i), OPOSPOSPrinter_CCO.OposPrinter.PTR_BCS_Code39, 1000, .RecLineWidth, OPOSPOSPrinter_CCO.OposPrinter.PTR_BC_CENTER, OPOSPOSPrinter_CCO.OposPrinter.PTR_BC_TEXT_NONE)
                            End If
                        End If
                    Next i
                    ' This trailing feed and the ESC|N line below are sent to the receipt even
                    ' when bit 1 of type is clear.
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|200uF")
                End If

                '   フッタ（２）
                If Not footer2 Is Nothing AndAlso footer2.Length > 0 Then
                    For i = 0 To footer2.Length - 1
                        If (type And 1) <> 0 Then
                            .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|N" & CMD_ESC & "|rA" & footer2(i) & vbNewLine)
                        End If
                    Next i
                End If

                ' トレイラ（切取り用改行）
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|N")
                ' 改行と
                If (type And 1) <> 0 Then
                    ' The feed and cut happen only when receipt output is on. Journal-only output
                    ' ends without a cut.
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|" & .RecLinesToPaperCut & "lF")
                    ' カット
                    If .CapRecPapercut Then
                        .CutPaper(100)
                    End If
                End If

                ' (6) 完全に印刷されるまで待つ
                If .ResultCode <> 0 Then
                    ' This is the same error and finish sequence as WriteSales, with 4 for an
                    ' output failure and 3 for a failure at the end of the transaction.
                    errMsg = "プリンタへの出力に失敗しました。"
                    .ClearOutput()
                    isErr = True
                    ret = 4
                End If

                If Not isErr Then
                    ' (6) 完全に印刷されるまで待つ
                    Do Until .State = OPOSPOSPrinter_CCO.OposPrinter.PTR_S_IDLE
                        System.Windows.Forms.Application.DoEvents()
                    Loop

                    ' (7) プリンタ排他制御終了
                    .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_NORMAL)
                    If .ResultCode <> 0 Then
                        errMsg = "プリンタが使用できません。"
                        .ClearOutput()
                        ret = 3
                    Else
                        ret = 0
                    End If
                End If

            End With

        Catch ex As Exception
            errMsg = ex.Message
            ret = 1
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 合計レシート発行
    ''' </summary>
    ''' <param name="type">明細印字タイプ</param>
    ''' <param name="num">伝票番号</param>
    ''' <param name="total">総合計金額</param>
    ''' <param name="taxTotal">消費税総額</param>
    ''' <param name="dt">日付</param>
    ''' <param name="storeName">店名</param>
    ''' <param name="storeAddress">住所</param>
    ''' <param name="storePhoneNumber">電話番号</param>
    ''' <param name="errMsg">エラーメッセージ</param>
    Public Function WriteReceiptSum(ByVal type As Integer, ByVal num As Double, ByVal total As Double, ByVal taxTotal As Double, ByVal dt As String, ByVal storeName As String, ByVal storeAddress As String, ByVal storePhoneNumber As String, ByRef errMsg As String) As Integer
        ' Prints a short ticket carrying the date and the original number, cuts it partially, and
        ' then prints a formal receipt with the amount, tax breakdown, store block and a barcode
        ' of the number. Bit 2 of type adds a journal record, bit 4 marks training output, and bit
        ' 8 masks the amount. Code 7 means there is no receipt station; the other codes match
        ' WriteSales.
        Dim ret As Integer = 1 ' エラーコードは1から順に(0:成功)
        Dim isErr As Boolean
        Dim CMD_ESC As String
        Dim lineHeight As Integer
        Dim lineSpace As Integer

        Try
            isErr = False
            CMD_ESC = Chr(27)

            ' プリンタ部分 --------------------------------------------------'
            With oposPrinter
                ' (1) プリンタのステータスチェック
                If Not .CapRecPresent Then
                    ' This is the same receipt-station check as in the other Write methods, but it
                    ' returns 7 instead of 6.
                    errMsg = "このプリンタにはレシートがないので動作できません。"
                    ret = 7
                    Exit Try
                End If

                ' (2) プリンタ排他制御開始
                .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_TRANSACTION)
                If .ResultCode <> 0 Then
                    errMsg = "プリンタが使用できません。"
                    ret = 5
                    Exit Try
                End If

                .RecLineChars = 42

                ' ジャーナルにも印刷する場合（最初にまとめる）
                If (type And 2) <> 0 Then
                    ' In training mode, bit 4, the journal record also starts with the training
                    ' banner.
                    If (type And 4) <> 0 Then
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_JOURNAL, CMD_ESC & "|cA************トレーニング************" & vbNewLine)
                    End If

                    ' 日付印刷
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_JOURNAL, CMD_ESC & "|cA" & "領収書発行" & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_JOURNAL, CMD_ESC & "|cA" & dt & vbNewLine)
                    ' The number is zero-padded to ten digits, and fractions are rounded. For
                    ' example, 123 prints 0000000123 and 123.6 prints 0000000124.
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_JOURNAL, CMD_ESC & "|rA" & "元レシート番号:" & num.ToString("0000000000") & vbNewLine)
                End If
                If (type And 4) <> 0 Then
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA************トレーニング************" & vbNewLine)
                End If

                '画像の前の空行でエラーになるため一旦すみません
                If .CapRecBitmap Then
                    ' ロゴファイル読込
                    Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|1B")
                End If

                ' 再印刷（日付）
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & "領収書" & vbNewLine)

                ' This ticket carries the date string exactly as passed; the method does not parse
                ' dt.
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & dt & vbNewLine)
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|rA" & "元レシート番号:" & num.ToString("0000000000") & vbNewLine)

                ' (5) カットしてしまう
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|" & .RecLinesToPaperCut & "lF")
                If .CapRecPapercut Then
                    ' A 90 percent cut separates this ticket from the receipt that follows but
                    ' leaves it attached.
                    .CutPaper(90)
                End If

                ' .RecLineRotation = True  'だとうまくいかなかった
                If Not .CapRecRight90 OrElse InStr(.RecBarCodeRotationList, "R90") = 0 Then
                    ' This branch prints the upright layout. It is used when the printer lacks
                    ' right-90 rotation or its barcode rotation list lacks "R90"; the Else branch
                    ' prints the same content rotated. A clear bit 4 gives the normal title, and a
                    ' set bit 4 gives the training banner and the provisional title.
                    If (type And 4) = 0 Then
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, vbNewLine & CMD_ESC & "|150uF")
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & CMD_ESC & "|4C" & CMD_ESC & "|bC" & "  領 収 書  " & vbNewLine)
                    Else
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & "************トレーニング************" & vbNewLine & CMD_ESC & "|150uF")
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & CMD_ESC & "|4C" & CMD_ESC & "|bC" & "  仮 領 収 書  " & vbNewLine)
                    End If

                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|350uF")

                    ' ESC|2uC underlines with a thickness of 2. The blank run followed by the
                    ' honorific leaves an underlined space for a handwritten name.
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & CMD_ESC & "|3C" & CMD_ESC & "|2uC" & "                                    様" & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & CMD_ESC & "|2uC" & "                                       " & vbNewLine)
                    If (type And 8) <> 0 Then
                        ' Bit 8 replaces every character of the formatted total with an asterisk.
                        ' For example, total 12345 formats as "12,345", which is six characters,
                        ' so the line shows "￥******" padded to 15 by MyString.PadLeft.
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & CMD_ESC & "|uC" & CMD_ESC & "|3C" & "  金額 " & CMD_ESC & "|4C" & MyString.PadLeft("￥" & "".PadRight(total.ToString("#,0").Length, "*"c), 15) & "-" & vbNewLine)
                    Else
                        ' The "#,#" format prints nothing for zero, so a total of 0 shows only "￥"
                        ' before the dash.
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & CMD_ESC & "|uC" & CMD_ESC & "|3C" & "  金額 " & CMD_ESC & "|4C" & MyString.PadLeft("￥" & total.ToString("#,#"), 15) & "-" & vbNewLine)
                    End If
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|250uF")

                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "   " & CMD_ESC & "|1C" & CMD_ESC & "|1uC" & "但   　　       　　　　             " & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|150uF")
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "   " & dt & "  上記正に領収いたしました。" & vbNewLine & vbNewLine)
                    ' 改行幅設定
                    lineSpace = .RecLineSpacing
                    ' The current spacing and height are saved here, before either is changed, so
                    ' the restore after the transaction puts back the printer's own values.
                    lineHeight = .RecLineHeight
                    ' The box-drawing rows are printed with line height and spacing equal at 24,
                    ' so each row touches the next.
                    .RecLineHeight = 24
                    .RecLineSpacing = .RecLineHeight
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, " ┌────┐  " & CMD_ESC & "|uC" & "内訳                     " & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, " │ 収  入 │  " & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, " │        │  " & vbNewLine)
                    ' The pre-tax amount is total minus taxTotal. For example, 11000 and 1000 give
                    ' "10,000". When taxTotal is 0, a single space is padded instead.
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, " │        │  " & CMD_ESC & "|uC" & "税抜金額    " & MyString.PadRight(IIf(taxTotal <> 0, (total - taxTotal).ToString("#,0"), " ").ToString, 13) & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, " │        │  " & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, " │ 印  紙 │  " & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, " └────┘  " & CMD_ESC & "|uC" & "消費税(   %)" & MyString.PadRight(taxTotal.ToString("#,#"), 13) & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|500uF")
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & CMD_ESC & "|3C" & CMD_ESC & "|bC" & storeName & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|250uF")
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & storeAddress & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|250uF")
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & "TEL " & storePhoneNumber & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "              " & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|200uF")
                    ' (4) バーコード印刷
                    If .CapRecBarCode Then
                        ' The barcode encodes the same ten-digit number as the ticket, with
                        ' readable text printed below it.
                        .PrintBarCode(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, num.ToString("0000000000"), OPOSPOSPrinter_CCO.OposPrinter.PTR_BCS_Code39, 1000, .RecLineWidth, OPOSPOSPrinter_CCO.OposPrinter.PTR_BC_CENTER, OPOSPOSPrinter_CCO.OposPrinter.PTR_BC_TEXT_BELOW)
                    End If
                Else
                    ' From this call onward, output is rotated 90 degrees right together with
                    ' barcodes, until RotatePrint is called again with PTR_RP_NORMAL.
                    .RotatePrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposRotation.PTR_RP_RIGHT90 Or OPOSPOSPrinter_CCO.OposRotation.PTR_RP_BARCODE)
                    ' 改行幅設定
                    lineSpace = .RecLineSpacing
                    ' These are saved before the line height is changed to 12 below; the restore
                    ' after the transaction uses them.
                    lineHeight = .RecLineHeight
                    If (type And 4) = 0 Then
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, vbNewLine & CMD_ESC & "|150uF")
                        ' This string has no vbNewLine, so the "様" line that follows continues on
                        ' the same rotated line.
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|4C" & CMD_ESC & "|bC" & "  領 収 書 ")
                    Else
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "************トレーニング************" & vbNewLine & CMD_ESC & "|150uF")
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|4C" & CMD_ESC & "|bC" & "  仮 領 収 書 ")
                    End If

                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|3C" & CMD_ESC & "|2uC" & "                                    様" & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|1C" & "         " & CMD_ESC & "|2uC" & "                                                     " & vbNewLine)
                    If (type And 8) <> 0 Then
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|1C" & "         " & CMD_ESC & "|2uC" & CMD_ESC & "|3C" & "        金額   " & CMD_ESC & "|4C" & MyString.PadLeft("￥" & "".PadRight(total.ToString("#,0").Length, "*"c), 15) & "－  " & vbNewLine)
                    Else
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|1C" & "         " & CMD_ESC & "|2uC" & CMD_ESC & "|3C" & "        金額   " & CMD_ESC & "|4C" & MyString.PadLeft("￥" & total.ToString("#,#"), 15) & "－  " & vbNewLine)
                    End If
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|150uF")
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "            " & CMD_ESC & "|1C" & CMD_ESC & "|1uC" & "但   　　       　　　　             " & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "            " & dt & "  上記正に領収いたしました。" & vbNewLine & vbNewLine)
                    ' 改行幅設定
                    .RecLineHeight = 12
                    ' The rotated layout uses height and spacing 12, half the upright value.
                    .RecLineSpacing = .RecLineHeight
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "              " & vbNewLine)
                    ' Strings without vbNewLine are joined with the next PrintNormal. This places
                    ' the box column and the store name, address and phone number side by side on
                    ' one rotated line.
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "┌────┐  " & CMD_ESC & "|uC" & "内訳                     ")
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "   " & CMD_ESC & "|3C" & CMD_ESC & "|bC" & storeName & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "│ 収  入 │  " & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "│        │  " & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "│        │  " & CMD_ESC & "|uC" & "税抜金額    " & MyString.PadRight(IIf(taxTotal <> 0, (total - taxTotal).ToString("#,0"), " ").ToString, 13))
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, " " & storeAddress & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "│        │  " & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "│ 印  紙 │  " & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "└────┘  " & CMD_ESC & "|uC" & "消費税(   %)" & MyString.PadRight(taxTotal.ToString("#,#"), 13))
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "   " & "TEL " & storePhoneNumber & vbNewLine)
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, ("              ") & vbNewLine)
                    ' RecLineRotation = True にした場合だと何故かエラー（次の行に回ってくれない）
                    ' でしたので回転を止めながらバーコードを出すことにいたしました。
                    .RotatePrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposRotation.PTR_RP_NORMAL)
                    ' The feed and the barcode come after rotation has ended, so the barcode is
                    ' printed upright.
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|200uF")
                    ' (4) バーコード印刷
                    If .CapRecBarCode Then
                        .PrintBarCode(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, num.ToString("0000000000"), OPOSPOSPrinter_CCO.OposPrinter.PTR_BCS_Code39, 1000, .RecLineWidth, OPOSPOSPrinter_CCO.OposPrinter.PTR_BC_CENTER, OPOSPOSPrinter_CCO.OposPrinter.PTR_BC_TEXT_BELOW)
                    End If
                End If
                ' The final feed and full cut are shared by both layouts.
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|" & .RecLinesToPaperCut & "lF")
                ' カット
                If .CapRecPapercut Then
                    .CutPaper(100)
                End If

                ' (6) 完全に印刷されるまで待つ
                If .ResultCode <> 0 Then
                    errMsg = "プリンタへの出力に失敗しました。"
                    .ClearOutput()
                    isErr = True
                    ret = 4
                End If

                If Not isErr Then
                    ' (6) 完全に印刷されるまで待つ
                    Do Until .State = OPOSPOSPrinter_CCO.OposPrinter.PTR_S_IDLE
                        System.Windows.Forms.Application.DoEvents()
                    Loop

                    ' (7) プリンタ排他制御終了
                    .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_NORMAL)
                    If .ResultCode <> 0 Then
                        errMsg = "プリンタが使用できません。"
                        .ClearOutput()
                        ret = 3
                    Else
                        ret = 0
                    End If
                End If

                ' 改行幅元に戻す
                .RecLineSpacing = lineSpace
                ' Both the success path and the output-failure path restore spacing and height.
                ' The early exits happen before anything is saved or changed.
                .RecLineHeight = lineHeight

            End With

        Catch ex As Exception
            errMsg = ex.Message
            ret = 1
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 金券発行（１グループに１枚）
    ''' </summary>
    ''' <param name="type">発行タイプ</param>
    ''' <param name="name">顧客名</param>
    ''' <param name="amount">金額</param>
    ''' <param name="dt1">発行日付</param>
    ''' <param name="dt2">有効期限</param>
    ''' <param name="storeName">店名</param>
    ''' <param name="storeAddress">住所</param>
    ''' <param name="storePhoneNumber">電話番号</param>
    ''' <param name="errMsg">エラーメッセージ</param>
    Public Function WriteCoupon(ByVal type As Integer, ByVal name As String, ByVal amount As Double, ByVal dt1 As String, ByVal dt2 As String, ByVal storeName As String, ByVal storeAddress As String, ByVal storePhoneNumber As String, ByRef errMsg As String) As Integer
        ' Prints one rotated coupon with the customer name, amount, expiry date, issue date and
        ' store details. Bit 2 of type adds a journal record and bit 4 marks training output. Code
        ' 7 means there is no receipt station and 6 means rotation is not supported; both checks
        ' happen before the transaction starts, and the other codes match WriteSales.
        Dim ret As Integer = 1 ' エラーコードは1から順に(0:成功)
        Dim isErr As Boolean
        Dim CMD_ESC As String
        Dim lineHeight As Integer
        Dim lineSpace As Integer

        Try
            isErr = False
            CMD_ESC = Chr(27)

            ' プリンタ部分 --------------------------------------------------'
            With oposPrinter
                ' (1) プリンタのステータスチェック
                If Not .CapRecPresent Then
                    ' The rotation check below runs after this station check, so a printer with
                    ' neither returns 7.
                    errMsg = "このプリンタにはレシートがないので動作できません。"
                    ret = 7
                    Exit Try
                End If

                ' The method refuses when the printer lacks right-90 rotation or its barcode
                ' rotation list lacks "R90". Every other printer goes on to RotatePrint below.
                If Not .CapRecRight90 OrElse InStr(.RecBarCodeRotationList, "R90") = 0 Then
                    errMsg = "このプリンタには回転印字機能がないので動作できません。"
                    ret = 6
                    Exit Try
                End If

                ' (2) プリンタ排他制御開始
                .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_TRANSACTION)
                If .ResultCode <> 0 Then
                    errMsg = "プリンタが使用できません。"
                    ret = 5
                    Exit Try
                End If

                ' The line width is fixed at 42 characters after the transaction starts and before
                ' any output.
                .RecLineChars = 42

                ' The journal record is only a heading, plus the training banner in training mode;
                ' none of the coupon details are sent to the journal.
                If (type And 2) <> 0 Then
                    If (type And 4) <> 0 Then
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_JOURNAL, CMD_ESC & "|cA************トレーニング************" & vbNewLine)
                    End If
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_JOURNAL, CMD_ESC & "|cA" & "金券発行" & vbNewLine)
                End If

                ' ロゴファイル読込
                If .CapRecBitmap Then
                    Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|1B")
                End If


                ' トレーニングモードの場合はレシートにも表示
                If (type And 4) <> 0 Then
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA************トレーニング************" & vbNewLine)
                End If


                ' レシートカット
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|" & .RecLinesToPaperCut & "lF")
                ' カット
                If .CapRecPapercut Then
                    .CutPaper(90)
                End If

                ' The logo and training banner above are printed upright and separated by a 90
                ' percent cut. Everything from this call on is rotated.
                .RotatePrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposRotation.PTR_RP_RIGHT90 Or OPOSPOSPrinter_CCO.OposRotation.PTR_RP_BARCODE)

                ' 改行幅設定
                lineSpace = .RecLineSpacing
                lineHeight = .RecLineHeight

                If (type And 4) = 0 Then
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, vbNewLine & CMD_ESC & "|150uF")
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|4C" & CMD_ESC & "|bC" & "   金　券   ")
                Else
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "************トレーニング************" & vbNewLine & CMD_ESC & "|150uF")
                    .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|4C" & CMD_ESC & "|bC" & "   仮　金　券   ")
                End If

                If name Is Nothing Then name = ""
                ' A null name was turned into an empty string just above, so PadRight(30) does not
                ' throw. A name longer than 30 characters is not cut.
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|3C" & CMD_ESC & "|2uC " & name.PadRight(30) & "様" & vbNewLine)
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|1C" & "         " & CMD_ESC & "|2uC" & "                                                     " & vbNewLine)
                ' The amount uses "#,#". For example, 5000 prints "5,000", while 0 prints only
                ' "￥".
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|1C" & "         " & CMD_ESC & "|2uC" & CMD_ESC & "|3C" & "        金額   " & CMD_ESC & "|4C" & MyString.PadLeft("￥" & amount.ToString("#,#"), 15) & "－  " & vbNewLine)
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|150uF")
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "            " & CMD_ESC & "|1C" & CMD_ESC & "|1C　   　　　　　　             " & vbNewLine)
                ' dt2 is printed as the expiry date and dt1 as the issue date, both as passed,
                ' with no date parsing.
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "            " & CMD_ESC & "|1uC" & dt2 & " まで有効です。" & vbNewLine & vbNewLine)
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "            " & CMD_ESC & "|1uC" & "発行日：" & dt1 & vbNewLine & vbNewLine)
                ' 改行幅設定
                .RecLineHeight = 24
                ' Line height and spacing are set to 24 for the store block; they are restored
                ' after the transaction.
                .RecLineSpacing = .RecLineHeight
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "　　　　　  " & CMD_ESC & "|C　　        ")
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "       " & CMD_ESC & "|3C" & CMD_ESC & "|bC" & storeName & vbNewLine)
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "　 　 　　  " & vbNewLine & vbNewLine)
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "　      　  " & CMD_ESC & "|C　　        ")
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "       " & storeAddress & vbNewLine)
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "   　 　　  " & vbNewLine & vbNewLine)
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "　　　　　  " & CMD_ESC & "|C　　　　    ")
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, "       TEL" & storePhoneNumber & vbNewLine)
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|200uF")
                ' RecLineRotation = True にした場合だと何故かエラー（次の行に回ってくれない）
                ' でしたので回転を止めながらバーコードを出すことにいたしました。
                .RotatePrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposRotation.PTR_RP_NORMAL)

                ' Rotation ended just above, so the feed to the cutter and the full cut run
                ' upright.
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|" & .RecLinesToPaperCut & "lF")
                ' カット
                If .CapRecPapercut Then
                    .CutPaper(100)
                End If

                ' 完全に印刷されたことが確認されてから次印字
                If .ResultCode <> 0 Then
                    errMsg = "プリンタへの出力に失敗しました。"
                    .ClearOutput()
                    isErr = True
                    ret = 4
                End If

                If Not isErr Then
                    ' (6) 完全に印刷されるまで待つ
                    Do Until .State = OPOSPOSPrinter_CCO.OposPrinter.PTR_S_IDLE
                        System.Windows.Forms.Application.DoEvents()
                    Loop

                    ' (7) プリンタ排他制御終了
                    .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_NORMAL)
                    If .ResultCode <> 0 Then
                        errMsg = "プリンタが使用できません。"
                        .ClearOutput()
                        ret = 3
                    Else
                        ret = 0
                    End If
                End If

                ' 改行幅元に戻す
                .RecLineSpacing = lineSpace
                ' This is the same restore as in WriteReceiptSum. The early exits for station,
                ' rotation and transaction happen before anything is saved.
                .RecLineHeight = lineHeight

            End With

        Catch ex As Exception
            errMsg = ex.Message
            ret = 1
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 伝票類発行
    ''' </summary>
    Public Function WriteTest(ByVal text As String, ByRef errMsg As String) As Integer
        ' Prints a single right-aligned line of text under the logo and then cuts. The return
        ' codes are 6, 5, 4, 3, 1 and 0, as in WriteSales.
        Dim ret As Integer = 1 ' エラーコードは1から順に(0:成功)
        Dim isErr As Boolean
        Dim CMD_ESC As String
        Dim lineHeight As Integer
        Dim lineSpace As Integer

        Try
            isErr = False
            CMD_ESC = Chr(27)

            ' プリンタ部分 --------------------------------------------------'
            With oposPrinter
                ' (1) プリンタのステータスチェック（レシートの有無）
                If Not .CapRecPresent Then
                    errMsg = "このプリンタにはレシートがないので動作できません。"
                    ret = 6
                    Exit Try
                End If

                ' (2) プリンタ排他制御開始
                .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_TRANSACTION)
                If .ResultCode <> 0 Then
                    errMsg = "プリンタが使用できません。"
                    ret = 5
                    Exit Try
                End If

                ' 改行幅設定
                .RecLineChars = 42
                lineSpace = .RecLineSpacing
                lineHeight = .RecLineHeight
                ' Height and spacing are both set to 24 for this print and restored after the
                ' transaction.
                .RecLineHeight = 24
                .RecLineSpacing = .RecLineHeight

                ' (4) プリンタへのイメージ出力（レシートのみ）
                If .CapRecBitmap Then
                    ' The logo is printed with no feed after it, unlike WriteSales.
                    Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|1B")
                End If

                ' (5) プリンタへの文字出力
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|rA" & text & vbNewLine)

                ' (5) カットしてしまう
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|" & .RecLinesToPaperCut & "lF")
                If .CapRecPapercut Then
                    ' The cut percentage here is 10, compared with 100 in the receipt methods.
                    .CutPaper(10)
                End If

                ' (6) 完全に印刷されるまで待つ
                If .ResultCode <> 0 Then
                    errMsg = "プリンタへの出力に失敗しました。"
                    .ClearOutput()
                    isErr = True
                    ret = 4
                End If

                If Not isErr Then
                    ' (6) 完全に印刷されるまで待つ
                    Do Until .State = OPOSPOSPrinter_CCO.OposPrinter.PTR_S_IDLE
                        System.Windows.Forms.Application.DoEvents()
                    Loop

                    ' (7) プリンタ排他制御終了
                    .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_NORMAL)
                    If .ResultCode <> 0 Then
                        errMsg = "プリンタが使用できません。"
                        .ClearOutput()
                        ret = 3
                    Else
                        ret = 0
                    End If
                End If

                ' 改行幅元に戻す
                .RecLineSpacing = lineSpace
                .RecLineHeight = lineHeight

            End With

        Catch ex As Exception
            errMsg = ex.Message
            ret = 1
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' テキスト配列印刷
    ''' </summary>
    Public Function WriteText(ByVal text() As String, ByVal logo As Boolean, ByVal textSize As Integer, ByRef errMsg As String) As Integer
        ' Prints each element of text, either enlarged or right-aligned, with the logo optional.
        ' Exceptions return 2 here rather than 1; the other codes match WriteSales.
        Dim ret As Integer = 1 ' エラーコードは1から順に(0:成功)
        Dim isErr As Boolean
        Dim CMD_ESC As String
        Dim i As Integer

        Try
            isErr = False
            CMD_ESC = Chr(27)

            ' プリンタ部分 --------------------------------------------------'
            With oposPrinter
                ' (1) プリンタのステータスチェック（レシートの有無）
                If Not .CapRecPresent Then
                    errMsg = "このプリンタにはレシートがないので動作できません。"
                    ret = 6
                    Exit Try
                End If

                ' (2) プリンタ排他制御開始
                .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_TRANSACTION)
                If .ResultCode <> 0 Then
                    errMsg = "プリンタが使用できません。"
                    ret = 5
                    Exit Try
                End If

                ' (4) プリンタへのイメージ出力（レシートのみ）
                If .CapRecBitmap Then
                    ' logoありの場合には、ロゴ処理
                    If logo Then
                        ' ロゴファイル読込
                        Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|1B")
                        ' ロゴファイル印刷反転
                        Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|500uF")
                    End If

                End If

                ' (5) プリンタへの文字出力
                .RecLineChars = 42
                ' A null text array throws on Length, and the Catch turns that into code 2. An
                ' empty array prints only the feed and the cut.
                For i = 0 To text.Length - 1
                    ' For any textSize above 1, each line is printed centred and bold at double
                    ' width and height (ESC|4C). For textSize 1 or less, each line is
                    ' right-aligned at normal size.
                    If textSize > 1 Then
                        ' ２倍印刷
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|4C" & CMD_ESC & "|cA" & CMD_ESC & "|bC" & text(i) & vbNewLine)
                    Else
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|rA" & text(i) & vbNewLine)
                    End If
                Next i

                ' (5) カットしてしまう
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|" & .RecLinesToPaperCut & "lF")
                If .CapRecPapercut Then
                    .CutPaper(10)
                End If

                ' (6) 完全に印刷されるまで待つ
                If .ResultCode <> 0 Then
                    errMsg = "プリンタへの出力に失敗しました。"
                    .ClearOutput()
                    isErr = True
                    ret = 4
                End If

                If Not isErr Then
                    ' (6) 完全に印刷されるまで待つ
                    Do Until .State = OPOSPOSPrinter_CCO.OposPrinter.PTR_S_IDLE
                        System.Windows.Forms.Application.DoEvents()
                    Loop

                    ' (7) プリンタ排他制御終了
                    .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_NORMAL)
                    If .ResultCode <> 0 Then
                        errMsg = "プリンタが使用できません。"
                        .ClearOutput()
                        ret = 3
                    Else
                        ret = 0
                    End If
                End If

            End With

        Catch ex As Exception
            errMsg = ex.Message
            ' This method reports exceptions as 2, while most other Write methods use 1.
            ret = 2
        End Try

        Return ret

    End Function


    ''' <summary>
    ''' 待ち番号発行
    ''' </summary>
    ''' <param name="tableNumber">番号</param>
    ''' <param name="reserve">0:なし 1:予約済 2:予約前</param>
    ''' <param name="errMsg">エラーメッセージ</param>
    Public Function WriteWaiting(ByVal tableNumber As String, ByVal reserve As Integer, ByRef errMsg As String) As Integer
        ' Prints a waiting ticket with a large title, the current time, the table number in
        ' enlarged bold, an optional reservation note and three fixed guidance lines. Exceptions
        ' return 2; the other codes match WriteSales.
        Dim ret As Integer = 1 ' エラーコードは1から順に(0:成功)
        Dim isErr As Boolean
        Dim CMD_ESC As String

        Try
            isErr = False
            CMD_ESC = Chr(27)

            ' プリンタ部分 --------------------------------------------------'
            With oposPrinter
                ' (1) プリンタのステータスチェック
                If Not .CapRecPresent Then
                    errMsg = "このプリンタにはレシートがないので動作できません。"
                    ret = 6
                    Exit Try
                End If

                ' (2) プリンタ排他制御開始
                .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_TRANSACTION)
                If .ResultCode <> 0 Then
                    errMsg = "プリンタが使用できません。"
                    ret = 5
                    Exit Try
                End If

                ' The line width is fixed at 42 characters after the transaction starts.
                .RecLineChars = 42

                ' タイトル印刷
                Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|4C" & CMD_ESC & "|cA" & CMD_ESC & "|bC案 内 票" & vbNewLine)
                ' ちょっと改行
                Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|200uF")
                ' 時間印刷
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|N" & CMD_ESC & "|cA" & Now.ToString("yyyy年MM月dd日(ddd) HH時mm分 ") & vbNewLine)
                ' 大きい文字印刷
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|N" & vbNewLine)
                ' 番号提出
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|4C" & CMD_ESC & "|cA" & CMD_ESC & "|bC" & tableNumber & vbNewLine)

                ' 予約済
                If reserve = 1 Then
                    ' reserve 1 adds the reserved note and 2 adds the pre-reservation note. Any
                    ' other value, 0 included, adds no line.
                    Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|N" & CMD_ESC & "|cA" & "予約" & vbNewLine)
                    ' 予約前
                ElseIf reserve = 2 Then
                    Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|N" & CMD_ESC & "|cA" & "予約前" & vbNewLine)
                End If

                ' ちょっと改行
                Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|N" & vbNewLine)

                ' 案内メッセージ印刷
                Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|N" & "　　本日はようこそお越しくださいました" & vbNewLine)
                ' Each guidance line starts with ESC|N so that no enlarged or bold style carries
                ' over from the number above.
                Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|N" & "　　本券を持って奥までお進みください" & vbNewLine)
                Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|N" & "　　係員が案内いたします" & vbNewLine)

                ' レシートカット
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|" & .RecLinesToPaperCut & "lF")
                ' This uses the same 10 percent cut as WriteText.
                If .CapRecPapercut Then
                    .CutPaper(10)
                End If

                ' (6) 完全に印刷されるまで待つ
                If .ResultCode <> 0 Then
                    errMsg = "プリンタへの出力に失敗しました。"
                    .ClearOutput()
                    isErr = True
                    ret = 4
                End If

                If Not isErr Then
                    ' (6) 完全に印刷されるまで待つ
                    Do Until .State = OPOSPOSPrinter_CCO.OposPrinter.PTR_S_IDLE
                        System.Windows.Forms.Application.DoEvents()
                    Loop

                    ' (7) プリンタ排他制御終了
                    .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_NORMAL)
                    If .ResultCode <> 0 Then
                        errMsg = "プリンタが使用できません。"
                        .ClearOutput()
                        ret = 3
                    Else
                        ret = 0
                    End If
                End If

            End With

        Catch ex As Exception
            errMsg = ex.Message
            ret = 2
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 伝票類発行
    ''' </summary>
    ''' <param name="kind">伝票種別 1:発行券 2:伝票</param>
    ''' <param name="header">ヘッダー文字列配列</param>
    ''' <param name="item">商品名文字列配列</param>
    ''' <param name="footer">フッター文字列配列</param>
    ''' <param name="errMsg">エラーメッセージ</param>
    Public Function WriteSlip(ByVal kind As Integer, ByVal header As String(), ByVal item As String(), ByVal footer As String(), ByRef errMsg As String) As Integer
        ' Prints a header, item and footer slip. With kind 1 it adds the logo and turns the last
        ' footer element into a barcode; with kind 2 the last footer element becomes a
        ' customer-number line. Line height and spacing are 24 during the print and are restored
        ' after the transaction. The return codes match WriteSales.
        Dim ret As Integer = 1 ' エラーコードは1から順に(0:成功)
        Dim isErr As Boolean
        Dim CMD_ESC As String
        Dim lineHeight As Integer
        Dim lineSpace As Integer
        Dim i As Integer

        Try
            isErr = False
            CMD_ESC = Chr(27)

            ' プリンタ部分 --------------------------------------------------'
            With oposPrinter
                ' (1) プリンタのステータスチェック（レシートの有無）
                If Not .CapRecPresent Then
                    errMsg = "このプリンタにはレシートがないので動作できません。"
                    ret = 6
                    Exit Try
                End If

                ' (2) プリンタ排他制御開始
                .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_TRANSACTION)
                If .ResultCode <> 0 Then
                    errMsg = "プリンタが使用できません。"
                    ret = 5
                    Exit Try
                End If

                ' 改行幅設定
                .RecLineChars = 42
                lineSpace = .RecLineSpacing
                lineHeight = .RecLineHeight
                ' The original spacing and height were saved just above, before these changes.
                .RecLineHeight = 24
                .RecLineSpacing = .RecLineHeight

                ' (4) プリンタへのイメージ出力（レシートのみ）
                If kind = 1 AndAlso .CapRecBitmap Then
                    ' Only kind 1 prints the logo; kind 2 and any other kind start directly with
                    ' the header.
                    Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|1B")
                End If

                ' (5) プリンタへの文字出力
                'ヘッダー
                If Not header Is Nothing AndAlso header.Length > 0 Then
                    For i = 0 To header.Length - 1
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|rA" & header(i) & vbNewLine)
                    Next i
                End If

                '中身
                If Not item Is Nothing AndAlso item.Length > 0 Then
                    ' A single item is printed centred, bold and at double width and height. Two
                    ' or more items are each printed right-aligned at normal size.
                    If item.Length = 1 Then
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|4C" & CMD_ESC & "|cA" & CMD_ESC & "|bC" & item(0) & vbNewLine)
                    Else
                        For i = 0 To item.Length - 1
                            .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|rA" & item(i) & vbNewLine)
                        Next i
                    End If
                End If

                'フッター
                If Not footer Is Nothing AndAlso footer.Length > 0 Then
                    ' All footer elements except the last are printed as text. A single-element
                    ' footer skips this loop and is used only as the last element.
                    If footer.Length > 1 Then
                        For i = 0 To footer.Length - 2
                            .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|N" & CMD_ESC & "|rA" & footer(i) & vbNewLine)
                        Next i
                    End If
                    ' The last footer element is printed only for kind 1 or 2. With any other kind
                    ' it is dropped.
                    If kind = 1 Then
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|200uF")
                        ' The barcode is Code39 with readable text below. The welcome line after
                        ' it is printed whether or not barcodes are supported.
                        If .CapRecBarCode Then
                            ' (4) バーコード印刷
                            .PrintBarCode(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, footer(footer.Length - 1), OPOSPOSPrinter_CCO.OposPrinter.PTR_BCS_Code39, 1000, .RecLineWidth, OPOSPOSPrinter_CCO.OposPrinter.PTR_BC_CENTER, OPOSPOSPrinter_CCO.OposPrinter.PTR_BC_TEXT_BELOW)
                        End If
                        ' 番号提出
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|N" & "　　本日はようこそお越しくださいました" & vbNewLine)
                    ElseIf kind = 2 Then
                        ' チャージ番号
                        .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|rAお客様番号" & footer(footer.Length - 1))
                    End If
                End If

                ' レシートカット
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|" & .RecLinesToPaperCut & "lF")
                If .CapRecPapercut Then
                    .CutPaper(10)
                End If

                ' (6) 完全に印刷されるまで待つ
                If .ResultCode <> 0 Then
                    errMsg = "プリンタへの出力に失敗しました。"
                    .ClearOutput()
                    isErr = True
                    ret = 4
                End If

                If Not isErr Then
                    ' (6) 完全に印刷されるまで待つ
                    Do Until .State = OPOSPOSPrinter_CCO.OposPrinter.PTR_S_IDLE
                        System.Windows.Forms.Application.DoEvents()
                    Loop

                    ' (7) プリンタ排他制御終了
                    .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_NORMAL)
                    If .ResultCode <> 0 Then
                        errMsg = "プリンタが使用できません。"
                        .ClearOutput()
                        ret = 3
                    Else
                        ret = 0
                    End If
                End If

                ' 改行幅元に戻す（後続にあわせる）
                .RecLineSpacing = lineSpace
                ' Spacing and height are restored on both the success path and the output-failure
                ' path.
                .RecLineHeight = lineHeight

            End With

        Catch ex As Exception
            errMsg = ex.Message
            ret = 1
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 伝票類発行
    ''' </summary>
    Public Function WriteImage(ByVal imgPath As String, ByRef errMsg As String) As Integer
        ' Prints a centred timestamp, then the image file as bitmap 2 scaled to two thirds of the
        ' line width, then a closing dash line and a cut. Exceptions return 2 rather than 1.
        Dim ret As Integer = 1 ' エラーコードは1から順に(0:成功)
        Dim isErr As Boolean
        Dim CMD_ESC As String

        Try
            isErr = False
            CMD_ESC = Chr(27)
            ' プリンタ部分 --------------------------------------------------'
            With oposPrinter
                ' (1) プリンタのステータスチェック（レシートの有無）
                If Not .CapRecPresent Then
                    errMsg = "このプリンタには用紙がないので動作できません。"
                    ret = 6
                    Exit Try
                End If

                ' (2) プリンタ排他制御開始
                .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_TRANSACTION)
                If .ResultCode <> 0 Then
                    errMsg = "プリンタが使用できません。"
                    ret = 5
                    Exit Try
                End If
                .RecLineChars = 42

                ' (5) プリンタへの文字出力
                Me.oposPrinter.PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|N" & vbNewLine)
                ' The timestamp comes from the current clock at the moment of the call.
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|cA" & Now.ToString("yyyy/MM/dd(ddd) HH:mm") & vbNewLine)

                ' (5) プリンタへのイメージ出力（レシートのみ）
                If Not imgPath Is Nothing AndAlso imgPath.Length > 0 AndAlso System.IO.File.Exists(imgPath) AndAlso .CapRecBitmap Then
                    ' Each call stores the image again under number 2, so bitmap 1, the
                    ' constructor's logo, is left unchanged. A path that is null, empty or missing
                    ' skips the image but still prints the rest.
                    .SetBitmap(2, OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, imgPath, CInt(.RecLineWidth * 2 / 3), OPOSPOSPrinter_CCO.OposPrinter.PTR_BM_CENTER)
                    If .ResultCode <> 0 Then
                        ' Both image-failure codes reuse numbers from other exits: 5 also means
                        ' the transaction did not start, and 6 also means there is no receipt
                        ' station.
                        If .ResultCode = 106 And .ResultCodeExtended = 10019 Then
                            ' 	幅がプリンタ幅より大きいというエラー
                            ret = 5
                        Else
                            'Printing Not Implemented for this type of paper.
                            ret = 6
                        End If
                        ' After ClearOutput, Exit Try returns directly, so the dash line and the
                        ' cut are not printed.
                        errMsg = "プリンタへの出力に失敗しました。"
                        .ClearOutput()
                        Exit Try
                    Else
                        ' 改行拡張（必須）
                        .PrintNormal(2, CMD_ESC & "|2B")
                    End If
                End If

                ' (5) プリンタへの文字出力
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|N" & CMD_ESC & "|rA-" & vbNewLine)

                ' (5) カットしてしまう
                .PrintNormal(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, CMD_ESC & "|" & .RecLinesToPaperCut & "lF")
                ' カット
                If .CapRecPapercut Then
                    ' This uses the same 10 percent cut as the other short slips.
                    .CutPaper(10)
                End If

                ' 完全に印刷されたことが確認されてから次印字
                If .ResultCode <> 0 Then
                    errMsg = "プリンタへの出力に失敗しました。"
                    .ClearOutput()
                    isErr = True
                    ret = 4
                End If

                If Not isErr Then
                    ' (6) 完全に印刷されるまで待つ
                    Do Until .State = OPOSPOSPrinter_CCO.OposPrinter.PTR_S_IDLE
                        System.Windows.Forms.Application.DoEvents()
                    Loop

                    ' (7) プリンタ排他制御終了
                    .TransactionPrint(OPOSPOSPrinter_CCO.OposPrinter.PTR_S_RECEIPT, OPOSPOSPrinter_CCO.OposPrinter.PTR_TP_NORMAL)
                    If .ResultCode <> 0 Then
                        errMsg = "プリンタが使用できません。"
                        .ClearOutput()
                        ret = 3
                    Else
                        ret = 0
                    End If
                End If

            End With

        Catch ex As Exception
            errMsg = ex.Message
            ' An exception, such as one from a control that Quit has already released, is reported
            ' as 2 with the exception text in errMsg.
            ret = 2
        End Try

        Return ret

    End Function

End Class
