Imports System.IO
Imports System.Text

''' <summary>
''' ESC/POS receipt printer and cash drawer (printers 2/3, Config PosPrinter23Name), used by OposIF
''' when the OPOS printer is off. Each Write method lays out the same receipt part as POSPrinter's
''' method of that name, on the receipt only (an ESC/POS printer has no journal), builds it as
''' ESC/POS bytes and appends them in one write to the named device; on Linux that is a device
''' file such as /dev/usb/lp0, and any plain file path works as well.
''' </summary>
Public Class ESCPOS

    Public Enum ERROR_TYPE
        SUCCESS = 0
        OUTPUT_ERROR = 4
    End Enum

    Private Shared printerName As String = Nothing
    Private Shared imgPath As String = Nothing
    Private Shared ReadOnly syncObject As New Object

    Private Const CMD_ESC As String = ChrW(27)

    Public Shared Sub Init(ByVal printerName As String, ByVal imgPath As String)
        ESCPOS.printerName = printerName
        ESCPOS.imgPath = imgPath
    End Sub

    ''' <summary>
    ''' Sends the drawer kick pulse (pin 2, 50 ms on, 500 ms off) through the printer.
    ''' </summary>
    Public Shared Function OpenCashDrawer(ByVal printerName As String, ByRef errMsg As String) As Integer
        Return Send(printerName, New Byte() {27, 112, 0, 25, 250}, errMsg)
    End Function

    ''' <summary>
    ''' 販売額ステートメントレシート発行
    ''' </summary>
    Public Shared Function WriteSales(ByVal type As Integer, ByVal dt As DateTime, ByVal code As String, ByVal checkType As Integer, ByVal msg As String, ByRef errMsg As String) As Integer
        Dim job As MemoryStream = StartJob()
        PrintNormal(job, CMD_ESC & "|1B" & CMD_ESC & "|500uF")
        PrintNormal(job, CMD_ESC & "|N" & vbNewLine)
        PrintNormal(job, CMD_ESC & "|rA" & Now.ToString("yyyy/MM/dd(ddd) HH:mm ") & code & vbNewLine)
        If checkType = 1 Then
            PrintNormal(job, CMD_ESC & "|100uF" & CMD_ESC & "|cA" & CMD_ESC & "|4C精算" & vbNewLine & CMD_ESC & "|150uF")
        ElseIf checkType = 3 Then
            PrintNormal(job, CMD_ESC & "|100uF" & CMD_ESC & "|cA" & CMD_ESC & "|4C精算" & vbNewLine)
            PrintNormal(job, CMD_ESC & "|cA" & vbNewLine & CMD_ESC & "|cA= = = = = = = リ プ リ ン ト = = = = = = =" & vbNewLine & CMD_ESC & "|cA" & vbNewLine)
        Else
            PrintNormal(job, CMD_ESC & "|cA" & vbNewLine & CMD_ESC & "|cA= = = = = = = = = =点検= = = = = = = = = =" & vbNewLine & CMD_ESC & "|cA" & vbNewLine)
        End If
        PrintNormal(job, CMD_ESC & "|cA" & dt.ToString("yyyy年MM月dd日") & vbNewLine)
        PrintNormal(job, CMD_ESC & "|cA" & msg & vbNewLine & CMD_ESC & "|100uF")
        Return EndJob(job, 100, errMsg)
    End Function

    ''' <summary>
    ''' 明細レシート発行。Only bit 1 of type (receipt) prints here; without it nothing is sent.
    ''' </summary>
    Public Shared Function WriteReceiptDetail(ByVal type As Integer, ByVal header As String(), ByVal item As String(), ByVal footer1 As String(), ByVal barcode As String(), ByVal footer2 As String(), ByRef errMsg As String) As Integer
        If (type And 1) = 0 Then
            Return ERROR_TYPE.SUCCESS
        End If
        Dim job As MemoryStream = StartJob()
        PrintNormal(job, CMD_ESC & "|1B" & CMD_ESC & "|500uF")
        If header IsNot Nothing Then
            For i As Integer = 0 To header.Length - 1
                PrintNormal(job, CMD_ESC & "|N" & CMD_ESC & "|rA" & header(i) & vbNewLine & CMD_ESC & "|100uF")
            Next
        End If
        PrintNormal(job, CMD_ESC & "|100uF")
        If item IsNot Nothing Then
            For i As Integer = 0 To item.Length - 1
                PrintNormal(job, If(item(i) IsNot Nothing AndAlso item(i).IndexOf("合　計") >= 0, CMD_ESC & "|3C", "") & item(i) & vbNewLine & CMD_ESC & "|150uF")
            Next
        End If
        If footer1 IsNot Nothing Then
            For i As Integer = 0 To footer1.Length - 1
                PrintNormal(job, CMD_ESC & "|N" & CMD_ESC & "|rA" & footer1(i) & vbNewLine)
            Next
        End If
        If barcode IsNot Nothing AndAlso barcode.Length > 0 Then
            For i As Integer = 0 To barcode.Length - 1
                PrintNormal(job, CMD_ESC & "|200uF")
                PrintBarCode(job, barcode(i), False)
            Next
            PrintNormal(job, CMD_ESC & "|200uF")
        End If
        If footer2 IsNot Nothing Then
            For i As Integer = 0 To footer2.Length - 1
                PrintNormal(job, CMD_ESC & "|N" & CMD_ESC & "|rA" & footer2(i) & vbNewLine)
            Next
        End If
        PrintNormal(job, CMD_ESC & "|N")
        Return EndJob(job, 100, errMsg)
    End Function

    ''' <summary>
    ''' 合計レシート（領収書）発行: the stub, a cut, then the receipt itself with the slip number as
    ''' a barcode. Bit 4 of type marks training and bit 8 hides the amount.
    ''' </summary>
    Public Shared Function WriteReceiptSum(ByVal type As Integer, ByVal num As Double, ByVal total As Double, ByVal taxTotal As Double, ByVal dt As String, ByVal storeName As String, ByVal storeAddress As String, ByVal storePhoneNumber As String, ByRef errMsg As String) As Integer
        Dim job As MemoryStream = StartJob()
        Dim training As Boolean = (type And 4) <> 0
        If training Then
            PrintNormal(job, CMD_ESC & "|cA************トレーニング************" & vbNewLine)
        End If
        PrintNormal(job, CMD_ESC & "|1B")
        PrintNormal(job, CMD_ESC & "|cA" & "領収書" & vbNewLine & CMD_ESC & "|cA" & dt & vbNewLine)
        PrintNormal(job, CMD_ESC & "|rA" & "元レシート番号:" & num.ToString("0000000000") & vbNewLine)
        Cut(job, 90)
        If training Then
            PrintNormal(job, CMD_ESC & "|cA" & "************トレーニング************" & vbNewLine & CMD_ESC & "|150uF")
            PrintNormal(job, CMD_ESC & "|cA" & CMD_ESC & "|4C" & CMD_ESC & "|bC" & "  仮 領 収 書  " & vbNewLine)
        Else
            PrintNormal(job, vbNewLine & CMD_ESC & "|150uF")
            PrintNormal(job, CMD_ESC & "|cA" & CMD_ESC & "|4C" & CMD_ESC & "|bC" & "  領 収 書  " & vbNewLine)
        End If
        PrintNormal(job, CMD_ESC & "|350uF")
        PrintNormal(job, CMD_ESC & "|cA" & CMD_ESC & "|3C" & CMD_ESC & "|2uC" & "                                    様" & vbNewLine)
        PrintNormal(job, CMD_ESC & "|cA" & CMD_ESC & "|2uC" & "                                       " & vbNewLine)
        Dim amount As String = CStr(IIf((type And 8) <> 0, "".PadRight(total.ToString("#,0").Length, "*"c), total.ToString("#,#")))
        PrintNormal(job, CMD_ESC & "|cA" & CMD_ESC & "|uC" & CMD_ESC & "|3C" & "  金額 " & CMD_ESC & "|4C" & MyString.PadLeft("￥" & amount, 15) & "-" & vbNewLine)
        PrintNormal(job, CMD_ESC & "|250uF")
        PrintNormal(job, "   " & CMD_ESC & "|1C" & CMD_ESC & "|1uC" & "但   　　       　　　　             " & vbNewLine & CMD_ESC & "|150uF")
        PrintNormal(job, "   " & dt & "  上記正に領収いたしました。" & vbNewLine & vbNewLine & vbNewLine)
        PrintNormal(job, " ┌────┐  " & CMD_ESC & "|uC" & "内訳                     " & vbNewLine)
        PrintNormal(job, " │ 収  入 │  " & vbNewLine & " │        │  " & vbNewLine)
        PrintNormal(job, " │        │  " & CMD_ESC & "|uC" & "税抜金額    " & MyString.PadRight(IIf(taxTotal <> 0, (total - taxTotal).ToString("#,0"), " ").ToString, 13) & vbNewLine)
        PrintNormal(job, " │        │  " & vbNewLine & " │ 印  紙 │  " & vbNewLine)
        PrintNormal(job, " └────┘  " & CMD_ESC & "|uC" & "消費税(   %)" & MyString.PadRight(taxTotal.ToString("#,#"), 13) & vbNewLine)
        PrintNormal(job, CMD_ESC & "|500uF" & CMD_ESC & "|cA" & CMD_ESC & "|3C" & CMD_ESC & "|bC" & storeName & vbNewLine)
        PrintNormal(job, CMD_ESC & "|250uF" & CMD_ESC & "|cA" & storeAddress & vbNewLine)
        PrintNormal(job, CMD_ESC & "|250uF" & CMD_ESC & "|cA" & "TEL " & storePhoneNumber & vbNewLine)
        PrintNormal(job, "              " & vbNewLine & CMD_ESC & "|200uF")
        PrintBarCode(job, num.ToString("0000000000"), True)
        Return EndJob(job, 100, errMsg)
    End Function

    ''' <summary>
    ''' 金券発行: the stub, a cut, then the voucher. Bit 4 of type marks training.
    ''' </summary>
    Public Shared Function WriteCoupon(ByVal type As Integer, ByVal name As String, ByVal amount As Double, ByVal dt1 As String, ByVal dt2 As String, ByVal storeName As String, ByVal storeAddress As String, ByVal storePhoneNumber As String, ByRef errMsg As String) As Integer
        Dim job As MemoryStream = StartJob()
        Dim training As Boolean = (type And 4) <> 0
        PrintNormal(job, CMD_ESC & "|1B")
        If training Then
            PrintNormal(job, CMD_ESC & "|cA************トレーニング************" & vbNewLine)
        End If
        Cut(job, 90)
        If training Then
            PrintNormal(job, "************トレーニング************" & vbNewLine & CMD_ESC & "|150uF")
            PrintNormal(job, CMD_ESC & "|4C" & CMD_ESC & "|bC" & "   仮　金　券   " & vbNewLine)
        Else
            PrintNormal(job, vbNewLine & CMD_ESC & "|150uF")
            PrintNormal(job, CMD_ESC & "|4C" & CMD_ESC & "|bC" & "   金　券   " & vbNewLine)
        End If
        If name Is Nothing Then name = ""
        PrintNormal(job, CMD_ESC & "|3C" & CMD_ESC & "|2uC " & name.PadRight(30) & "様" & vbNewLine)
        PrintNormal(job, CMD_ESC & "|3C" & "金額   " & CMD_ESC & "|4C" & MyString.PadLeft("￥" & amount.ToString("#,#"), 15) & "－  " & vbNewLine & CMD_ESC & "|150uF")
        PrintNormal(job, "            " & dt2 & " まで有効です。" & vbNewLine & vbNewLine)
        PrintNormal(job, "            " & "発行日：" & dt1 & vbNewLine & vbNewLine)
        PrintNormal(job, "       " & CMD_ESC & "|3C" & CMD_ESC & "|bC" & storeName & vbNewLine)
        PrintNormal(job, "       " & storeAddress & vbNewLine)
        PrintNormal(job, "       TEL" & storePhoneNumber & vbNewLine & CMD_ESC & "|200uF")
        Return EndJob(job, 100, errMsg)
    End Function

    ''' <summary>
    ''' Prints the lines as they are, or centred, double size and bold when textSize is over 1.
    ''' </summary>
    Public Shared Function WriteText(ByVal text() As String, ByVal logo As Boolean, ByVal textSize As Integer, ByRef errMsg As String) As Integer
        Dim job As MemoryStream = StartJob()
        If logo Then
            PrintNormal(job, CMD_ESC & "|1B" & CMD_ESC & "|500uF")
        End If
        If text IsNot Nothing Then
            For i As Integer = 0 To text.Length - 1
                If textSize > 1 Then
                    PrintNormal(job, CMD_ESC & "|4C" & CMD_ESC & "|cA" & CMD_ESC & "|bC" & text(i) & vbNewLine)
                Else
                    PrintNormal(job, CMD_ESC & "|rA" & text(i) & vbNewLine)
                End If
            Next
        End If
        Return EndJob(job, 10, errMsg)
    End Function

    ''' <summary>
    ''' Prints an order slip: kind 1 with the logo and the last footer line as a barcode, kind 2
    ''' with it as the customer number. A single item line prints large and centred.
    ''' </summary>
    Public Shared Function WriteSlip(ByVal kind As Integer, ByVal header As String(), ByVal item As String(), ByVal footer As String(), ByRef errMsg As String) As Integer
        Dim job As MemoryStream = StartJob()
        If kind = 1 Then
            PrintNormal(job, CMD_ESC & "|1B")
        End If
        If header IsNot Nothing Then
            For i As Integer = 0 To header.Length - 1
                PrintNormal(job, CMD_ESC & "|rA" & header(i) & vbNewLine)
            Next
        End If
        If item IsNot Nothing AndAlso item.Length = 1 Then
            PrintNormal(job, CMD_ESC & "|4C" & CMD_ESC & "|cA" & CMD_ESC & "|bC" & item(0) & vbNewLine)
        ElseIf item IsNot Nothing Then
            For i As Integer = 0 To item.Length - 1
                PrintNormal(job, CMD_ESC & "|rA" & item(i) & vbNewLine)
            Next
        End If
        If footer IsNot Nothing AndAlso footer.Length > 0 Then
            For i As Integer = 0 To footer.Length - 2
                PrintNormal(job, CMD_ESC & "|N" & CMD_ESC & "|rA" & footer(i) & vbNewLine)
            Next
            If kind = 1 Then
                PrintNormal(job, CMD_ESC & "|200uF")
                PrintBarCode(job, footer(footer.Length - 1), True)
                PrintNormal(job, CMD_ESC & "|N" & "　　本日はようこそお越しくださいました" & vbNewLine)
            ElseIf kind = 2 Then
                PrintNormal(job, CMD_ESC & "|rAお客様番号" & footer(footer.Length - 1) & vbNewLine)
            End If
        End If
        Return EndJob(job, 10, errMsg)
    End Function

    ''' <summary>
    ''' Prints the date and the picture at imgPath, centred.
    ''' </summary>
    Public Shared Function WriteImage(ByVal imgPath As String, ByRef errMsg As String) As Integer
        Dim job As MemoryStream = StartJob()
        PrintNormal(job, CMD_ESC & "|N" & vbNewLine & CMD_ESC & "|cA" & Now.ToString("yyyy/MM/dd(ddd) HH:mm") & vbNewLine)
        PrintImage(job, imgPath)
        PrintNormal(job, CMD_ESC & "|N" & CMD_ESC & "|rA-" & vbNewLine)
        Return EndJob(job, 10, errMsg)
    End Function

#Region "ESC/POS"

    ''' <summary>
    ''' ESC @ initializes the printer, FS C 1 selects Shift_JIS and FS &amp; kanji mode.
    ''' </summary>
    Private Shared Function StartJob() As MemoryStream
        Dim job As New MemoryStream
        job.Write(New Byte() {27, 64, 28, 67, 1, 28, 38}, 0, 7)
        Return job
    End Function

    ''' <summary>
    ''' Feeds to the cutter and cuts: 100 cuts fully, any other percentage partly (GS V).
    ''' </summary>
    Private Shared Sub Cut(ByVal job As MemoryStream, ByVal percentage As Integer)
        job.Write(New Byte() {27, 100, 4, 29, 86, CByte(IIf(percentage = 100, 0, 1))}, 0, 6)
    End Sub

    Private Shared Function EndJob(ByVal job As MemoryStream, ByVal percentage As Integer, ByRef errMsg As String) As Integer
        Cut(job, percentage)
        Return Send(printerName, job.ToArray(), errMsg)
    End Function

    ''' <summary>
    ''' Writes the bytes in one go under the lock, appended to the end of a plain file.
    ''' </summary>
    Private Shared Function Send(ByVal name As String, ByVal data As Byte(), ByRef errMsg As String) As Integer
        Try
            SyncLock syncObject
                Using fs As New FileStream(name, FileMode.OpenOrCreate, FileAccess.Write)
                    If fs.CanSeek Then
                        fs.Seek(0, SeekOrigin.End)
                    End If
                    fs.Write(data, 0, data.Length)
                End Using
            End SyncLock
            Return ERROR_TYPE.SUCCESS
        Catch ex As Exception
            errMsg = "プリンタへの出力に失敗しました。" & vbNewLine & ex.Message
            Return ERROR_TYPE.OUTPUT_ERROR
        End Try
    End Function

    ''' <summary>
    ''' Turns text holding the OPOS escape sequences that POSPrinter sends (ESC|cA, ESC|rA, ESC|N,
    ''' ESC|bC, ESC|uC, ESC|1C-4C, ESC|#uF, ESC|#lF, ESC|1B) into ESC/POS commands, and the text
    ''' into Shift_JIS. As in OPOS, alignment and character attributes end with the line. Feeds
    ''' are in 1/100 mm, 8 dots to the millimetre.
    ''' </summary>
    Private Shared Sub PrintNormal(ByVal job As MemoryStream, ByVal text As String)
        Dim sjis As Encoding = Encoding.GetEncoding(932)
        Dim plain As New StringBuilder
        Dim i As Integer = 0
        While i < text.Length
            If text(i) = CMD_ESC AndAlso i + 1 < text.Length AndAlso text(i + 1) = "|"c Then
                Dim j As Integer = i + 2
                Dim num As Integer = -1
                While j < text.Length AndAlso Char.IsDigit(text(j))
                    num = CInt(IIf(num < 0, 0, num)) * 10 + AscW(text(j)) - 48
                    j += 1
                End While
                Dim code As String = ""
                While j < text.Length AndAlso Char.IsLower(text(j))
                    code &= text(j)
                    j += 1
                End While
                If j < text.Length Then
                    code &= text(j)
                    j += 1
                End If
                WriteBytes(job, sjis.GetBytes(plain.ToString))
                plain.Length = 0
                Select Case code
                    Case "N"
                        WriteBytes(job, New Byte() {27, 33, 0, 29, 33, 0, 27, 69, 0, 27, 45, 0})
                    Case "cA", "rA", "lA"
                        WriteBytes(job, New Byte() {27, 97, CByte(IIf(code = "cA", 1, IIf(code = "rA", 2, 0)))})
                    Case "bC"
                        WriteBytes(job, New Byte() {27, 69, 1})
                    Case "uC"
                        WriteBytes(job, New Byte() {27, 45, CByte(IIf(num = 2, 2, 1))})
                    Case "C"
                        ' 1 normal, 2 double width, 3 double height, 4 both.
                        WriteBytes(job, New Byte() {29, 33, CByte(Choose(Math.Max(1, Math.Min(num, 4)), 0, &H10, &H1, &H11))})
                    Case "uF"
                        Dim dots As Integer = num * 8 \ 100
                        While dots > 0
                            WriteBytes(job, New Byte() {27, 74, CByte(Math.Min(dots, 255))})
                            dots -= 255
                        End While
                    Case "lF"
                        WriteBytes(job, New Byte() {27, 100, CByte(Math.Min(Math.Max(num, 0), 255))})
                    Case "B"
                        PrintImage(job, imgPath)
                End Select
                i = j
            ElseIf text(i) = vbLf Then
                WriteBytes(job, sjis.GetBytes(plain.ToString))
                plain.Length = 0
                WriteBytes(job, New Byte() {10, 27, 97, 0, 29, 33, 0, 27, 69, 0, 27, 45, 0})
                i += 1
            Else
                If text(i) <> vbCr Then
                    plain.Append(text(i))
                End If
                i += 1
            End If
        End While
        WriteBytes(job, sjis.GetBytes(plain.ToString))
    End Sub

    Private Shared Sub WriteBytes(ByVal job As MemoryStream, ByVal data As Byte())
        job.Write(data, 0, data.Length)
    End Sub

    ''' <summary>
    ''' Code39, centred, 80 dots high, with the digits below when text is True (GS k 4).
    ''' </summary>
    Private Shared Sub PrintBarCode(ByVal job As MemoryStream, ByVal data As String, ByVal text As Boolean)
        WriteBytes(job, New Byte() {27, 97, 1, 29, 72, CByte(IIf(text, 2, 0)), 29, 104, 80, 29, 107, 4})
        WriteBytes(job, Encoding.ASCII.GetBytes(data))
        WriteBytes(job, New Byte() {0, 10, 27, 97, 0})
    End Sub

    ''' <summary>
    ''' Prints a picture centred as a raster image (GS v 0), at most 576 dots wide, a dot black where
    ''' the pixel is darker than half. A missing or unreadable file prints nothing.
    ''' </summary>
    Private Shared Sub PrintImage(ByVal job As MemoryStream, ByVal path As String)
        If path Is Nothing OrElse Not File.Exists(path) Then
            Exit Sub
        End If
        Try
            Using fs As New FileStream(path, FileMode.Open, FileAccess.Read), bmp As New Bitmap(fs)
                Dim width As Integer = Math.Min(bmp.Width, 576)
                Dim widthBytes As Integer = (width + 7) \ 8
                Dim data(widthBytes * bmp.Height - 1) As Byte
                For y As Integer = 0 To bmp.Height - 1
                    For x As Integer = 0 To width - 1
                        If bmp.GetPixel(x, y).GetBrightness() < 0.5 Then
                            data(y * widthBytes + x \ 8) = data(y * widthBytes + x \ 8) Or CByte(&H80 >> (x Mod 8))
                        End If
                    Next
                Next
                WriteBytes(job, New Byte() {27, 97, 1, 29, 118, 48, 0, CByte(widthBytes Mod 256), CByte(widthBytes \ 256), CByte(bmp.Height Mod 256), CByte(bmp.Height \ 256)})
                WriteBytes(job, data)
                WriteBytes(job, New Byte() {27, 97, 0})
            End Using
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
