' Prints slips, bill documents and line-list reports on a configured printer, either directly or
' through a modal print preview. Each Start method stores its data and layout settings in instance
' fields, works out an initial page count, and starts a background thread that runs StartThread.
' StartThread builds a PrintDocument whose PrintPage handler, pd_PrintPage, picks a drawing
' routine from printType (and from billPrintType for bills). Each routine draws one page from the
' shared fields, advances page and sets HasMorePages, so the fields must stay unchanged until the
' job ends. Preview dialogs are opened on the owner form's thread.
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Text

''' <summary>
''' Each Start call overwrites the fields that the drawing routines read on the printing thread, so
''' one instance should carry one job at a time.
''' </summary>
Public Class Printer2

    Private _finish As Boolean = False

    ''' <summary>
    ''' Chooses the drawing routine in pd_PrintPage: Start1 sets 1, Start2 sets 2 and so on up to
    ''' Start6 setting 6; the initial 0 matches no routine.
    ''' </summary>
    Private printType As Integer = 0

    ''' <summary>
    ''' Read once when the instance is created, so every job from this instance goes to the same
    ''' printer; StartThread does nothing when it is Nothing or empty.
    ''' </summary>
    Private printerName As String = Config.GetOutSaleSlipPrinter
    ''' <summary>
    ''' Each Start method overwrites this; it is used only as the name given to the custom
    ''' PaperSize.
    ''' </summary>
    Private paperSizeName As String = "OutStoreSlip"
    ''' <summary>
    ''' Width and height go to PaperSize, which measures them in hundredths of an inch; every Start
    ''' method reads them from Config again.
    ''' </summary>
    Private paperWidth As Integer = Config.GetOutSaleSlipPrinterWidth
    Private paperHeight As Integer = Config.GetOutSaleSlipPrinterHeight

    ''' <summary>
    ''' Current 1-based page, advanced by the drawing routine after each page and reset to 1 after
    ''' the last page, so a later rendering of the same document starts from the beginning.
    ''' </summary>
    Private page As Integer = 0
    ''' <summary>
    ''' Total pages; a routine reports no more pages when page equals it. For bill layouts 3 and 4
    ''' it starts at one page per bill and grows while printing.
    ''' </summary>
    Private pageSize As Integer = 0

    ''' <summary>
    ''' Only replaced when a Start method receives a form, so it can still hold an earlier job's
    ''' form.
    ''' </summary>
    Private owner As Form = Nothing
    ''' <summary>
    ''' Set True only when an owner form was given, so ShowPreviewDialog always has a form whose
    ''' bounds it can copy.
    ''' </summary>
    Private preview As Boolean = False

    'Print1
    Private slipLine As Integer = 15

    ''' <summary>
    ''' Drawn after the customer-code label on both copies of the slip.
    ''' </summary>
    Private targetCode As Double = 0

    Private name As String = Nothing

    Private targetPhone As String = Nothing
    Private targetAddress1 As String = Nothing
    Private targetAddress2 As String = Nothing

    ''' <summary>
    ''' Printed as twelve zero-padded digits in the slip header.
    ''' </summary>
    Private slipCode As Double = 0
    Private dt As DateTime = Nothing
    ''' <summary>
    ''' Parallel arrays for the slip rows: goodsName fixes the row count, and every other array is
    ''' read at the same index, so each must be at least as long as goodsName.
    ''' </summary>
    Private goodsName() As String = Nothing
    Private quantity() As Integer = Nothing
    Private caseQuantity() As Integer = Nothing
    Private price() As Double = Nothing
    Private amount() As Double = Nothing
    Private unitAmount() As Integer = Nothing
    Private capacity() As Double = Nothing
    Private tax() As String = Nothing

    ''' <summary>
    ''' The tax figures and total are printed only on the slip's last page.
    ''' </summary>
    Private outTaxTarget As Double = 0
    Private outTax As Double = 0

    Private inTaxTarget As Double = 0
    Private inTax As Double = 0

    Private nonTax As Double = 0

    Private total As Double = 0

    ''' <summary>
    ''' Drawn into a 233 by 27 rectangle, so longer text wraps and is clipped there.
    ''' </summary>
    Private notes As String = Nothing

    'Print2
    Private bill() As VP880.billStructure = Nothing

    ''' <summary>
    ''' Chooses the bill layout in pd_PrintPage: 1 Ichiran (a 25-row list), 2 Kagami (two bills per
    ''' sheet), 3 Motocho (one bill per page plus detail lines), 4 Seikyusho (one bill per page plus
    ''' detail lines, with a header block on its first page).
    ''' </summary>
    Private billPrintType As Integer = 0

    'Print3
    Private line01() As String = Nothing
    ''' <summary>
    ''' line02 holds one string per goods-table page; line1 and line2 are shared by printTypes 3 to
    ''' 6, each Start method setting only the ones it uses.
    ''' </summary>
    Private line02() As String = Nothing
    Private line1() As String = Nothing
    Private line2() As String = Nothing

    ''' <summary>
    ''' Rows per page: 25 for GoodsTable, 50 for WriteLine1 and WriteLine3, and 150 for WriteLine2,
    ''' which splits them into three columns of 50.
    ''' </summary>
    Private start3PageLine As Integer = 25
    Private start4PageLine As Integer = 50
    Private start5PageLine As Integer = 150

    'Print4
    Private line1Draw() As Boolean = Nothing

    ''' <summary>
    ''' Cursor into bill for layouts 2 to 4, kept between PrintPage calls: billIdx1 is the bill
    ''' being drawn (the first of the pair in layout 2) and billIdx2 the continuation page within
    ''' that bill's detail lines.
    ''' </summary>
    Private billIdx1 As Integer = 0
    Private billIdx2 As Integer = 0

    '画像データ
    Private Shared _bmp1 As System.Drawing.Image = Nothing
    ''' <summary>
    ''' Shared by all instances and loaded through OutSlipPath1 to OutSlipPath4: _bmp1 is the slip
    ''' background, _bmp2 and _bmp3 the first and later pages of layout 4, and _bmp4 the layout 2
    ''' background.
    ''' </summary>
    Private Shared _bmp2 As System.Drawing.Image = Nothing
    Private Shared _bmp3 As System.Drawing.Image = Nothing
    Private Shared _bmp4 As System.Drawing.Image = Nothing


    '納品書テスト
    Public Sub Start1(ByVal targetCode As Double, ByVal name As String, ByVal targetPhone As String, _
                                                        ByVal targetaddress1 As String, ByVal targetaddress2 As String, ByVal slipCode As Double, _
                                                        ByVal dt As DateTime, ByVal goodsName() As String, _
                                                        ByVal quantity() As Integer, ByVal caseQuantity() As Integer, ByVal price() As Double, _
                                                        ByVal amount() As Double, ByVal unitAmount() As Integer, _
                                                        ByVal capacity() As Double, ByVal tax() As String, _
                                                        ByVal outTaxTarget As Double, ByVal outTax As Double, _
                                                        ByVal inTaxTarget As Double, ByVal inTax As Double, ByVal nonTax As Double, _
                                                        ByVal total As Double, ByVal notes As String, ByVal owner As Form, ByVal printFlag As Integer)

        ' Starts the two-copy slip job drawn by CustomeDetailSlip; unlike the other Start methods
        ' it has no guard against missing data.
        printType = 1

        paperSizeName = "OutStoreSlip1"
        paperWidth = Config.GetOutSaleSlipPrinterWidth
        paperHeight = Config.GetOutSaleSlipPrinterHeight
        page = 1
        ' Rows divided by 15, rounded up: 31 rows give 30 \ 15 + 1 = 3 pages, the last holding one
        ' row. goodsName must not be Nothing, since its Length is read; an empty array still
        ' yields one page because -1 \ 15 is 0.
        pageSize = (goodsName.Length - 1) \ slipLine + 1
        preview = False

        ' The arrays are stored as references to the caller's arrays, so the caller must leave
        ' them unchanged until printing ends.
        Me.targetCode = targetCode
        Me.name = name
        Me.targetPhone = targetPhone
        Me.targetAddress1 = targetaddress1
        Me.targetAddress2 = targetaddress2
        Me.slipCode = slipCode
        Me.dt = dt
        Me.goodsName = goodsName
        Me.quantity = quantity
        Me.caseQuantity = caseQuantity
        Me.price = price
        Me.amount = amount
        Me.unitAmount = unitAmount
        Me.capacity = capacity
        Me.tax = tax
        Me.outTaxTarget = outTaxTarget
        Me.outTax = outTax
        Me.inTaxTarget = inTaxTarget
        Me.inTax = inTax
        Me.nonTax = nonTax
        Me.total = total
        Me.notes = notes

        ' Preview needs an owner form; printFlag 0 asks for preview and any other value prints
        ' directly. Without a form the job always prints directly.
        If owner IsNot Nothing Then

            Me.owner = owner

            If printFlag = 0 Then
                Me.preview = True
            Else
                Me.preview = False
            End If

        Else
            Me.preview = False
        End If

        ' Printing runs on its own thread so the caller returns at once; being a background
        ' thread, it does not keep the process alive on exit.
        Dim thread As Thread = New Thread(AddressOf StartThread)
        thread.Name = "Printer1"
        thread.IsBackground = True
        thread.Start()
    End Sub

    '請求書
    Public Sub Start2(ByVal bill() As VP880.billStructure, ByVal billPrintType As Integer, ByVal owner As Form, ByVal printFlag As Integer)

        ' A missing or empty bill array does nothing: no fields change and no thread starts.
        If bill IsNot Nothing AndAlso bill.Length > 0 Then
            printType = 2

            paperSizeName = "Slip2"
            paperWidth = Config.GetOutSaleSlipPrinterWidth
            paperHeight = Config.GetOutSaleSlipPrinterHeight

            page = 1
            ' One page per bill as a default, replaced below for layouts 1 to 4.
            pageSize = bill.Length

            Me.billPrintType = billPrintType

            If billPrintType = 1 Then
                ' 25 bills per list page: 60 bills give 59 \ 25 + 1 = 3 pages.
                pageSize = (bill.Length - 1) \ 25 + 1
            ElseIf billPrintType = 2 Then
                ' The cursors are reset only for the layouts that use them. Layout 2 pairs bills,
                ' so 5 bills give 4 \ 2 + 1 = 3 sheets, and the last sheet has only its upper
                ' half.
                billIdx1 = 0
                billIdx2 = 0
                pageSize = (bill.Length - 1) \ 2 + 1
            ElseIf billPrintType = 3 Then
                ' Layouts 3 and 4 start with one page per bill; Motocho and Seikyusho add a page
                ' each time a bill's detail lines spill onto another page.
                billIdx1 = 0
                billIdx2 = 0
                pageSize = bill.Length
            ElseIf billPrintType = 4 Then
                billIdx1 = 0
                billIdx2 = 0
                pageSize = bill.Length
            End If

            If owner IsNot Nothing Then

                Me.owner = owner

                If printFlag = 0 Then
                    Me.preview = True
                Else
                    Me.preview = False
                End If

            Else
                Me.preview = False
            End If

            Me.bill = bill

            Dim thread As Thread = New Thread(AddressOf StartThread)
            thread.Name = "Printer2"
            thread.IsBackground = True
            thread.Start()


        End If

    End Sub

    '商品別元帳
    Public Sub Start3(ByVal line01() As String, ByVal line02() As String, ByVal line1() As String, _
                      ByVal line2() As String, ByVal owner As Form, ByVal printFlag As Integer)

        ' line1 fixes the row count. line2 is read at the same indexes and line02 once per page,
        ' so they must cover line1's length and pageSize.
        If line1 IsNot Nothing AndAlso line1.Length > 0 Then

            printType = 3

            paperSizeName = "Slip3"
            paperWidth = Config.GetOutSaleSlipPrinterWidth
            paperHeight = Config.GetOutSaleSlipPrinterHeight

            page = 1
            ' 25 rows per page: 26 rows give 25 \ 25 + 1 = 2 pages, the second with one row.
            pageSize = (line1.Length - 1) \ start3PageLine + 1

            If owner IsNot Nothing Then

                Me.owner = owner

                If printFlag = 0 Then
                    Me.preview = True
                Else
                    Me.preview = False
                End If

            Else
                Me.preview = False
            End If

            Me.line01 = line01
            Me.line02 = line02
            Me.line1 = line1
            Me.line2 = line2

            Dim thread As Thread = New Thread(AddressOf StartThread)
            thread.Name = "Printer3"
            thread.IsBackground = True
            thread.Start()

        End If

    End Sub

    '得意先元帳・仕入先元帳印字
    Public Sub Start4(ByVal line() As String, ByVal owner As Form, ByVal printFlag As Integer, Optional ByVal lineDraw() As Boolean = Nothing)

        If line IsNot Nothing AndAlso line.Length > 0 Then

            printType = 4

            paperSizeName = "Slip4"
            paperWidth = Config.GetOutSaleSlipPrinterWidth
            paperHeight = Config.GetOutSaleSlipPrinterHeight

            page = 1
            ' 50 rows per page: 120 rows give 119 \ 50 + 1 = 3 pages, with 20 rows on the last.
            pageSize = (line.Length - 1) \ start4PageLine + 1

            If owner IsNot Nothing Then

                Me.owner = owner

                If printFlag = 0 Then
                    Me.preview = True
                Else
                    Me.preview = False
                End If

            Else
                Me.preview = False
            End If

            Me.line1 = line
            ' lineDraw is optional; leaving it Nothing makes WriteLine1 underline every row.
            Me.line1Draw = lineDraw

            Dim thread As Thread = New Thread(AddressOf StartThread)
            thread.Name = "Printer4"
            thread.IsBackground = True
            thread.Start()

        End If

    End Sub

    '伝票集計(Detail)
    Public Sub Start5(ByVal line1() As String, ByVal line2() As String, ByVal owner As Form)

        If line1 IsNot Nothing AndAlso line1.Length > 0 Then
            printType = 5

            paperSizeName = "Slip5"
            paperWidth = Config.GetOutSaleSlipPrinterWidth
            paperHeight = Config.GetOutSaleSlipPrinterHeight

            page = 1
            ' 150 rows per page: 320 rows give 319 \ 150 + 1 = 3 pages, with 20 rows on the last.
            pageSize = (line1.Length - 1) \ start5PageLine + 1

            ' There is no printFlag here, so any owner form means preview.
            If owner IsNot Nothing Then
                Me.owner = owner
                preview = True
            Else
                preview = False
            End If

            Me.line1 = line1
            Me.line2 = line2

            Dim thread As Thread = New Thread(AddressOf StartThread)
            thread.Name = "Printer5"
            thread.IsBackground = True
            thread.Start()

        End If

    End Sub

    ''' <summary>
    ''' Pages like Start4, at 50 rows per page, but the rows are drawn by WriteLine3, which skips
    ''' empty rows and takes no underline flags.
    ''' </summary>
    Public Sub Start6(ByVal line() As String, ByVal owner As Form, ByVal printFlag As Integer)

        If line IsNot Nothing AndAlso line.Length > 0 Then

            printType = 6

            paperSizeName = "Slip6"
            paperWidth = Config.GetOutSaleSlipPrinterWidth
            paperHeight = Config.GetOutSaleSlipPrinterHeight

            page = 1
            pageSize = (line.Length - 1) \ start4PageLine + 1

            If owner IsNot Nothing Then

                Me.owner = owner

                If printFlag = 0 Then
                    Me.preview = True
                Else
                    Me.preview = False
                End If

            Else
                Me.preview = False
            End If

            Me.line1 = line

            Dim thread As Thread = New Thread(AddressOf StartThread)
            thread.Name = "Printer6"
            thread.IsBackground = True
            thread.Start()

        End If

    End Sub

    Public Sub FinishControl()
        Me._finish = True
    End Sub

    Private Delegate Sub ShowpreviewDialogInvoker(ByVal prv As PrintPreviewDialog, ByVal owner As Form)

    ''' <summary>
    ''' Places the preview over the owner form's bounds at 100% zoom, then passes it to
    ''' ShowPreviewDialog1 to open it. If the dialog reports that it belongs to another thread, the
    ''' whole call is first marshalled there.
    ''' </summary>
    Private Sub ShowPreviewDialog(ByVal prv As PrintPreviewDialog, ByVal owner As Form)

        If prv.InvokeRequired Then
            prv.Invoke(New ShowpreviewDialogInvoker(AddressOf ShowPreviewDialog), prv, owner)
        Else

            ' With a manual start position the dialog takes the bounds copied from the owner
            ' instead of a position chosen by the system.
            prv.StartPosition = FormStartPosition.Manual
            prv.WindowState = FormWindowState.Maximized
            prv.SetBounds(owner.Bounds.X, owner.Bounds.Y, owner.Bounds.Width, owner.Bounds.Height)
            ' Zoom 1 shows the page at actual size instead of fitting it to the window.
            prv.PrintPreviewControl.Zoom = 1

            ShowPreviewDialog1(prv, owner)

        End If

    End Sub

    Private Delegate Sub ShowpreviewDialog1Invoker(ByVal prv As PrintPreviewDialog, ByVal owner As Form)

    ''' <summary>
    ''' Opens the dialog modally on the owner's UI thread. From the printing thread, owner.Invoke
    ''' re-enters through ShowPreviewDialog rather than through this method, so the layout steps run
    ''' again on the UI thread before this method is reached with InvokeRequired False.
    ''' </summary>
    Private Sub ShowPreviewDialog1(ByVal prv As PrintPreviewDialog, ByVal owner As Form)

        If owner.InvokeRequired Then
            owner.Invoke(New ShowpreviewDialog1Invoker(AddressOf ShowPreviewDialog), prv, owner)
        Else
            ' ShowDialog returns only when the user closes the preview; the dialog is then
            ' disposed, and the printing thread, waiting in Invoke, can finish.
            prv.ShowDialog(owner)
            prv.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Runs on the printing thread. It builds the document, attaches pd_PrintPage and either shows
    ''' a preview or prints at once; with no printer name configured, nothing is printed or shown.
    ''' </summary>
    Private Sub StartThread()

        If printerName IsNot Nothing AndAlso printerName.Length > 0 Then

            Dim pdocument As PrintDocument = New PrintDocument
            AddHandler pdocument.PrintPage, AddressOf pd_PrintPage
            pdocument.PrinterSettings.PrinterName = printerName
            ' A custom paper size built from the fields set by the Start method.
            pdocument.DefaultPageSettings.PaperSize = New PaperSize(paperSizeName, paperWidth, paperHeight)

            If preview Then

                Dim prv As PrintPreviewDialog = New PrintPreviewDialog
                prv.Document = pdocument
                prv.ShowIcon = False

                ' For the slip and bill jobs the preview's print button is hidden, found by name
                ' among the dialog's controls, so those jobs can only be viewed in preview; if the
                ' tool strip is not found the button stays.
                If printType = 1 OrElse printType = 2 Then
                    Dim toolStrip1 As ToolStrip = TryCast(prv.Controls("toolStrip1"), ToolStrip)
                    If toolStrip1 IsNot Nothing Then
                        toolStrip1.Items("printToolStripButton").Visible = False
                    End If
                End If

                ShowPreviewDialog(prv, owner)

            Else
                ' StandardPrintController prints without the default printing-progress window.
                pdocument.PrintController = New StandardPrintController
                pdocument.Print()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Called by the PrintDocument once for each page. The routine it calls sets HasMorePages and
    ''' advances page; a printType or billPrintType outside the listed values draws a blank page and
    ''' leaves HasMorePages False, which ends the job.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        If printType = 1 Then
            CustomeDetailSlip(e)
        ElseIf printType = 2 Then

            If billPrintType = 1 Then
                Ichiran(e)
            ElseIf billPrintType = 2 Then
                Kagami(e)
            ElseIf billPrintType = 3 Then
                Motocho(e)
            ElseIf billPrintType = 4 Then
                Seikyusho(e)
            End If

        ElseIf printType = 3 Then
            GoodsTable(e)
        ElseIf printType = 4 Then
            WriteLine1(e)
        ElseIf printType = 5 Then
            WriteLine2(e)
        ElseIf printType = 6 Then
            WriteLine3(e)
        End If

    End Sub

    ''' <summary>
    ''' Loads the slip background shared by all instances. A path that does not exist leaves the
    ''' current image in place, and DrawImage rejects Nothing, so an image must be loaded before a
    ''' slip is drawn.
    ''' </summary>
    Public Shared Sub OutSlipPath1(ByVal path As String)

        If My.Computer.FileSystem.FileExists(path) Then
            _bmp1 = System.Drawing.Image.FromFile(IO.Path.GetFullPath(path))
        End If

    End Sub

    ''' <summary>
    ''' Loads the first-page image for layout 4; it is kept unchanged when the file does not exist.
    ''' </summary>
    Public Shared Sub OutSlipPath2(ByVal path As String)

        If My.Computer.FileSystem.FileExists(path) Then
            _bmp2 = System.Drawing.Image.FromFile(IO.Path.GetFullPath(path))
        End If

    End Sub

    ''' <summary>
    ''' Loads the continuation-page image for layout 4; it is kept unchanged when the file does not
    ''' exist.
    ''' </summary>
    Public Shared Sub OutSlipPath3(ByVal path As String)

        If My.Computer.FileSystem.FileExists(path) Then
            _bmp3 = System.Drawing.Image.FromFile(IO.Path.GetFullPath(path))
        End If

    End Sub

    ''' <summary>
    ''' Loads the layout 2 background; it is kept unchanged when the file does not exist.
    ''' </summary>
    Public Shared Sub OutSlipPath4(ByVal path As String)

        If My.Computer.FileSystem.FileExists(path) Then
            _bmp4 = System.Drawing.Image.FromFile(IO.Path.GetFullPath(path))
        End If

    End Sub


    '納品書テスト
    Private Sub CustomeDetailSlip(ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        ' One sheet carries two copies of the same page of rows: the upper copy at offset 0 and
        ' the lower one shifted down by h = 582, so every y coordinate below adds h * i.
        Dim h As Integer = 582

        For i As Integer = 0 To 1

            ' The background image is scaled by 1.06 in both directions.
            e.Graphics.DrawImage(_bmp1, 75, 175 + h * i, CInt(_bmp1.Width * 1.06), CInt(_bmp1.Height * 1.06))

            If i = 0 Then

                Dim pn As Pen = New Pen(Color.Black, 1)
                pn.DashStyle = Drawing2D.DashStyle.DashDotDot

                ' Short dashed ticks at both page edges mark the boundary between the copies at y
                ' 582; the full-width dashed line between them is drawn only in preview.
                e.Graphics.DrawLine(pn, 35, 582, 38, 582)
                e.Graphics.DrawLine(pn, 812, 582, 815, 582)

                If Me.preview Then
                    e.Graphics.DrawLine(pn, 50, 582, 800, 582)
                End If
            End If

            '納品書兼請求書
            Dim str As String = "　納　品　書　"

            ' The literal is replaced at once by the configured title, and for the lower copy both
            ' assignments below do the same, so only the Config values reach the page.
            str = Config.GetOutSaleSlip11()

            If i = 1 Then
                str = "請求書兼領収書"
                str = Config.GetOutSaleSlip12()
            End If

            e.Graphics.DrawString(str, New Font("ＭＳ ゴシック", 14), Brushes.Black, 350, 35 + h * i)

            '請求書文章
            If i = 1 Then
                ' This extra configured text appears only on the lower copy.
                e.Graphics.DrawString(Config.GetOutSaleSlip13(), New Font("ＭＳ ゴシック", 10), Brushes.Black, 60 + 18, 524 + 14 + h * i)
            End If

            '得意先住所
            e.Graphics.DrawString(targetAddress1, New Font("ＭＳ ゴシック", 10), Brushes.Black, 90, 80 + h * i)
            ' Address lines may be Nothing; DrawString then draws nothing for them.
            e.Graphics.DrawString(targetAddress2, New Font("ＭＳ ゴシック", 10), Brushes.Black, 90, 93 + h * i)


            '得意先名
            e.Graphics.DrawString(MyString.PadRight(name, 26) + "　様", New Font("ＭＳ ゴシック", 14), Brushes.Black, 80, 110 + h * i)

            '得意先コード
            e.Graphics.DrawString("得意先コード：" & targetCode, New Font("ＭＳ ゴシック", 10), Brushes.Black, 330, 145 + h * i)

            '得意先電話番号
            e.Graphics.DrawString(targetPhone, New Font("ＭＳ ゴシック", 10), Brushes.Black, 330, 160 + h * i)

            '発行番号
            If pageSize > 1 Then
                ' Shown only when the slip needs more than one page, e.g. (2/3) on page 2 of 3.
                e.Graphics.DrawString("(" & page & "/" & pageSize & ")", New Font("ＭＳ Ｐゴシック", 8), Brushes.Black, 745, 108 + h * i)
            End If

            '伝票番号
            Dim idx As Integer = 0

            ' Twelve digits with leading zeros: slip 12345 prints as 000000012345.
            e.Graphics.DrawString(slipCode.ToString("000000000000"), New Font("ＭＳ Ｐゴシック", 10), Brushes.Black, 685, 90 + h * i)

            e.Graphics.DrawLine(New Pen(Color.Black), 685, 104 + h * i, 775, 104 + h * i)

            '日付
            e.Graphics.DrawString(dt.ToString("yyyy年MM月dd日"), New Font("ＭＳ Ｐゴシック", 10), Brushes.Black, 570, 90 + h * i)

            e.Graphics.DrawLine(New Pen(Color.Black), 570, 104 + h * i, 670, 104 + h * i)


            e.Graphics.DrawString(Config.GetOutSaleSlip1, New Font("ＭＳ ゴシック", 8), Brushes.Black, 570, 112 + h * i)

            Dim address As String = Config.GetOutSaleSlip2

            ' Shift_JIS counts full-width characters as two bytes. Past 40 bytes the text goes
            ' into a 233-wide rectangle where it can wrap to a second line, and the three lines
            ' after it move down to make room; the line at x 80 stays where it is in both
            ' branches.
            If System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(address) > 40 Then

                e.Graphics.DrawString(Config.GetOutSaleSlip2, New Font("ＭＳ ゴシック", 8), Brushes.Black, New Rectangle(570, 123 + h * i, 233, 20))
                e.Graphics.DrawString(Config.GetOutSaleSlip4, New Font("ＭＳ ゴシック", 10), Brushes.Black, 570, 143 + h * i)
                e.Graphics.DrawString(Config.GetOutSaleSlip5, New Font("ＭＳ ゴシック", 8), Brushes.Black, 570, 157 + h * i)
                e.Graphics.DrawString(Config.GetOutSaleSlip6, New Font("ＭＳ ゴシック", 8), Brushes.Black, 570, 167 + h * i)
                e.Graphics.DrawString(Config.GetOutSaleSlip3(), New Font("ＭＳ ゴシック", 10), Brushes.Black, 80, 522 + h * i)

            Else

                e.Graphics.DrawString(Config.GetOutSaleSlip2, New Font("ＭＳ ゴシック", 8), Brushes.Black, 570, 123 + h * i)
                e.Graphics.DrawString(Config.GetOutSaleSlip4, New Font("ＭＳ ゴシック", 10), Brushes.Black, 570, 137 + h * i)
                e.Graphics.DrawString(Config.GetOutSaleSlip5, New Font("ＭＳ ゴシック", 8), Brushes.Black, 570, 153 + h * i)
                e.Graphics.DrawString(Config.GetOutSaleSlip6, New Font("ＭＳ ゴシック", 8), Brushes.Black, 570, 164 + h * i)
                e.Graphics.DrawString(Config.GetOutSaleSlip3(), New Font("ＭＳ ゴシック", 10), Brushes.Black, 80, 522 + h * i)

            End If

            '備考
            e.Graphics.DrawString(Me.notes, New Font("ＭＳ ゴシック", 10), Brushes.Black, New Rectangle(80, 492 + h * i, 233, 27))

            ' idx is the last row index on this page: 14 on full pages, and (n - 1) Mod 15 on the
            ' last, so 31 rows leave idx 0 on page 3.
            idx = 0

            If page = pageSize Then
                idx = (goodsName.Length - 1) Mod slipLine
            Else
                idx = slipLine - 1
            End If

            For j As Integer = 0 To idx

                ' Row j of this page is element (page - 1) * 15 + j of every parallel array; a row
                ' whose name is Nothing or empty is left blank.
                If goodsName((page - 1) * slipLine + j) IsNot Nothing AndAlso goodsName((page - 1) * slipLine + j).Length > 0 Then

                    e.Graphics.DrawString(MyString.PadRight(goodsName((page - 1) * slipLine + j), 38), New Font("ＭＳ ゴシック", 10), Brushes.Black, 77, 197 + 16 * j + h * i)
                    e.Graphics.DrawString(tax((page - 1) * slipLine + j), New Font("ＭＳ ゴシック", 8), Brushes.Black, 610, 199 + 16 * j + h * i)
                    ' Format # turns zero into an empty string, so a zero capacity or unit amount
                    ' leaves its cell blank; capacity is drawn in a smaller font just above the
                    ' unit amount.
                    e.Graphics.DrawString(MyString.PadLeft(capacity((page - 1) * slipLine + j).ToString("#"), 13), New Font("ＭＳ ゴシック", 5), Brushes.Black, 303, 196 + 16 * j + h * i)
                    e.Graphics.DrawString(MyString.PadLeft(unitAmount((page - 1) * slipLine + j).ToString("#"), 13), New Font("ＭＳ ゴシック", 8), Brushes.Black, 303, 200 + 16 * j + h * i)

                    ' Case and loose quantities print only when nonzero, and the unit price only
                    ' when at least one of them is nonzero; the amount always prints.
                    If caseQuantity((page - 1) * slipLine + j) <> 0 Then
                        e.Graphics.DrawString(MyString.PadLeft(caseQuantity((page - 1) * slipLine + j).ToString(), 6), New Font("ＭＳ ゴシック", 9), Brushes.Black, 375, 198 + 16 * j + h * i)
                    End If

                    If quantity((page - 1) * slipLine + j) <> 0 Then
                        e.Graphics.DrawString(MyString.PadLeft(quantity((page - 1) * slipLine + j).ToString(), 4), New Font("ＭＳ ゴシック", 9), Brushes.Black, 420, 198 + 16 * j + h * i)
                    End If

                    If quantity((page - 1) * slipLine + j) <> 0 OrElse caseQuantity((page - 1) * slipLine + j) <> 0 Then
                        ' #,0.00 adds thousands separators and two decimals, e.g. 1234.5 becomes
                        ' 1,234.50.
                        e.Graphics.DrawString(MyString.PadLeft(price((page - 1) * slipLine + j).ToString("#,0.00"), 10), New Font("ＭＳ ゴシック", 9), Brushes.Black, 456, 198 + 16 * j + h * i)
                    End If

                    e.Graphics.DrawString(MyString.PadLeft(amount((page - 1) * slipLine + j).ToString("#,0"), 13), New Font("ＭＳ ゴシック", 9), Brushes.Black, 519, 198 + 16 * j + h * i)

                End If

            Next

            ' Totals appear only on the last page; earlier pages show asterisks in the total box.
            If page = pageSize Then

                e.Graphics.DrawString(MyString.PadLeft(total.ToString("#,0"), 13), New Font("ＭＳ ゴシック", 11), Brushes.Black, 519, 445 + h * i)
                e.Graphics.DrawString(MyString.PadLeft(total.ToString("#,0"), 13), New Font("ＭＳ ゴシック", 12), Brushes.Black, 660, 386 + h * i)

                ' The non-taxable and out-of-price-tax base amounts are shown only when there is a
                ' non-taxable amount or an outTax.
                If nonTax <> 0 OrElse outTax <> 0 Then
                    e.Graphics.DrawString("非課税額" & MyString.PadLeft(nonTax.ToString("#,0"), 14), New Font("ＭＳ ゴシック", 8), Brushes.Black, 80, 478 + h * i)
                    e.Graphics.DrawString("外税対象額" & MyString.PadLeft(outTaxTarget.ToString("#,0"), 14), New Font("ＭＳ ゴシック", 8), Brushes.Black, 215, 478 + h * i)
                End If

                ' The amount before tax is the total less both taxes: a total of 1,100 with outTax
                ' 100 and inTax 0 prints 1,000, then 100, 0 and the combined tax 100.
                e.Graphics.DrawString(MyString.PadLeft((total - inTax - outTax).ToString("#,0"), 14), New Font("ＭＳ ゴシック", 8), Brushes.Black, 95, 450 + h * i)
                e.Graphics.DrawString(MyString.PadLeft(outTax.ToString("#,0"), 14), New Font("ＭＳ ゴシック", 8), Brushes.Black, 197, 450 + h * i)
                e.Graphics.DrawString(MyString.PadLeft(inTax.ToString("#,0"), 14), New Font("ＭＳ ゴシック", 8), Brushes.Black, 299, 450 + h * i)
                e.Graphics.DrawString(MyString.PadLeft((outTax + inTax).ToString("#,0"), 14), New Font("ＭＳ ゴシック", 8), Brushes.Black, 400, 450 + h * i)
            Else
                e.Graphics.DrawString(MyString.PadLeft("*************", 13), New Font("ＭＳ ゴシック", 11), Brushes.Black, 521, 445 + h * i)
            End If

        Next

        ' Paging is decided once per sheet, after both copies have been drawn with the same page
        ' value.
        If page = pageSize Then
            e.HasMorePages = False
            page = 1
        Else
            e.HasMorePages = True
            page += 1
        End If

    End Sub

    '請求一覧表
    Private Sub Ichiran(ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        ' The first bill on the page picks the title, the header wording and the closing and print
        ' dates, so every row on that page shares them.
        If bill(((page - 1) * 25)).codeType = 1 Then
            e.Graphics.DrawString("請　求　一　覧　表", New Font("ＭＳ ゴシック", 12), Brushes.Black, 326, 90)
        Else
            e.Graphics.DrawString("仕　入　支　払　一　覧　表", New Font("ＭＳ ゴシック", 12), Brushes.Black, 326, 90)
        End If

        e.Graphics.DrawString(Now.ToString("yyyy/M/d"), New Font("ＭＳ ゴシック", 9), Brushes.Black, 930, 92)
        e.Graphics.DrawString(Config.GetOutSaleSlip4(), New Font("ＭＳ ゴシック", 11), Brushes.Black, 50, 115)
        e.Graphics.DrawString(bill(((page - 1) * 25)).terminalDay.ToString("M月d日") & "締", New Font("ＭＳ ゴシック", 10), Brushes.Black, 500, 115)
        e.Graphics.DrawString(bill(((page - 1) * 25)).printDay.ToString("yyyy年M月d日"), New Font("ＭＳ ゴシック", 10), Brushes.Black, 650, 115)

        If bill(((page - 1) * 25)).codeType = 1 Then
            e.Graphics.DrawString("  コード    　　　取引先名" & vbCrLf & _
                                  "　　前回残高　　　　入金　　　値引額　　差引残額　　　　金額　　外掛税額　　　　入金　　　値引額 　　空容器額　 今回残金額" & vbCrLf & _
                                  "                   (請求)      (請求)                                          (一部)      (一部)", New Font("ＭＳ ゴシック", 8), Brushes.Black, 50, 160)
        Else
            e.Graphics.DrawString("  コード    　　　取引先名" & vbCrLf & _
                                  "　　前回残高　　　　支払　　　値引額　　差引残額　　　　金額　　外掛税額　　　　支払　　　値引額 　　空容器額　 今回残金額" & vbCrLf & _
                                  "                   (請求)      (請求)                                          (一部)      (一部)", New Font("ＭＳ ゴシック", 8), Brushes.Black, 50, 160)
        End If

        ' Up to 25 bills per page, 30 units apart: 60 bills leave idx = 59 Mod 25 = 9 on page 3,
        ' so that page has 10 rows.
        Dim idx As Integer = 0

        If page = pageSize Then
            idx = (bill.Length - 1) Mod 25
        Else
            idx = 24
        End If

        For i As Integer = 0 To idx

            ' Eight zero-padded digits, e.g. 123 becomes 00000123.
            e.Graphics.DrawString(bill(((page - 1) * 25) + i).code.ToString("00000000"), New Font("ＭＳ ゴシック", 9), Brushes.Black, 50, 200 + i * 30)
            e.Graphics.DrawString(MyString.PadRight(bill(((page - 1) * 25) + i).name, 20), New Font("ＭＳ ゴシック", 10), Brushes.Black, 150, 200 + i * 30)

            ' Ten amount columns, 70 units apart from x 50 to 680, each right-aligned by padding
            ' to 11 characters.
            e.Graphics.DrawString(MyString.PadLeft(bill(((page - 1) * 25) + i).preAmount.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 50, 215 + i * 30)
            e.Graphics.DrawString(MyString.PadLeft(bill(((page - 1) * 25) + i).preIn.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 120, 215 + i * 30)
            e.Graphics.DrawString(MyString.PadLeft(bill(((page - 1) * 25) + i).preDiscount.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 190, 215 + i * 30)
            e.Graphics.DrawString(MyString.PadLeft(bill(((page - 1) * 25) + i).preRemainder.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 260, 215 + i * 30)
            e.Graphics.DrawString(MyString.PadLeft(bill(((page - 1) * 25) + i).amount.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 330, 215 + i * 30)
            e.Graphics.DrawString(MyString.PadLeft(bill(((page - 1) * 25) + i).outTax.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 400, 215 + i * 30)
            e.Graphics.DrawString(MyString.PadLeft(bill(((page - 1) * 25) + i).tempIn.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 470, 215 + i * 30)
            e.Graphics.DrawString(MyString.PadLeft(bill(((page - 1) * 25) + i).discount.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 540, 215 + i * 30)
            e.Graphics.DrawString(MyString.PadLeft(bill(((page - 1) * 25) + i).emptyContainer.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 610, 215 + i * 30)
            e.Graphics.DrawString(MyString.PadLeft(bill(((page - 1) * 25) + i).total.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 680, 215 + i * 30)

            e.Graphics.DrawLine(Pens.Black, 50, 228 + i * 30, 755, 228 + i * 30)

        Next

        If page = pageSize Then
            e.HasMorePages = False
            Me.page = 1
        Else
            e.HasMorePages = True
            Me.page = Me.page + 1
        End If

    End Sub

    '鑑
    Private Sub Kagami(ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        ' Two bills per sheet, the second shifted down by h = 632; billIdx1 is the first bill on
        ' the current sheet.
        Dim h As Integer = 632

        For i As Integer = 0 To 1

            If bill IsNot Nothing AndAlso bill.Length > 0 Then
                ' With an odd number of bills the last sheet has no bill for its lower half, so
                ' that half stays empty.
                If bill.Length > billIdx1 + i Then

                    '画像
                    e.Graphics.DrawImage(_bmp4, 50, 190 + h * i, _bmp4.Width, _bmp4.Height)

                    If i = 0 Then

                        Dim pn As Pen = New Pen(Color.Black, 1)
                        pn.DashStyle = Drawing2D.DashStyle.DashDotDot

                        e.Graphics.DrawLine(pn, 35, 582, 38, 582)
                        e.Graphics.DrawLine(pn, 812, 582, 815, 582)

                        If Me.preview Then
                            e.Graphics.DrawLine(pn, 50, 582, 800, 582)
                        End If
                    End If


                    'タイトル
                    e.Graphics.DrawString("　　請　求　書　　", New Font("ＭＳ ゴシック", 16), Brushes.Black, 320, 35 + h * i)


                    '得意先住所
                    e.Graphics.DrawString(bill(billIdx1 + i).post, New Font("ＭＳ ゴシック", 10), Brushes.Black, 90, 65 + h * i)
                    e.Graphics.DrawString(bill(billIdx1 + i).address1, New Font("ＭＳ ゴシック", 10), Brushes.Black, 90, 80 + h * i)
                    e.Graphics.DrawString(bill(billIdx1 + i).address2, New Font("ＭＳ ゴシック", 10), Brushes.Black, 90, 95 + h * i)

                    '得意先名
                    e.Graphics.DrawString(MyString.PadRight(bill(billIdx1 + i).name, 26) + "　様", New Font("ＭＳ ゴシック", 14), Brushes.Black, 80, 110 + h * i)

                    '得意先コード
                    e.Graphics.DrawString("得意先コード：" & bill(billIdx1 + i).code, New Font("ＭＳ ゴシック", 10), Brushes.Black, 330, 145 + h * i)

                    e.Graphics.DrawString(Config.GetOutSaleSlip4(), New Font("ＭＳ ゴシック", 10), Brushes.Black, 570, 90 + h * i)
                    e.Graphics.DrawString(Config.GetOutSaleSlip1(), New Font("ＭＳ ゴシック", 8), Brushes.Black, 570, 110 + h * i)
                    e.Graphics.DrawString(Config.GetOutSaleSlip2(), New Font("ＭＳ ゴシック", 8), Brushes.Black, 570, 121 + h * i)
                    e.Graphics.DrawString(Config.GetOutSaleSlip5(), New Font("ＭＳ ゴシック", 8), Brushes.Black, 570, 140 + h * i)
                    e.Graphics.DrawString(Config.GetOutSaleSlip6(), New Font("ＭＳ ゴシック", 8), Brushes.Black, 570, 150 + h * i)


                    '請求日
                    e.Graphics.DrawString(bill(billIdx1 + i).printDay.ToString("yyyy年MM月dd日"), New Font("ＭＳ Ｐゴシック", 12), Brushes.Black, 620, 165 + h * i)

                    e.Graphics.DrawLine(New Pen(Color.Black), 620, 183 + h * i, 740, 183 + h * i)

                    e.Graphics.DrawString("今 回 御 請 求 額", New Font("ＭＳ ゴシック", 10), Brushes.Black, 612, 192 + h * i)

                    ' The amount due is padded to 10 characters in the large font.
                    e.Graphics.DrawString(MyString.PadLeft(bill(billIdx1 + i).total.ToString("#,0"), 10), New Font("ＭＳ ゴシック", 18), Brushes.Black, 630, 215 + h * i)

                    e.Graphics.DrawString("下記の通り御請求申し上げます。", New Font("ＭＳ ゴシック", 12), Brushes.Black, 65, 230 + h * i)

                    '締め日
                    e.Graphics.DrawString(bill(billIdx1 + i).terminalDay.ToString("M月d日") & "締分", New Font("ＭＳ ゴシック", 12), Brushes.Black, 350, 230 + h * i)

                    e.Graphics.DrawString("前回請求額", New Font("ＭＳ ゴシック", 9), Brushes.Black, 60, 255 + h * i)
                    e.Graphics.DrawString(MyString.PadLeft(bill(billIdx1 + i).preAmount.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 60, 277 + h * i)

                    e.Graphics.DrawString(" ご入金額 ", New Font("ＭＳ ゴシック", 9), Brushes.Black, 151, 255 + h * i)
                    e.Graphics.DrawString(MyString.PadLeft(bill(billIdx1 + i).preIn.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 151, 277 + h * i)

                    e.Graphics.DrawString(" 調 整 額 ", New Font("ＭＳ ゴシック", 9), Brushes.Black, 242, 255 + h * i)
                    e.Graphics.DrawString(MyString.PadLeft(bill(billIdx1 + i).preDiscount.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 242, 277 + h * i)

                    e.Graphics.DrawString(" 差引残高 ", New Font("ＭＳ ゴシック", 9), Brushes.Black, 333, 255 + h * i)
                    e.Graphics.DrawString(MyString.PadLeft(bill(billIdx1 + i).preRemainder.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 333, 277 + h * i)

                    e.Graphics.DrawString(" お買上額 ", New Font("ＭＳ ゴシック", 9), Brushes.Black, 423, 255 + h * i)
                    e.Graphics.DrawString(MyString.PadLeft(bill(billIdx1 + i).amount.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 423, 277 + h * i)

                    e.Graphics.DrawString(" 消費税等 ", New Font("ＭＳ ゴシック", 9), Brushes.Black, 514, 255 + h * i)
                    e.Graphics.DrawString(MyString.PadLeft(bill(billIdx1 + i).outTax.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 514, 277 + h * i)

                    e.Graphics.DrawString(" 空容器類 ", New Font("ＭＳ ゴシック", 9), Brushes.Black, 605, 255 + h * i)
                    e.Graphics.DrawString(MyString.PadLeft(bill(billIdx1 + i).emptyContainer.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 605, 277 + h * i)

                    ' The last column of the summary row is filled with asterisks instead of a
                    ' value.
                    e.Graphics.DrawString("***********", New Font("ＭＳ ゴシック", 9), Brushes.Black, 696, 255 + h * i)
                    e.Graphics.DrawString("***********", New Font("ＭＳ ゴシック", 9), Brushes.Black, 696, 277 + h * i)

                End If
            End If

        Next

        ' Moves past the pair. The sheet count from Start2, (n - 1) \ 2 + 1, keeps this in step
        ' with page.
        billIdx1 = billIdx1 + 2

        If page = pageSize Then
            e.HasMorePages = False
            Me.page = 1
        Else
            e.HasMorePages = True
            Me.page = Me.page + 1
        End If


    End Sub

    '元帳
    Private Sub Motocho(ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        ' billIdx1 is the bill on this page; its header and summary row are repeated on each
        ' continuation page of that bill.
        If bill(billIdx1).codeType = 1 Then
            e.Graphics.DrawString("得　意　先　元　帳", New Font("ＭＳ ゴシック", 12), Brushes.Black, 326, 90)
        Else
            e.Graphics.DrawString("仕　入　先　元　帳", New Font("ＭＳ ゴシック", 12), Brushes.Black, 326, 90)
        End If

        e.Graphics.DrawString(Now.ToString("yyyy/MM/dd HH:mm"), New Font("ＭＳ ゴシック", 8), Brushes.Black, 650, 92)
        e.Graphics.DrawString(Config.GetOutSaleSlip4(), New Font("ＭＳ ゴシック", 11), Brushes.Black, 50, 115)
        e.Graphics.DrawString(bill(billIdx1).terminalDay.ToString("M月d日") & "締", New Font("ＭＳ ゴシック", 10), Brushes.Black, 500, 115)
        e.Graphics.DrawString(bill(billIdx1).printDay.ToString("yyyy年M月d日"), New Font("ＭＳ ゴシック", 10), Brushes.Black, 650, 115)

        If bill(billIdx1).codeType = 1 Then
            e.Graphics.DrawString("  コード    　　　取引先名" & vbCrLf & _
                                  "　　前回残高　　　　入金　　　値引額　　差引残額　　　　金額　　外掛税額　　　　入金　　　値引額 　　空容器額　 今回残金額" & vbCrLf & _
                                  "                   (請求)      (請求)                                          (一部)      (一部)", New Font("ＭＳ ゴシック", 8), Brushes.Black, 50, 160)
        Else
            e.Graphics.DrawString("  コード    　　　取引先名" & vbCrLf & _
                                  "　　前回残高　　　　支払　　　値引額　　差引残額　　　　金額　　外掛税額　　　　支払　　　値引額 　　空容器額　 今回残金額" & vbCrLf & _
                                  "                   (請求)      (請求)                                          (一部)      (一部)", New Font("ＭＳ ゴシック", 8), Brushes.Black, 50, 160)
        End If

        ' The same summary row as an Ichiran row, but for this one bill.
        e.Graphics.DrawString(bill((billIdx1)).code.ToString("00000000"), New Font("ＭＳ ゴシック", 9), Brushes.Black, 50, 200)
        e.Graphics.DrawString(MyString.PadRight(bill((billIdx1)).name, 20), New Font("ＭＳ ゴシック", 10), Brushes.Black, 150, 200)

        e.Graphics.DrawString(MyString.PadLeft(bill((billIdx1)).preAmount.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 50, 215)
        e.Graphics.DrawString(MyString.PadLeft(bill((billIdx1)).preIn.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 120, 215)
        e.Graphics.DrawString(MyString.PadLeft(bill((billIdx1)).preDiscount.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 190, 215)
        e.Graphics.DrawString(MyString.PadLeft(bill((billIdx1)).preRemainder.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 260, 215)
        e.Graphics.DrawString(MyString.PadLeft(bill((billIdx1)).amount.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 330, 215)
        e.Graphics.DrawString(MyString.PadLeft(bill((billIdx1)).outTax.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 400, 215)
        e.Graphics.DrawString(MyString.PadLeft(bill((billIdx1)).tempIn.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 470, 215)
        e.Graphics.DrawString(MyString.PadLeft(bill((billIdx1)).discount.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 540, 215)
        e.Graphics.DrawString(MyString.PadLeft(bill((billIdx1)).emptyContainer.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 610, 215)
        e.Graphics.DrawString(MyString.PadLeft(bill((billIdx1)).total.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 680, 215)

        ' Set to 1 when this bill's detail lines continue on another page.
        Dim overflow As Integer = 0

        If bill((billIdx1)).line1 IsNot Nothing AndAlso bill((billIdx1)).line1.Length > 0 Then
            ' 40 detail lines per page, 20 units apart; billIdx2 selects which block of 40 is
            ' drawn.
            Dim len As Integer = 40
            Dim idx As Integer = 0

            ' The block whose index equals Length \ 40 is the partial tail: with 90 lines, blocks
            ' 0 and 1 are full and block 2 draws (90 - 1) Mod 40 + 1 = 10 lines.
            If billIdx2 = bill((billIdx1)).line1.Length \ len Then
                idx = (bill((billIdx1)).line1.Length - 1) Mod len
            Else
                idx = len - 1

                ' A full block overflows unless it is the last block of a length divisible by 40:
                ' with 80 lines, block 0 overflows and block 1 ends the bill, since block 2 would
                ' be empty.
                If bill((billIdx1)).line1.Length Mod len <> 0 OrElse billIdx2 <> bill((billIdx1)).line1.Length \ len - 1 Then
                    overflow = 1
                End If

            End If

            For i As Integer = 0 To idx

                e.Graphics.DrawString(bill((billIdx1)).line1((billIdx2 * len) + i), New Font("ＭＳ ゴシック", 8), Brushes.Black, 50, 250 + (i * 20))
                e.Graphics.DrawLine(New Pen(Color.Black), 50, 250 + (i * 20) + 12, 750, 250 + (i * 20) + 12)

            Next
        End If

        ' Moving to the next bill resets the block index; a continuation instead adds one page to
        ' pageSize so that HasMorePages below stays True.
        If overflow = 0 Then
            billIdx1 += 1
            billIdx2 = 0
        Else
            billIdx2 += 1
            pageSize += 1
        End If

        If page = pageSize Then
            e.HasMorePages = False
            Me.page = 1
        Else
            e.HasMorePages = True
            Me.page = Me.page + 1
        End If

    End Sub

    '請求書
    Private Sub Seikyusho(ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        ' len is this bill's number of detail lines; the first page holds len2 = 45 lines under
        ' the header block and each later page holds len3 = 59.
        Dim len As Integer = 0

        Dim idx As Integer = 0
        Dim len2 As Integer = 45
        Dim len3 As Integer = 59
        Dim len4 As Integer = len2
        Dim len5 As Integer = 0

        Dim overflow As Integer = 0

        If bill(billIdx1).line2 IsNot Nothing AndAlso bill(billIdx1).line2.Length > 0 Then
            len = bill(billIdx1).line2.Length
        End If

        len4 = len2

        len5 = 0

        ' On continuation pages the list is treated as if len5 = 14 lines came before it, so
        ' blocks of 59 line up after the first 45: page 2 starts at index 1 * 59 - 14 = 45.
        If billIdx2 > 0 Then
            len4 = len3
            len5 = len3 - len2
        End If

        idx = 0


        ' Same tail rule as Motocho on the shifted length. 100 lines give a first page of 45 lines
        ' that overflows; then (100 + 14) \ 59 = 1 equals billIdx2, so idx = 113 Mod 59 = 54,
        ' drawing indexes 45 to 99. With no lines idx is -1 and nothing is drawn.
        If billIdx2 = (len + len5) \ len4 Then
            idx = (len + len5 - 1) Mod len4
        Else
            idx = len4 - 1

            If (len + len5) Mod len4 <> 0 OrElse billIdx2 <> (len + len5) \ len4 - 1 Then
                overflow = 1
            End If

        End If

        '画像
        If billIdx2 = 0 Then
            ' The first page of a bill uses the full form image below the header block;
            ' continuation pages use the second image placed higher, at y 63.
            e.Graphics.DrawImage(_bmp2, 50, 190, _bmp2.Width, _bmp2.Height)
        Else
            e.Graphics.DrawImage(_bmp3, 50, 63, _bmp3.Width, _bmp3.Height)
        End If


        ' The header block, customer details and summary amounts appear only on the first page of
        ' each bill.
        If billIdx2 = 0 Then

            'タイトル
            e.Graphics.DrawString("　　請　求　書　　", New Font("ＭＳ ゴシック", 16), Brushes.Black, 320, 35)


            '得意先住所
            e.Graphics.DrawString(bill(billIdx1).post, New Font("ＭＳ ゴシック", 10), Brushes.Black, 90, 65)
            e.Graphics.DrawString(bill(billIdx1).address1, New Font("ＭＳ ゴシック", 10), Brushes.Black, 90, 80)
            e.Graphics.DrawString(bill(billIdx1).address2, New Font("ＭＳ ゴシック", 10), Brushes.Black, 90, 95)

            '得意先名
            e.Graphics.DrawString(MyString.PadRight(bill(billIdx1).name, 26) + "　様", New Font("ＭＳ ゴシック", 14), Brushes.Black, 80, 110)

            e.Graphics.DrawString("得意先コード：" & bill(billIdx1).code, New Font("ＭＳ ゴシック", 10), Brushes.Black, 330, 145)

            e.Graphics.DrawString(Config.GetOutSaleSlip4(), New Font("ＭＳ ゴシック", 10), Brushes.Black, 570, 90)
            e.Graphics.DrawString(Config.GetOutSaleSlip1(), New Font("ＭＳ ゴシック", 8), Brushes.Black, 570, 110)
            e.Graphics.DrawString(Config.GetOutSaleSlip2(), New Font("ＭＳ ゴシック", 8), Brushes.Black, 570, 121)
            e.Graphics.DrawString(Config.GetOutSaleSlip5(), New Font("ＭＳ ゴシック", 8), Brushes.Black, 570, 140)
            e.Graphics.DrawString(Config.GetOutSaleSlip6(), New Font("ＭＳ ゴシック", 8), Brushes.Black, 570, 150)


            '請求日
            e.Graphics.DrawString(bill(billIdx1).printDay.ToString("yyyy年MM月dd日"), New Font("ＭＳ Ｐゴシック", 12), Brushes.Black, 620, 165)

            e.Graphics.DrawLine(New Pen(Color.Black), 620, 183, 740, 183)

            e.Graphics.DrawString("今 回 御 請 求 額", New Font("ＭＳ ゴシック", 10), Brushes.Black, 612, 192)

            e.Graphics.DrawString(MyString.PadLeft(bill(billIdx1).total.ToString("#,0"), 10), New Font("ＭＳ ゴシック", 18), Brushes.Black, 630, 215)

            e.Graphics.DrawString("下記の通り御請求申し上げます。", New Font("ＭＳ ゴシック", 12), Brushes.Black, 65, 230)

            '締め日
            e.Graphics.DrawString(bill(billIdx1).terminalDay.ToString("M月d日") & "締分", New Font("ＭＳ ゴシック", 12), Brushes.Black, 350, 230)

            e.Graphics.DrawString("前回請求額", New Font("ＭＳ ゴシック", 9), Brushes.Black, 60, 255)
            e.Graphics.DrawString(MyString.PadLeft(bill(billIdx1).preAmount.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 60, 277)

            e.Graphics.DrawString(" ご入金額 ", New Font("ＭＳ ゴシック", 9), Brushes.Black, 151, 255)
            e.Graphics.DrawString(MyString.PadLeft(bill(billIdx1).preIn.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 151, 277)

            e.Graphics.DrawString(" 調 整 額 ", New Font("ＭＳ ゴシック", 9), Brushes.Black, 242, 255)
            e.Graphics.DrawString(MyString.PadLeft(bill(billIdx1).preDiscount.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 242, 277)

            e.Graphics.DrawString(" 差引残高 ", New Font("ＭＳ ゴシック", 9), Brushes.Black, 333, 255)
            e.Graphics.DrawString(MyString.PadLeft(bill(billIdx1).preRemainder.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 333, 277)

            e.Graphics.DrawString(" お買上額 ", New Font("ＭＳ ゴシック", 9), Brushes.Black, 423, 255)
            e.Graphics.DrawString(MyString.PadLeft(bill(billIdx1).amount.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 423, 277)

            e.Graphics.DrawString(" 消費税等 ", New Font("ＭＳ ゴシック", 9), Brushes.Black, 514, 255)
            e.Graphics.DrawString(MyString.PadLeft(bill(billIdx1).outTax.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 514, 277)

            e.Graphics.DrawString(" 空容器類 ", New Font("ＭＳ ゴシック", 9), Brushes.Black, 605, 255)
            e.Graphics.DrawString(MyString.PadLeft(bill(billIdx1).emptyContainer.ToString("#,0"), 11), New Font("ＭＳ ゴシック", 9), Brushes.Black, 605, 277)

            e.Graphics.DrawString("***********", New Font("ＭＳ ゴシック", 9), Brushes.Black, 696, 255)
            e.Graphics.DrawString("***********", New Font("ＭＳ ゴシック", 9), Brushes.Black, 696, 277)
        End If

        ' Column headings sit at 304 under the header block on the first page and at 68 on
        ' continuation pages; rows start 14 below them, at 318 or 82.
        Dim hHeadLine As Integer = 304

        If billIdx2 > 0 Then
            hHeadLine = 68
        End If

        e.Graphics.DrawString("  月  日  ", New Font("ＭＳ ゴシック", 8), Brushes.Black, 55, hHeadLine)
        e.Graphics.DrawString("  商 　 品 　 名  ", New Font("ＭＳ ゴシック", 8), Brushes.Black, 205, hHeadLine)
        e.Graphics.DrawString("入数", New Font("ＭＳ ゴシック", 8), Brushes.Black, 410, hHeadLine)
        e.Graphics.DrawString("ｹｰｽ", New Font("ＭＳ ゴシック", 8), Brushes.Black, 456, hHeadLine)
        e.Graphics.DrawString("ﾊﾞﾗ", New Font("ＭＳ ゴシック", 8), Brushes.Black, 509, hHeadLine)
        e.Graphics.DrawString(" 単  価 ", New Font("ＭＳ ゴシック", 8), Brushes.Black, 554, hHeadLine)
        e.Graphics.DrawString(" 金  額 ", New Font("ＭＳ ゴシック", 8), Brushes.Black, 630, hHeadLine)
        e.Graphics.DrawString("税", New Font("ＭＳ ゴシック", 8), Brushes.Black, 696, hHeadLine)
        e.Graphics.DrawString(" 備 考 ", New Font("ＭＳ ゴシック", 8), Brushes.Black, 723, hHeadLine)

        '商品名表示
        If bill(billIdx1).line2 IsNot Nothing AndAlso bill(billIdx1).line2.Length > 0 Then

            Dim h As Integer = 318

            If billIdx2 > 0 Then
                h = 82
            End If

            For i As Integer = 0 To idx
                ' Row i is element billIdx2 * len4 - len5 + i; rows are 16.8 units apart, rounded
                ' by CInt.
                e.Graphics.DrawString(bill(billIdx1).line2(billIdx2 * len4 - len5 + i), New Font("ＭＳ ゴシック", 9), Brushes.Black, 57, h + CInt(i * 16.8))
            Next

        End If

        ' This bill's page count is (len + 13) \ 59 + 1: 46 lines give 2 and 45 lines give 1, so
        ' the marker appears only when a bill spills over. Since + binds tighter than &, billIdx2
        ' + 1 is the page number.
        If (len + len3 - len2 - 1) \ len3 + 1 > 1 Then
            e.Graphics.DrawString("(" & billIdx2 + 1 & "/" & (len + len3 - len2 - 1) \ len3 + 1 & ")", New Font("ＭＳ Ｐゴシック", 8), Brushes.Black, 740, 1075)
        End If


        ' Same cursor and pageSize handling as in Motocho.
        If overflow = 0 Then
            billIdx1 += 1
            billIdx2 = 0
        Else
            billIdx2 += 1
            pageSize += 1
        End If

        If page = pageSize Then
            e.HasMorePages = False
            Me.page = 1
        Else
            e.HasMorePages = True
            Me.page = Me.page + 1
        End If

    End Sub

    '商品元帳
    Private Sub GoodsTable(ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        ' line01 supplies six header strings, at indexes 0 to 5, and line02 one string per page,
        ' read at page - 1.
        e.Graphics.DrawString(line01(0), New Font("ＭＳ ゴシック", 12), Brushes.Black, 326, 80)

        ' Page marker page/pageSize followed by the page word, padded on the left to 21
        ' characters.
        e.Graphics.DrawString(MyString.PadLeft(page & "/" & pageSize & "ページ", 21), New Font("ＭＳ ゴシック", 8), Brushes.Black, 625, 80)

        ' Strings longer than 10 characters start further left, at x 620, so they fit on the page.
        If line01(1).Length > 10 Then
            e.Graphics.DrawString(line01(1), New Font("ＭＳ ゴシック", 8), Brushes.Black, 620, 93)
        Else
            e.Graphics.DrawString(line01(1), New Font("ＭＳ ゴシック", 8), Brushes.Black, 687, 93)
        End If

        e.Graphics.DrawString(line01(2), New Font("ＭＳ ゴシック", 8), Brushes.Black, 643, 105)

        e.Graphics.DrawString(Config.GetOutSaleSlip4(), New Font("ＭＳ ゴシック", 11), Brushes.Black, 50, 100)

        e.Graphics.DrawString(line01(3), New Font("ＭＳ ゴシック", 9), Brushes.Black, 50, 125)
        e.Graphics.DrawString(line01(4), New Font("ＭＳ ゴシック", 9), Brushes.Black, 50, 145)


        e.Graphics.DrawString(line02(page - 1), New Font("ＭＳ ゴシック", 9), Brushes.Black, 50, 145)

        e.Graphics.DrawString(line01(5), New Font("ＭＳ ゴシック", 9), Brushes.Black, 50, 185)


        e.Graphics.DrawLine(New Pen(Color.Black), 50, 198, 750, 198)


        Dim idx As Integer = 0

        If page = pageSize Then
            idx = (line1.Length - 1) Mod start3PageLine
        Else
            idx = start3PageLine - 1
        End If

        For i As Integer = 0 To idx
            e.Graphics.DrawString(line2((page - 1) * start3PageLine + i), New Font("ＭＳ ゴシック", 9), Brushes.Black, 50, 203 + i * 35)
            e.Graphics.DrawString(line1((page - 1) * start3PageLine + i), New Font("ＭＳ ゴシック", 9), Brushes.Black, 50, 220 + i * 35)

            ' Only items with text in line1 get an underline, so blank entries leave no rule.
            If line1((page - 1) * start3PageLine + i) <> "" Then
                e.Graphics.DrawLine(New Pen(Color.Black), 50, 220 + i * 35 + 13, 750, 220 + i * 35 + 13)
            End If
        Next

        If page = pageSize Then
            e.HasMorePages = False
            Me.page = 1
        Else
            e.HasMorePages = True
            Me.page = Me.page + 1
        End If

    End Sub

    ''' <summary>
    ''' Prints line1 at 50 rows per page, 20 units apart, under a page marker; row underlines follow
    ''' line1Draw.
    ''' </summary>
    Private Sub WriteLine1(ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        e.Graphics.DrawString(MyString.PadLeft(page & "/" & pageSize & "ページ", 21), New Font("ＭＳ ゴシック", 8), Brushes.Black, 625, 42)

        Dim idx As Integer = 0

        If page = pageSize Then
            idx = (line1.Length - 1) Mod start4PageLine
        Else
            idx = start4PageLine - 1
        End If

        For i As Integer = 0 To idx
            e.Graphics.DrawString(line1((page - 1) * start4PageLine + i), New Font("ＭＳ ゴシック", 9), Brushes.Black, 50, 50 + i * 20)

            ' Every row is underlined when line1Draw is Nothing; otherwise only rows whose index
            ' lies within line1Draw and whose flag is True, so a shorter line1Draw leaves the
            ' remaining rows without lines.
            If line1Draw Is Nothing OrElse (line1Draw.Length > (page - 1) * start4PageLine + i AndAlso line1Draw((page - 1) * start4PageLine + i)) Then
                e.Graphics.DrawLine(New Pen(Color.Black), 50, 50 + i * 20 + 12, 750, 50 + i * 20 + 12)
            End If
        Next

        If page = pageSize Then
            e.HasMorePages = False
            Me.page = 1
        Else
            e.HasMorePages = True
            Me.page = Me.page + 1
        End If

    End Sub

    '伝票集計(Detail)
    Private Sub WriteLine2(ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        ' 150 rows per page, laid out as three columns of 50 at x 50, 300 and 550.
        Dim idx As Integer = 0

        If page = pageSize Then
            idx = (line1.Length - 1) Mod start5PageLine
        Else
            idx = start5PageLine - 1
        End If

        For i As Integer = 0 To idx

            If i < 50 Then
                e.Graphics.DrawString(line1((page - 1) * start5PageLine + i), New Font("ＭＳ ゴシック", 7), Brushes.Black, 50, 50 + i * 20)
                ' line2 is a marker array: a "-" at the same index underlines that row across its
                ' column's 250-unit width.
                If line2((page - 1) * start5PageLine + i) = "-" Then
                    e.Graphics.DrawLine(New Pen(Color.Black), 50, 50 + i * 20 + 12, 300, 50 + i * 20 + 12)
                End If
            ElseIf i < 100 Then
                e.Graphics.DrawString(line1((page - 1) * start5PageLine + i), New Font("ＭＳ ゴシック", 7), Brushes.Black, 300, 50 + (i - 50) * 20)
                If line2((page - 1) * start5PageLine + i) = "-" Then
                    e.Graphics.DrawLine(New Pen(Color.Black), 300, 50 + (i - 50) * 20 + 12, 550, 50 + (i - 50) * 20 + 12)
                End If
            Else
                e.Graphics.DrawString(line1((page - 1) * start5PageLine + i), New Font("ＭＳ ゴシック", 7), Brushes.Black, 550, 50 + (i - 100) * 20)
                If line2((page - 1) * start5PageLine + i) = "-" Then
                    e.Graphics.DrawLine(New Pen(Color.Black), 550, 50 + (i - 100) * 20 + 12, 800, 50 + (i - 100) * 20 + 12)
                End If
            End If

            ' Column dividers are drawn when the first row of the second or third column is
            ' reached, so a page with 50 or fewer rows has none; 320 rows leave 20 rows on page 3
            ' and no dividers there.
            If i = 50 Then
                e.Graphics.DrawLine(New Pen(Color.Black), 300, 42, 300, 1042)
            ElseIf i = 100 Then
                e.Graphics.DrawLine(New Pen(Color.Black), 550, 42, 550, 1042)
            End If

        Next

        If page = pageSize Then
            e.HasMorePages = False
            Me.page = 1
        Else
            e.HasMorePages = True
            Me.page += 1
        End If

    End Sub

    ''' <summary>
    ''' Works like WriteLine1 in a smaller font, except that rows that are Nothing or empty draw
    ''' neither text nor underline, and every other row is underlined.
    ''' </summary>
    Private Sub WriteLine3(ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        e.Graphics.DrawString(MyString.PadLeft(page & "/" & pageSize & "ページ", 21), New Font("ＭＳ ゴシック", 8), Brushes.Black, 625, 42)

        Dim idx As Integer = 0

        If page = pageSize Then
            idx = (line1.Length - 1) Mod start4PageLine
        Else
            idx = start4PageLine - 1
        End If

        For i As Integer = 0 To idx

            If line1((page - 1) * start4PageLine + i) IsNot Nothing AndAlso line1((page - 1) * start4PageLine + i).Length > 0 Then
                e.Graphics.DrawString(line1((page - 1) * start4PageLine + i), New Font("ＭＳ ゴシック", 7), Brushes.Black, 50, 50 + i * 20)
                e.Graphics.DrawLine(New Pen(Color.Black), 50, 50 + i * 20 + 12, 750, 50 + i * 20 + 12)
            End If

        Next

        ' page returns to 1 after the last page, as in the other routines.
        If page = pageSize Then
            e.HasMorePages = False
            Me.page = 1
        Else
            e.HasMorePages = True
            Me.page += 1
        End If

    End Sub

End Class
