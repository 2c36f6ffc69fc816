' Prints business slips and reports on a configured printer, either directly or through a
' print-preview dialog shown over a caller's form. Each public Start method stores its job data in
' instance fields and sets printType, a paper size and a page count. It then launches a background
' thread running StartThread. StartThread builds a PrintDocument with a custom PaperSize and
' either prints at once or hands a PrintPreviewDialog to the owner's UI thread. Every PrintPage
' event reaches pd_PrintPage, which picks one layout method by printType (and billPrintType); that
' method draws one page from the stored arrays, using page as a 1-based cursor, and sets
' HasMorePages until page reaches pageSize.
Imports System.Drawing.Printing

''' <summary>
''' One instance holds one job at a time: every Start method writes the same fields, and the print
''' thread reads them later.
''' </summary>
Public Class VP880

    Private _finish As Boolean = False

    Dim printType As Integer = 0    '0:初期、1:用紙1,2:用紙2,3:用紙3
    ''' <summary>
    ''' Read once when the instance is created and not refreshed by any Start method. StartThread
    ''' quits without printing or previewing when it is Nothing or empty.
    ''' </summary>
    Dim printerName As String = Config.GetOutSaleSlipPrinter()
    Dim paperSizeName As String = "OutStoreSlip"
    ''' <summary>
    ''' Width and height start from Config and each Start reloads the width. Start2 (bill types 1
    ''' and 3) and Start3 to Start6 replace the height with 1100. Both go into a PaperSize, whose
    ''' units are hundredths of an inch.
    ''' </summary>
    Dim paperWidth As Integer = Config.GetOutSaleSlipPrinterWidth()
    Dim paperHeight As Integer = Config.GetOutSaleSlipPrinterHeight()
    ''' <summary>
    ''' page is the 1-based page the next PrintPage call draws, and pageSize is the total. Each
    ''' layout method moves page on after drawing and sets it back to 1 after the last page, so a
    ''' later rendering of the same document starts again at page 1.
    ''' </summary>
    Dim page As Integer = 0
    Dim pageSize As Integer = 0
    Dim owner As Form = Nothing
    Dim preview As Boolean = False
    ''' <summary>
    ''' Goods rows per page for the Start1 slip.
    ''' </summary>
    Dim slipLine As Integer = 8

    ''' <summary>
    ''' Data for the goods slip from Start1. The arrays are indexed in parallel by goods row, so
    ''' each must have at least as many entries as goodsName.
    ''' </summary>
    Dim targetCode As Double = 0.0
    Dim name As String = Nothing
    Dim targetPhone As String = Nothing
    Dim targetAddress1 As String = Nothing
    Dim targetAddress2 As String = Nothing
    Dim slipCode As Double = 0.0
    Dim dt As DateTime = Nothing
    Dim goodsName As String() = Nothing
    Dim quantity As Integer() = Nothing
    Dim caseQuantity As Integer() = Nothing
    Dim price As Double() = Nothing
    Dim amount As Double() = Nothing
    Dim unitAmount As Integer() = Nothing
    Dim capacity As Double() = Nothing
    Dim tax As String() = Nothing
    Dim outTaxTarget As Double = 0.0
    Dim outTax As Double = 0.0
    Dim inTaxTarget As Double = 0.0
    Dim inTax As Double = 0.0
    Dim nonTax As Double = 0.0
    Dim total As Double = 0.0
    Dim notes As String = Nothing

    ''' <summary>
    ''' Bill records from Start2. billPrintType picks the layout in pd_PrintPage: 1 for Ichiran, 2
    ''' for Kagami, 3 for Motocho.
    ''' </summary>
    Dim bill As billStructure() = Nothing
    Dim billPrintType As Integer = 0

    ''' <summary>
    ''' Text arrays for Start3 to Start6. Start4 and Start6 store their single array in line1;
    ''' line01 and line02 are read only by GoodsTable, and line2 only by GoodsTable and WriteLine2.
    ''' </summary>
    Dim line01 As String() = Nothing
    Dim line02 As String() = Nothing
    Dim line1 As String() = Nothing
    Dim line2 As String() = Nothing

    ''' <summary>
    ''' Rows per page: 25 for GoodsTable, 50 for WriteLine1 and WriteLine3, and 150 for WriteLine2,
    ''' which uses three columns of 50.
    ''' </summary>
    Dim start3PageLine As Integer = 25
    Dim start4PageLine As Integer = 50
    Dim start5PageLine As Integer = 150

    ''' <summary>
    ''' Optional per-line underline flags for WriteLine1. Nothing means every line is underlined.
    ''' </summary>
    Dim line1Draw As Boolean() = Nothing

    ''' <summary>
    ''' Motocho cursors: billIdx1 is the bill printed on the current page, and billIdx2 is the
    ''' 40-line chunk of that bill's line1. Only Start2 with billPrintType 3 resets them to 0.
    ''' </summary>
    Dim billIdx1 As Integer = 0
    Dim billIdx2 As Integer = 0

    ''' <summary>
    ''' Delegate types used with Control.Invoke to re-enter the preview methods on the thread that
    ''' owns the target control.
    ''' </summary>
    Private Delegate Sub ShowpreviewDialogInvoker(prv As PrintPreviewDialog, owner As Form)
    Private Delegate Sub ShowpreviewDialog1Invoker(prv As PrintPreviewDialog, owner As Form)

    ''' <summary>
    ''' Queues a goods slip (printType 1) with all rows, tax totals and notes, and prints it on a
    ''' background thread. Nothing here checks goodsName, so it must not be Nothing. An empty array
    ''' gives pageSize (-1) \ 8 + 1 = 1, because integer division truncates toward zero, and
    ''' CustomeDetailSlip then draws the header with no rows.
    ''' </summary>
    Public Sub Start1(targetCode As Double, name As String, targetPhone As String, _
                      targetaddress1 As String, targetaddress2 As String, _
                      slipCode As Double, dt As DateTime,
                      goodsName As String(), quantity As Integer(), caseQuantity As Integer(), _
                      price As Double(), amount As Double(), unitAmount As Integer(), capacity As Double(), _
                      tax As String(), _
                      outTaxTarget As Double, outTax As Double, inTaxTarget As Double, inTax As Double, _
                      nonTax As Double, total As Double, notes As String, _
                      owner As Form, printFlag As Integer)

        Me.printType = 1
        Me.paperSizeName = "OutStoreSlip1"
        Me.paperWidth = Config.GetOutSaleSlipPrinterWidth()
        Me.paperHeight = Config.GetOutSaleSlipPrinterHeight()
        Me.page = 1
        ' Pages of 8 rows, rounded up: 8 goods give 7 \ 8 + 1 = 1 page, 9 goods give 8 \ 8 + 1 =
        ' 2, and 17 goods give 3.
        Me.pageSize = (goodsName.Length - 1) \ Me.slipLine + 1
        Me.preview = False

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

        ' Preview happens only when an owner form is given and printFlag is 0. With no owner the
        ' job always goes straight to the printer, because the preview path takes its bounds from
        ' the owner and shows the dialog through it.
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

        ' Printing runs off the caller's thread, and IsBackground lets the process exit without
        ' waiting for it. All the fields above must be set before Start, because StartThread and
        ' the PrintPage handler read them from this new thread.
        Dim th As New System.Threading.Thread(AddressOf Me.StartThread)
        th.Name = "Printer1"
        th.IsBackground = True
        th.Start()

    End Sub

    ''' <summary>
    ''' Queues bill output (printType 2) and returns at once for a Nothing or empty array. pageSize
    ''' defaults to one page per bill, which the Kagami layout (billPrintType 2) uses with the paper
    ''' height from Config.
    ''' </summary>
    Public Sub Start2(bill As billStructure(), billPrintType As Integer, ByVal owner As Form, printFlag As Integer)

        If bill Is Nothing OrElse bill.Length <= 0 Then Return

        Me.printType = 2
        Me.paperSizeName = "Slip2"
        Me.paperWidth = Config.GetOutSaleSlipPrinterWidth()
        Me.paperHeight = Config.GetOutSaleSlipPrinterHeight()
        Me.page = 1
        Me.pageSize = bill.Length
        Me.billPrintType = billPrintType

        ' Type 1 lists 25 bills per page on taller paper, so 60 bills give 59 \ 25 + 1 = 3 pages.
        ' Type 3 starts with one page per bill and Motocho adds pages while it prints, so its
        ' cursors must start at zero here.
        If billPrintType = 1 Then
            Me.paperHeight = 1100
            Me.pageSize = (bill.Length - 1) \ 25 + 1
        ElseIf billPrintType = 3 Then
            Me.billIdx1 = 0
            Me.billIdx2 = 0
            Me.paperHeight = 1100
            Me.pageSize = bill.Length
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

        Dim th As New System.Threading.Thread(AddressOf Me.StartThread)
        th.Name = "Printer2"
        th.IsBackground = True
        th.Start()

    End Sub

    ''' <summary>
    ''' Queues a goods table (printType 3) and returns at once when line1 is Nothing or empty.
    ''' line01 holds header strings, line02 one string per page, and line1/line2 paired rows. With
    ''' 25 rows per page, 26 rows give 25 \ 25 + 1 = 2 pages, so line02 needs at least that many
    ''' entries.
    ''' </summary>
    Public Sub Start3(line01 As String(), line02 As String(), line1 As String(), line2 As String(), _
                      owner As Form, printFlag As Integer)

        If line1 Is Nothing OrElse line1.Length <= 0 Then Return

        Me.printType = 3
        Me.paperSizeName = "Slip3"
        Me.paperWidth = Config.GetOutSaleSlipPrinterWidth()
        Me.paperHeight = 1100
        Me.page = 1
        Me.pageSize = (line1.Length - 1) \ Me.start3PageLine + 1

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

        Dim th As New System.Threading.Thread(AddressOf Me.StartThread)
        th.Name = "Printer3"
        th.IsBackground = True
        th.Start()

    End Sub

    ''' <summary>
    ''' Queues a plain line listing (printType 4), 50 lines per page on 1100-high paper, and returns
    ''' for a Nothing or empty array. When lineDraw is given, each entry turns the underline of the
    ''' line with the same index on or off.
    ''' </summary>
    Public Sub Start4(line As String(), owner As Form, printFlag As Integer, Optional lineDraw As Boolean() = Nothing)

        If line Is Nothing OrElse line.Length <= 0 Then Return

        Me.printType = 4
        Me.paperSizeName = "Slip4"
        Me.paperWidth = Config.GetOutSaleSlipPrinterWidth()
        Me.paperHeight = 1100
        Me.page = 1
        Me.pageSize = (line.Length - 1) \ Me.start4PageLine + 1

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
        Me.line1Draw = lineDraw

        Dim th As New System.Threading.Thread(AddressOf Me.StartThread)
        th.Name = "Printer4"
        th.IsBackground = True
        th.Start()

    End Sub

    ''' <summary>
    ''' Queues a three-column listing (printType 5) of up to 150 entries per page. This method has
    ''' no printFlag: a non-Nothing owner always means preview, and no owner means direct printing.
    ''' line2 is read at the same indexes as line1, so it must be at least as long.
    ''' </summary>
    Public Sub Start5(line1 As String(), line2 As String(), ByVal owner As Form)

        If line1 Is Nothing OrElse line1.Length <= 0 Then Return

        Me.printType = 5
        Me.paperSizeName = "Slip5"
        Me.paperWidth = Config.GetOutSaleSlipPrinterWidth()
        Me.paperHeight = 1100
        Me.page = 1
        Me.pageSize = (line1.Length - 1) \ Me.start5PageLine + 1

        If owner IsNot Nothing Then
            Me.owner = owner
            Me.preview = True
        Else
            Me.preview = False
        End If

        Me.line1 = line1
        Me.line2 = line2

        Dim th As New System.Threading.Thread(AddressOf Me.StartThread)
        th.Name = "Printer5"
        th.IsBackground = True
        th.Start()

    End Sub

    ''' <summary>
    ''' Queues a listing like Start4 (printType 6), paged with start4PageLine at 50 lines per page.
    ''' WriteLine3 skips empty entries and has no underline flags.
    ''' </summary>
    Public Sub Start6(line As String(), owner As Form, printFlag As Integer)

        If line Is Nothing OrElse line.Length <= 0 Then Return

        Me.printType = 6
        Me.paperSizeName = "Slip6"
        Me.paperWidth = Config.GetOutSaleSlipPrinterWidth()
        Me.paperHeight = 1100
        Me.page = 1
        Me.pageSize = (line.Length - 1) \ Me.start4PageLine + 1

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

        Dim th As New System.Threading.Thread(AddressOf Me.StartThread)
        th.Name = "Printer6"
        th.IsBackground = True
        th.Start()

    End Sub

    Public Sub FinishControl()
        Me._finish = True
    End Sub

    ''' <summary>
    ''' Places the preview over the owner form before it is shown: manual start position with the
    ''' owner's bounds, maximized, and a zoom of 1, which is 100 percent. If prv reports
    ''' InvokeRequired, the same method is re-entered on prv's thread through Invoke, which waits
    ''' for it to finish.
    ''' </summary>
    Private Sub ShowPreviewDialog(prv As PrintPreviewDialog, owner As Form)
        If prv.InvokeRequired Then
            prv.Invoke(New ShowpreviewDialogInvoker(AddressOf ShowPreviewDialog), prv, owner)
        Else
            prv.StartPosition = FormStartPosition.Manual
            prv.WindowState = FormWindowState.Maximized
            prv.SetBounds(owner.Bounds.X, owner.Bounds.Y, owner.Bounds.Width, owner.Bounds.Height)
            prv.PrintPreviewControl.Zoom = 1
            ShowPreviewDialog1(prv, owner)
        End If
    End Sub

    ''' <summary>
    ''' Shows the dialog modally over owner on the owner's UI thread. From another thread it goes
    ''' through owner.Invoke, which runs ShowPreviewDialog on the UI thread. That pass repeats the
    ''' window setup and reaches this method again with InvokeRequired False. Invoke blocks until
    ''' ShowDialog returns and the dialog is disposed, so the print thread waits here until the user
    ''' closes the preview.
    ''' </summary>
    Private Sub ShowPreviewDialog1(prv As PrintPreviewDialog, owner As Form)
        If owner.InvokeRequired Then
            owner.Invoke(New ShowpreviewDialog1Invoker(AddressOf ShowPreviewDialog), prv, owner)
        Else
            prv.ShowDialog(owner)
            prv.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Body of every print thread. It builds a PrintDocument wired to pd_PrintPage and selects
    ''' printerName and a custom paper size from the fields the Start method set. It then either
    ''' previews or prints.
    ''' </summary>
    Private Sub StartThread()

        ' No configured printer means no output at all, not even a preview.
        If printerName Is Nothing OrElse printerName.Length <= 0 Then Return

        Dim pd As New PrintDocument()
        AddHandler pd.PrintPage, AddressOf Me.pd_PrintPage

        '印刷するプリンタを指定
        pd.PrinterSettings.PrinterName = printerName
        '用紙サイズを指定
        pd.DefaultPageSettings.PaperSize = New PaperSize(Me.paperSizeName, Me.paperWidth, Me.paperHeight)

        ' On the preview path the preview dialog renders the document, raising the same PrintPage
        ' events as a real print.
        If (Me.preview = True) Then

            Dim prv As New PrintPreviewDialog()
            prv.Document = pd
            prv.ShowIcon = False

            ' For goods slips and bills the print button is hidden, so these jobs can only be
            ' viewed when previewed. The toolbar and button are looked up by their control names
            ' inside PrintPreviewDialog. If the toolbar is not found, TryCast yields Nothing and
            ' the button is left as it is.
            If Me.printType = 1 OrElse Me.printType = 2 Then
                Dim stripMenu As ToolStrip = TryCast(prv.Controls("toolStrip1"), ToolStrip)
                If stripMenu IsNot Nothing Then
                    stripMenu.Items("printToolStripButton").Visible = False
                End If
            End If


            ' Returns only after the dialog closes, so pd is not disposed while the preview still
            ' uses it.
            ShowPreviewDialog(prv, Me.owner)
        Else
            ' StandardPrintController prints without the progress dialog that the default
            ' controller shows. pd.Print runs on this background thread and raises pd_PrintPage
            ' once per page.
            pd.PrintController = New StandardPrintController()
            '印刷の実行
            pd.Print()
        End If
        pd.Dispose()
    End Sub

    ''' <summary>
    ''' Called once per page. It routes to a layout method by printType, and for printType 2 also by
    ''' billPrintType. Any other value draws nothing and leaves HasMorePages at its default False,
    ''' so the job ends after one blank page.
    ''' </summary>
    Private Sub pd_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)

        If Me.printType = 1 Then
            Me.CustomeDetailSlip(e)
        ElseIf Me.printType = 2 Then
            If Me.billPrintType = 1 Then
                Me.Ichiran(e)
            ElseIf Me.billPrintType = 2 Then
                Me.Kagami(e)
            ElseIf Me.billPrintType = 3 Then
                Me.Motocho(e)
            End If
        ElseIf Me.printType = 3 Then
            Me.GoodsTable(e)
        ElseIf Me.printType = 4 Then
            Me.WriteLine1(e)
        ElseIf Me.printType = 5 Then
            Me.WriteLine2(e)
        ElseIf Me.printType = 6 Then
            Me.WriteLine3(e)
        End If

    End Sub

    ''' <summary>
    ''' Background image for goods slips, shared by all instances. OutSlipPath0 replaces it only
    ''' when the file exists and otherwise keeps the previous image.
    ''' </summary>
    Private Shared _bmp0 As Image = Nothing
    Public Shared Sub OutSlipPath0(path As String)
        If My.Computer.FileSystem.FileExists(path) Then
            _bmp0 = Image.FromFile(IO.Path.GetFullPath(path))
        End If
    End Sub

    ''' <summary>
    ''' Draws one page of the goods slip: customer name, slip code, date and time, up to 8 goods
    ''' rows, then tax lines, totals, notes and texts from Config. Rows for the current page start
    ''' at index (page - 1) * slipLine.
    ''' </summary>
    Private Sub CustomeDetailSlip(e As System.Drawing.Printing.PrintPageEventArgs)

        ' The background is drawn only in preview, so printed pages never carry it. It is scaled
        ' to 0.508 of its pixel size: a 1000 by 500 image becomes 508 by 254 units.
        If Me.preview AndAlso _bmp0 IsNot Nothing Then
            e.Graphics.DrawImage(_bmp0, -5, 18, CInt(_bmp0.Width * 0.508), CInt(_bmp0.Height * 0.508))
        End If

        e.Graphics.DrawString(MyString.PadRight(Me.name, 20), New System.Drawing.Font("ＭＳ ゴシック", 14), Brushes.Black, Single.Parse("0"), Single.Parse("98"))

        ' The page counter appears only when the slip runs over more than one page, for example
        ' (2/3).
        If (Me.pageSize > 1) Then
            e.Graphics.DrawString("(" & Me.page & "/" & Me.pageSize & ")", New System.Drawing.Font("ＭＳ Ｐゴシック", 8), Brushes.Black, Single.Parse("540"), Single.Parse("70"))
        End If

        ' The slip code is printed as 12 digits with leading zeros. The date comes from dt, but
        ' the time is the clock time when the page is drawn.
        e.Graphics.DrawString(Me.slipCode.ToString("000000000000"), New System.Drawing.Font("ＭＳ Ｐゴシック", 10), Brushes.Black, Single.Parse("490"), Single.Parse("98"))
        e.Graphics.DrawString(Me.dt.Year.ToString("0000"), New System.Drawing.Font("ＭＳ Ｐゴシック", 10), Brushes.Black, Single.Parse("590"), Single.Parse("98"))
        e.Graphics.DrawString(Me.dt.Month.ToString("00"), New System.Drawing.Font("ＭＳ Ｐゴシック", 10), Brushes.Black, Single.Parse("650"), Single.Parse("98"))
        e.Graphics.DrawString(Me.dt.Day.ToString("00"), New System.Drawing.Font("ＭＳ Ｐゴシック", 10), Brushes.Black, Single.Parse("700"), Single.Parse("98"))

        e.Graphics.DrawString(Now.ToString("HH:mm"), New System.Drawing.Font("ＭＳ Ｐゴシック", 10), Brushes.Black, Single.Parse("670"), Single.Parse("115"))

        '商品名印字
        Dim bot As Integer = 0

        ' On the last page only the remaining rows are drawn. With 17 goods, page 3 has bot = 16
        ' Mod 8 = 0, so one row at index 16 is drawn. This bound uses the literal 8, while the
        ' start index uses slipLine, which is 8.
        If (Me.page = Me.pageSize) Then
            bot = (Me.goodsName.Length - 1) Mod 8
        Else
            bot = Me.slipLine - 1
        End If

        For i As Integer = 0 To bot
            ' Rows with a Nothing or empty goods name are skipped entirely, so a blank entry keeps
            ' its slot but prints nothing. Row y is 180 + CInt(33.4 * i), so i = 3 gives 180 + 100
            ' = 280.
            If (Me.goodsName((Me.page - 1) * Me.slipLine + i) IsNot Nothing AndAlso Me.goodsName((Me.page - 1) * Me.slipLine + i).Length > 0) Then
                ' Capacity uses the format "#", which prints nothing for 0, and sits 15 units
                ' below the row. Case count and unit count print only when they are nonzero.
                e.Graphics.DrawString(MyString.PadRight(Me.goodsName((Me.page - 1) * Me.slipLine + i), 25), New System.Drawing.Font("ＭＳ ゴシック", 12), Brushes.Black, Single.Parse("0"), Single.Parse(180 + CInt(33.4 * i)))
                '税印字
                e.Graphics.DrawString(Me.tax((Me.page - 1) * Me.slipLine + i), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("225"), Single.Parse(180 + CInt(33.4 * i)))
                '容量印字
                e.Graphics.DrawString(MyString.PadLeft(Me.capacity((Me.page - 1) * Me.slipLine + i).ToString("#"), 13), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("165"), Single.Parse(180 + CInt(33.4 * i) + 15))
                'ケース単位個数印字
                If Me.caseQuantity((Me.page - 1) * Me.slipLine + i) <> 0 Then
                    e.Graphics.DrawString(MyString.PadLeft(Me.caseQuantity((Me.page - 1) * Me.slipLine + i).ToString(), 6), New System.Drawing.Font("ＭＳ ゴシック", 12), Brushes.Black, Single.Parse("230"), Single.Parse(180 + CInt(33.4 * i)))
                End If

                '個数印字
                If Me.quantity((Me.page - 1) * Me.slipLine + i) <> 0 Then
                    e.Graphics.DrawString(MyString.PadLeft(Me.quantity((Me.page - 1) * Me.slipLine + i).ToString(), 4), New System.Drawing.Font("ＭＳ ゴシック", 12), Brushes.Black, Single.Parse("295"), Single.Parse(180 + CInt(33.4 * i)))
                End If
                '単価印字
                If Me.quantity((Me.page - 1) * Me.slipLine + i) <> 0 OrElse Me.caseQuantity((Me.page - 1) * Me.slipLine + i) <> 0 Then
                    ' The unit price prints only when the row has a case count or a unit count,
                    ' while the amount below prints in either case.
                    e.Graphics.DrawString(MyString.PadLeft(Me.price((Me.page - 1) * Me.slipLine + i).ToString("#,0.00"), 10), New System.Drawing.Font("ＭＳ ゴシック", 12), Brushes.Black, Single.Parse("340"), Single.Parse(180 + CInt(33.4 * i)))
                End If
                '金額印字
                e.Graphics.DrawString(MyString.PadLeft(Me.amount((Me.page - 1) * Me.slipLine + i).ToString("#,0"), 13), New System.Drawing.Font("ＭＳ ゴシック", 12), Brushes.Black, Single.Parse("430"), Single.Parse(180 + CInt(33.4 * i)))
            End If
        Next

        ' Only the last page carries the out-tax figure and the grand total. Earlier pages show a
        ' row of asterisks in the total position.
        If (Me.page = Me.pageSize) Then
            e.Graphics.DrawString("外税", New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("440"), Single.Parse("446"))
            e.Graphics.DrawString(MyString.PadLeft(Me.outTax.ToString("#,0"), 13), New System.Drawing.Font("ＭＳ ゴシック", 12), Brushes.Black, Single.Parse("430"), Single.Parse("446"))
            e.Graphics.DrawString(MyString.PadLeft(Me.total.ToString("#,0"), 13), New System.Drawing.Font("ＭＳ ゴシック", 12), Brushes.Black, Single.Parse("430"), Single.Parse("461"))
        Else
            e.Graphics.DrawString(MyString.PadLeft("*************", 13), New System.Drawing.Font("ＭＳ ゴシック", 12), Brushes.Black, Single.Parse("430"), Single.Parse("461"))
        End If

        ' The Config texts and the four tax summary lines below are repeated on every page with
        ' the whole-slip figures, not page subtotals.
        e.Graphics.DrawString(Config.GetOutSaleSlip1(), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("340"), Single.Parse("483"))
        e.Graphics.DrawString(Config.GetOutSaleSlip2(), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("340"), Single.Parse("500"))
        e.Graphics.DrawString(Config.GetOutSaleSlip3(), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("0"), Single.Parse("510"))
        e.Graphics.DrawString(Config.GetOutSaleSlip4(), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("340"), Single.Parse("520"))
        e.Graphics.DrawString(Config.GetOutSaleSlip5(), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("340"), Single.Parse("540"))
        e.Graphics.DrawString(Config.GetOutSaleSlip6(), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("450"), Single.Parse("540"))

        e.Graphics.DrawString("外税対象額" + MyString.PadLeft(Me.outTaxTarget.ToString("#,0"), 14), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("0"), Single.Parse("483"))
        e.Graphics.DrawString("外掛税" + MyString.PadLeft(Me.outTax.ToString("#,0"), 14), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("200"), Single.Parse("483"))
        e.Graphics.DrawString("内税対象額" + MyString.PadLeft(Me.inTaxTarget.ToString("#,0"), 14), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("0"), Single.Parse("497"))
        e.Graphics.DrawString("内掛税" + MyString.PadLeft(Me.inTax.ToString("#,0"), 14), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("200"), Single.Parse("497"))

        ' Notes are drawn inside a 233 by 20 rectangle, so long notes wrap within it and text
        ' beyond its height is not shown.
        e.Graphics.DrawString(Me.notes, New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, New System.Drawing.Rectangle(Int32.Parse("40"), Int32.Parse("440"), Int32.Parse("233"), Int32.Parse("20")))

        ' Finishing resets page to 1, so a later rendering of the same document starts from the
        ' first page again.
        If (Me.page = Me.pageSize) Then
            e.HasMorePages = False
            Me.page = 1
        Else
            e.HasMorePages = True
            Me.page = Me.page + 1
        End If

    End Sub

    ''' <summary>
    ''' Draws one page of the bill list. It shows the title and dates from the first bill on the
    ''' page and a three-line column heading. It then draws up to 25 bills of two lines each, 30
    ''' units apart, with a rule under each.
    ''' </summary>
    Private Sub Ichiran(e As System.Drawing.Printing.PrintPageEventArgs)

        ' codeType 1 on the page's first bill, at index (page - 1) * 25, selects the billing-list
        ' title and the 入金 headings. Any other value selects the purchase-payment wording with 支払.
        If Me.bill((Me.page - 1) * 25).codeType = 1 Then
            e.Graphics.DrawString("請　求　一　覧　表", New System.Drawing.Font("ＭＳ ゴシック", 12), Brushes.Black, Single.Parse("326"), Single.Parse("90"))
        Else
            e.Graphics.DrawString("仕　入　支　払　一　覧　表", New System.Drawing.Font("ＭＳ ゴシック", 12), Brushes.Black, Single.Parse("326"), Single.Parse("90"))
        End If

        e.Graphics.DrawString(Now.ToString("yyyy/M/d"), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("930"), Single.Parse("92"))

        e.Graphics.DrawString(Config.GetOutSaleSlip4(), New System.Drawing.Font("ＭＳ ゴシック", 11), Brushes.Black, Single.Parse("50"), Single.Parse("115"))
        e.Graphics.DrawString(Me.bill((Me.page - 1) * 25).terminalDay.ToString("M月d日") + "締", New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("500"), Single.Parse("115"))
        e.Graphics.DrawString(Me.bill((Me.page - 1) * 25).printDay.ToString("yyyy年M月d日"), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("650"), Single.Parse("115"))

        If Me.bill((Me.page - 1) * 25).codeType = 1 Then
            e.Graphics.DrawString("  コード    　　　取引先名" + vbCr + vbLf + _
                                  "　　前回残高　　　　入金　　　値引額　　差引残額　　　　" + _
                                  "金額　　外掛税額　　　　入金　　　値引額 　　空容器額　" + _
                                " 今回残金額" + vbCr + vbLf + _
                                "                   (請求)      (請求)" + _
                                "                                          " + _
                                "(一部)      (一部)", New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("50"), Single.Parse("160"))
        Else
            e.Graphics.DrawString("  コード    　　　取引先名" + vbCr + vbLf + _
                                  "　　前回残高　　　　支払　　　値引額　　差引残額　　　　" + _
                                  "金額　　外掛税額　　　　支払　　　値引額 　　空容器額　" + _
                                " 今回残金額" + vbCr + vbLf + _
                                "                   (請求)      (請求)" + _
                                "                                          " + _
                                "(一部)      (一部)", New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("50"), Single.Parse("160"))
        End If


        '請求商品名印字
        Dim bot As Integer = 0

        ' Last-page row bound: with 60 bills, page 3 has bot = 59 Mod 25 = 9 and draws rows 50 to
        ' 59.
        If (Me.page = Me.pageSize) Then
            bot = (Me.bill.Length - 1) Mod 25
        Else
            bot = 25 - 1
        End If

        For i As Integer = 0 To bot
            ' First line: 8-digit code and name at y = 200 + 30i. Second line: ten amounts at y =
            ' 215 + 30i, in columns 70 units apart from x = 50. The rule sits at 228 + 30i.
            e.Graphics.DrawString(Me.bill((Me.page - 1) * 25 + i).code.ToString("00000000"), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("50"), Single.Parse(200 + i * 30))
            e.Graphics.DrawString(MyString.PadRight(Me.bill((Me.page - 1) * 25 + i).name, 20), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("150"), Single.Parse(200 + i * 30))
            e.Graphics.DrawString(MyString.PadLeft(Me.bill((Me.page - 1) * 25 + i).preAmount.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("50"), Single.Parse(215 + i * 30))
            e.Graphics.DrawString(MyString.PadLeft(Me.bill((Me.page - 1) * 25 + i).preIn.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("120"), Single.Parse(215 + i * 30))
            e.Graphics.DrawString(MyString.PadLeft(Me.bill((Me.page - 1) * 25 + i).preDiscount.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("190"), Single.Parse(215 + i * 30))
            e.Graphics.DrawString(MyString.PadLeft(Me.bill((Me.page - 1) * 25 + i).preRemainder.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("260"), Single.Parse(215 + i * 30))
            e.Graphics.DrawString(MyString.PadLeft(Me.bill((Me.page - 1) * 25 + i).amount.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("330"), Single.Parse(215 + i * 30))
            e.Graphics.DrawString(MyString.PadLeft(Me.bill((Me.page - 1) * 25 + i).outTax.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("400"), Single.Parse(215 + i * 30))
            e.Graphics.DrawString(MyString.PadLeft(Me.bill((Me.page - 1) * 25 + i).tempIn.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("470"), Single.Parse(215 + i * 30))
            e.Graphics.DrawString(MyString.PadLeft(Me.bill((Me.page - 1) * 25 + i).discount.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("540"), Single.Parse(215 + i * 30))
            e.Graphics.DrawString(MyString.PadLeft(Me.bill((Me.page - 1) * 25 + i).emptyContainer.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("610"), Single.Parse(215 + i * 30))
            e.Graphics.DrawString(MyString.PadLeft(Me.bill((Me.page - 1) * 25 + i).total.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("680"), Single.Parse(215 + i * 30))

            e.Graphics.DrawLine(Pens.Black, 50, 228 + i * 30, 755, 228 + i * 30)

        Next

        If (Me.page = Me.pageSize) Then
            e.HasMorePages = False
            Me.page = 1
        Else
            e.HasMorePages = True
            Me.page = Me.page + 1
        End If

    End Sub

    ''' <summary>
    ''' Draws one bill per page from bill(page - 1). The top section holds the addressee, closing
    ''' date, print date, code, Config texts and the previous and current amounts. A lower block
    ''' repeats the code, name and total.
    ''' </summary>
    Private Sub Kagami(e As System.Drawing.Printing.PrintPageEventArgs)

        e.Graphics.DrawString(MyString.PadRight(Me.bill(Me.page - 1).name, 20), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("0"), Single.Parse("98"))
        e.Graphics.DrawString("様", New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("310"), Single.Parse("98"))

        e.Graphics.DrawString(Me.bill(Me.page - 1).terminalDay.ToString("M月d日") + "締", New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("355"), Single.Parse("80"))
        e.Graphics.DrawString(Me.bill(Me.page - 1).printDay.ToString("yyyy年M月d日"), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("675"), Single.Parse("80"))
        e.Graphics.DrawString("S" + Me.bill(Me.page - 1).code.ToString("00000000"), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("355"), Single.Parse("95"))
        e.Graphics.DrawString(Config.GetOutSaleSlip4(), New System.Drawing.Font("ＭＳ ゴシック", 11), Brushes.Black, Single.Parse("433"), Single.Parse("113"))
        e.Graphics.DrawString(Config.GetOutSaleSlip2(), New System.Drawing.Font("ＭＳ ゴシック", 11), Brushes.Black, Single.Parse("433"), Single.Parse("173"))

        e.Graphics.DrawString(Config.GetOutSaleSlip5(), New System.Drawing.Font("ＭＳ ゴシック", 11), Brushes.Black, Single.Parse("618"), Single.Parse("186"))

        e.Graphics.DrawString(Config.GetOutSaleSlip3(), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("10"), Single.Parse("340"))


        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.page - 1).preAmount.ToString("#,0"), 10), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("32"), Single.Parse("203"))
        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.page - 1).preIn.ToString("#,0"), 10), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("125"), Single.Parse("203"))

        ' The previous discount, current receipt and current discount, with their labels, print
        ' only when nonzero. The other amounts always print, zero included.
        If Me.bill(Me.page - 1).preDiscount <> 0.0 Then
            e.Graphics.DrawString("値  引  額", New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("218"), Single.Parse("167"))
            e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.page - 1).preDiscount.ToString("#,0"), 10), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("218"), Single.Parse("203"))
        End If

        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.page - 1).preRemainder.ToString("#,0"), 10), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("311"), Single.Parse("203"))

        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.page - 1).amount.ToString("#,0"), 10), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("218"), Single.Parse("287"))
        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.page - 1).outTax.ToString("#,0"), 10), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("311"), Single.Parse("287"))

        If Me.bill(Me.page - 1).tempIn <> 0.0 Then
            e.Graphics.DrawString("入  金  額", New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("404"), Single.Parse("251"))
            e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.page - 1).tempIn.ToString("#,0"), 10), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("404"), Single.Parse("287"))
        End If

        If Me.bill(Me.page - 1).discount <> 0.0 Then
            e.Graphics.DrawString("値  引  額", New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("497"), Single.Parse("251"))
            e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.page - 1).discount.ToString("#,0"), 10), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("497"), Single.Parse("287"))
        End If


        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.page - 1).emptyContainer.ToString("#,0"), 10), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("590"), Single.Parse("287"))

        e.Graphics.DrawString("今回消費税額", New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("562"), Single.Parse("220"))
        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.page - 1).tax.ToString("#,0"), 10), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("683"), Single.Parse("220"))

        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.page - 1).total.ToString("#,0"), 10), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("683"), Single.Parse("287"))

        ' The code is prefixed with S and zero-padded to 8 digits, matching the top section.
        e.Graphics.DrawString("S" + Me.bill(Me.page - 1).code.ToString("00000000"), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("5"), Single.Parse("400"))

        e.Graphics.DrawString(MyString.PadRight(Me.bill(Me.page - 1).name, 20), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("0"), Single.Parse("470"))
        e.Graphics.DrawString("様", New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("310"), Single.Parse("470"))
        e.Graphics.DrawString(Config.GetOutSaleSlip4(), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("340"), Single.Parse("430"))
        e.Graphics.DrawString(Config.GetOutSaleSlip2(), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("350"), Single.Parse("470"))
        e.Graphics.DrawString(Config.GetOutSaleSlip5(), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("490"), Single.Parse("490"))

        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.page - 1).total.ToString("#,0"), 10), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("32"), Single.Parse("535"))

        ' pageSize is bill.Length for this layout, so the job ends after the last bill.
        If (Me.page = Me.pageSize) Then
            e.HasMorePages = False
            Me.page = 1
        Else
            e.HasMorePages = True
            Me.page = Me.page + 1
        End If

    End Sub

    ''' <summary>
    ''' Draws one ledger page for bill(billIdx1): title, dates, column heading and the bill's
    ''' summary row, then up to 40 detail lines from chunk billIdx2 of its line1. A bill with more
    ''' than 40 lines spans several pages, and the page total grows as those extra pages are found.
    ''' </summary>
    Private Sub Motocho(e As System.Drawing.Printing.PrintPageEventArgs)

        ' Same title rule as Ichiran, but keyed on the bill being printed rather than the first
        ' bill of a page.
        If Me.bill(Me.billIdx1).codeType = 1 Then
            e.Graphics.DrawString("得　意　先　元　帳", New System.Drawing.Font("ＭＳ ゴシック", 12), Brushes.Black, Single.Parse("326"), Single.Parse("90"))
        Else
            e.Graphics.DrawString("仕　入　先　元　帳", New System.Drawing.Font("ＭＳ ゴシック", 12), Brushes.Black, Single.Parse("326"), Single.Parse("90"))
        End If
        e.Graphics.DrawString(Now.ToString("yyyy/MM/dd HH:mm"), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("650"), Single.Parse("92"))

        e.Graphics.DrawString(Config.GetOutSaleSlip4(), New System.Drawing.Font("ＭＳ ゴシック", 11), Brushes.Black, Single.Parse("50"), Single.Parse("115"))
        e.Graphics.DrawString(Me.bill(Me.billIdx1).terminalDay.ToString("M月d日") + "締", New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("500"), Single.Parse("115"))
        e.Graphics.DrawString(Me.bill(Me.billIdx1).printDay.ToString("yyyy年M月d日"), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("650"), Single.Parse("115"))

        If Me.bill(Me.billIdx1).codeType = 1 Then
            e.Graphics.DrawString("  コード    　　　取引先名" + vbCr + vbLf + _
                                  "　　前回残高　　　　入金　　　値引額　　差引残額　　　　" + _
                                  "金額　　外掛税額　　　　入金　　　値引額 　　空容器額　" + _
                                " 今回残金額" + vbCr + vbLf + _
                                "                   (請求)      (請求)" + _
                                "                                          " + _
                                "(一部)      (一部)", New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("50"), Single.Parse("160"))
        Else
            e.Graphics.DrawString("  コード    　　　取引先名" + vbCr + vbLf + _
                                  "　　前回残高　　　　支払　　　値引額　　差引残額　　　　" + _
                                  "金額　　外掛税額　　　　支払　　　値引額 　　空容器額　" + _
                                " 今回残金額" + vbCr + vbLf + _
                                "                   (請求)      (請求)" + _
                                "                                          " + _
                                "(一部)      (一部)", New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("50"), Single.Parse("160"))
        End If

        e.Graphics.DrawString(Me.bill(Me.billIdx1).code.ToString("00000000"), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("50"), Single.Parse("200"))
        e.Graphics.DrawString(MyString.PadRight(Me.bill(Me.billIdx1).name, 20), New System.Drawing.Font("ＭＳ ゴシック", 10), Brushes.Black, Single.Parse("150"), Single.Parse("200"))
        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.billIdx1).preAmount.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("50"), Single.Parse("215"))
        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.billIdx1).preIn.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("120"), Single.Parse("215"))
        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.billIdx1).preDiscount.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("190"), Single.Parse("215"))
        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.billIdx1).preRemainder.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("260"), Single.Parse("215"))
        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.billIdx1).amount.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("330"), Single.Parse("215"))
        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.billIdx1).outTax.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("400"), Single.Parse("215"))
        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.billIdx1).tempIn.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("470"), Single.Parse("215"))
        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.billIdx1).discount.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("540"), Single.Parse("215"))
        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.billIdx1).emptyContainer.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("610"), Single.Parse("215"))
        e.Graphics.DrawString(MyString.PadLeft(Me.bill(Me.billIdx1).total.ToString("#,0"), 11), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("680"), Single.Parse("215"))

        ' os becomes 1 when the current bill still has lines after this chunk. It decides whether
        ' the next page stays on this bill.
        Dim os As Integer = 0

        ' A bill with no detail lines gets only its summary row, and os stays 0.
        If Me.bill(Me.billIdx1).line1 IsNot Nothing AndAlso
            Me.bill(Me.billIdx1).line1.Length > 0 Then

            Dim ln As Integer = 40
            Dim bot As Integer = 0

            ' Chunks hold 40 lines. With 85 lines, chunks 0 and 1 draw 40 lines each and set os =
            ' 1. Chunk 2 equals 85 \ 40 and draws bot = 84 Mod 40 = 4, five lines, so the bill
            ' ends after 3 pages.
            If Me.billIdx2 = (Me.bill(Me.billIdx1).line1.Length \ ln) Then
                bot = (Me.bill(Me.billIdx1).line1.Length - 1) Mod ln
            Else
                bot = ln - 1
                ' When the length is an exact multiple of 40, the chunk just before length \ 40 is
                ' the final one. For 80 lines, chunk 0 sets os = 1 but chunk 1 does not, so no
                ' empty third page is made, and 40 lines give one page.
                If Not (Me.bill(Me.billIdx1).line1.Length Mod ln = 0 AndAlso
                        Me.billIdx2 = (Me.bill(Me.billIdx1).line1.Length \ ln - 1)) Then
                    os = 1
                End If

            End If

            ' Detail lines start at y = 250, 20 units apart, each with a rule 12 units below its
            ' text.
            For i As Integer = 0 To bot
                e.Graphics.DrawString(Me.bill(Me.billIdx1).line1(Me.billIdx2 * ln + i), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("50"), Single.Parse(250 + i * 20))
                e.Graphics.DrawLine(New Pen(Color.Black), 50, 250 + i * 20 + 12, 750, 250 + i * 20 + 12)
            Next

        End If

        ' Either move to the next bill from its first chunk, or stay on this bill and add one page
        ' to pageSize, because Start2 counted only one page per bill.
        If os = 0 Then
            Me.billIdx1 = Me.billIdx1 + 1
            Me.billIdx2 = 0
        Else
            Me.billIdx2 = Me.billIdx2 + 1

            Me.pageSize = Me.pageSize + 1
        End If

        ' The check runs after that adjustment, so a bill with more chunks always sets
        ' HasMorePages.
        If (Me.page = Me.pageSize) Then
            e.HasMorePages = False
            Me.page = 1
        Else
            e.HasMorePages = True
            Me.page = Me.page + 1
        End If

    End Sub

    ''' <summary>
    ''' Draws one page of the goods table: header texts line01(0) to line01(5), the page counter, a
    ''' Config text and the page's own line02 entry. It then draws up to 25 row pairs from line2 and
    ''' line1.
    ''' </summary>
    Private Sub GoodsTable(e As System.Drawing.Printing.PrintPageEventArgs)

        e.Graphics.DrawString(Me.line01(0), New System.Drawing.Font("ＭＳ ゴシック", 12), Brushes.Black, Single.Parse("326"), Single.Parse("70"))
        e.Graphics.DrawString(MyString.PadLeft(Me.page & "/" & Me.pageSize & "ページ", 21), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("625"), Single.Parse("70"))

        ' A line01(1) longer than 10 characters starts further left, at x = 620 instead of 687.
        If (Me.line01(1).Length > 10) Then
            e.Graphics.DrawString(Me.line01(1), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("620"), Single.Parse("83"))
        Else
            e.Graphics.DrawString(Me.line01(1), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("687"), Single.Parse("83"))
        End If

        e.Graphics.DrawString(Me.line01(2), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("643"), Single.Parse("95"))
        e.Graphics.DrawString(Config.GetOutSaleSlip4(), New System.Drawing.Font("ＭＳ ゴシック", 11), Brushes.Black, Single.Parse("50"), Single.Parse("90"))
        e.Graphics.DrawString(Me.line01(3), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("50"), Single.Parse("115"))

        e.Graphics.DrawString(Me.line01(4), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("50"), Single.Parse("135"))
        ' line02 is indexed by page, so it needs one entry per page. It is drawn at the same
        ' position as line01(4).
        e.Graphics.DrawString(Me.line02(Me.page - 1), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("50"), Single.Parse("135"))

        e.Graphics.DrawString(Me.line01(5), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("50"), Single.Parse("175"))
        e.Graphics.DrawLine(New Pen(Color.Black), 50, 188, 750, 188)

        Dim bot As Integer = 0

        ' Last-page bound: with 26 rows, page 2 has bot = 25 Mod 25 = 0 and draws one row pair at
        ' index 25.
        If (Me.page = Me.pageSize) Then
            bot = (Me.line1.Length - 1) Mod Me.start3PageLine
        Else
            bot = Me.start3PageLine - 1
        End If

        For i As Integer = 0 To bot
            ' Each pair takes 35 units: the line2 text at 193 + 35i and the line1 text 17 units
            ' below it. The rule under line1 is drawn only when that entry is not empty; a Nothing
            ' entry counts as empty in this VB comparison.
            e.Graphics.DrawString(Me.line2((Me.page - 1) * Me.start3PageLine + i), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("50"), Single.Parse(193 + i * 35))
            e.Graphics.DrawString(Me.line1((Me.page - 1) * Me.start3PageLine + i), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("50"), Single.Parse(210 + i * 35))
            If Me.line1((Me.page - 1) * Me.start3PageLine + i) <> "" Then e.Graphics.DrawLine(New Pen(Color.Black), 50, 210 + i * 35 + 13, 750, 210 + i * 35 + 13)
        Next

        If (Me.page = Me.pageSize) Then
            e.HasMorePages = False
            Me.page = 1
        Else
            e.HasMorePages = True
            Me.page = Me.page + 1
        End If

    End Sub

    ''' <summary>
    ''' Draws one page of up to 50 lines from line1, 20 units apart from y = 50, with a page counter
    ''' at the top right.
    ''' </summary>
    Private Sub WriteLine1(e As System.Drawing.Printing.PrintPageEventArgs)

        e.Graphics.DrawString(MyString.PadLeft(Me.page & "/" & Me.pageSize & "ページ", 21), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("625"), Single.Parse("42"))

        Dim bot As Integer = 0

        If (Me.page = Me.pageSize) Then
            bot = (Me.line1.Length - 1) Mod Me.start4PageLine
        Else
            bot = Me.start4PageLine - 1
        End If

        For i As Integer = 0 To bot
            e.Graphics.DrawString(Me.line1((Me.page - 1) * Me.start4PageLine + i), New System.Drawing.Font("ＭＳ ゴシック", 9), Brushes.Black, Single.Parse("50"), Single.Parse(50 + i * 20))

            If Me.line1Draw Is Nothing OrElse
                (Me.line1Draw.Length > (Me.page - 1) * Me.start4PageLine + i AndAlso
                Me.line1Draw((Me.page - 1) * Me.start4PageLine + i)) Then

                e.Graphics.DrawLine(New Pen(Color.Black), 50, 50 + i * 20 + 12, 750, 50 + i * 20 + 12)
            End If

        Next

        If (Me.page = Me.pageSize) Then
            e.HasMorePages = False
            Me.page = 1
        Else
            e.HasMorePages = True
            Me.page = Me.page + 1
        End If

    End Sub

    ''' <summary>
    ''' Draws up to 150 entries per page in three columns of 50: indexes 0 to 49 at x = 50, 50 to 99
    ''' at x = 300 and 100 to 149 at x = 550. Each column restarts at y = 50, and no page counter is
    ''' drawn.
    ''' </summary>
    Private Sub WriteLine2(e As System.Drawing.Printing.PrintPageEventArgs)

        Dim bot As Integer = 0

        ' 170 entries give 2 pages. Page 2 has bot = 169 Mod 150 = 19, so only the first column is
        ' used.
        If (Me.page = Me.pageSize) Then
            bot = (Me.line1.Length - 1) Mod Me.start5PageLine
        Else
            bot = Me.start5PageLine - 1
        End If

        For i As Integer = 0 To bot

            If i < 50 Then
                e.Graphics.DrawString(Me.line1((Me.page - 1) * Me.start5PageLine + i), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("50"), Single.Parse(50 + i * 20))

                ' An entry whose line2 value is exactly "-" gets a rule across its column, which
                ' is 250 units wide.
                If Me.line2((Me.page - 1) * Me.start5PageLine + i) = "-" Then
                    e.Graphics.DrawLine(New Pen(Color.Black), 50, 50 + i * 20 + 12, 300, 50 + i * 20 + 12)
                End If

            ElseIf i < 100 Then
                e.Graphics.DrawString(Me.line1((Me.page - 1) * Me.start5PageLine + i), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("300"), Single.Parse(50 + (i - 50) * 20))

                If Me.line2((Me.page - 1) * Me.start5PageLine + i) = "-" Then
                    e.Graphics.DrawLine(New Pen(Color.Black), 300, 50 + (i - 50) * 20 + 12, 550, 50 + (i - 50) * 20 + 12)
                End If

            Else
                e.Graphics.DrawString(Me.line1((Me.page - 1) * Me.start5PageLine + i), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("550"), Single.Parse(50 + (i - 100) * 20))

                If Me.line2((Me.page - 1) * Me.start5PageLine + i) = "-" Then
                    e.Graphics.DrawLine(New Pen(Color.Black), 550, 50 + (i - 100) * 20 + 12, 800, 50 + (i - 100) * 20 + 12)
                End If
            End If

            ' A column separator is drawn only when that column has entries. A last page with 60
            ' entries (bot = 59) gets the line at x = 300 but not the one at x = 550.
            If i = 50 Then
                e.Graphics.DrawLine(New Pen(Color.Black), 300, 42, 300, 1042)
            ElseIf i = 100 Then
                e.Graphics.DrawLine(New Pen(Color.Black), 550, 42, 550, 1042)
            End If

        Next

        If (Me.page = Me.pageSize) Then
            e.HasMorePages = False
            Me.page = 1
        Else
            e.HasMorePages = True
            Me.page = Me.page + 1
        End If

    End Sub

    ''' <summary>
    ''' Uses the same 50-line paging and positions as WriteLine1, but in a smaller font. A Nothing
    ''' or empty entry leaves a blank row with no rule, and every printed line is underlined.
    ''' </summary>
    Private Sub WriteLine3(e As System.Drawing.Printing.PrintPageEventArgs)

        e.Graphics.DrawString(MyString.PadLeft(Me.page & "/" & Me.pageSize & "ページ", 21), New System.Drawing.Font("ＭＳ ゴシック", 8), Brushes.Black, Single.Parse("625"), Single.Parse("42"))

        Dim bot As Integer = 0

        If (Me.page = Me.pageSize) Then
            bot = (Me.line1.Length - 1) Mod Me.start4PageLine
        Else
            bot = Me.start4PageLine - 1
        End If

        For i As Integer = 0 To bot
            If Me.line1((Me.page - 1) * Me.start4PageLine + i) IsNot Nothing AndAlso
                Me.line1((Me.page - 1) * Me.start4PageLine + i).Length > 0 Then

                e.Graphics.DrawString(Me.line1((Me.page - 1) * Me.start4PageLine + i), New System.Drawing.Font("ＭＳ ゴシック", 7), Brushes.Black, Single.Parse("50"), Single.Parse(50 + i * 20))
                e.Graphics.DrawLine(New Pen(Color.Black), 50, 50 + i * 20 + 12, 750, 50 + i * 20 + 12)
            End If
        Next

        If (Me.page = Me.pageSize) Then
            e.HasMorePages = False
            Me.page = 1
        Else
            e.HasMorePages = True
            Me.page = Me.page + 1
        End If

    End Sub

    Public Structure billDatailItemStructure
        Dim name As String
        Dim price As Double
        Dim taxConfig As Integer
        Dim quantity As Double
        Dim amount As Double
    End Structure

    Public Structure billDatailStructure
        Dim dt As DateTime
        Dim total As Double
        Dim item As billDatailItemStructure()
    End Structure

    ''' <summary>
    ''' One customer or supplier account as the bill layouts use it. Ichiran, Kagami and Motocho
    ''' read its name, dates, code, codeType and amount fields, and Motocho also splits line1 into
    ''' 40-line detail pages.
    ''' </summary>
    Public Structure billStructure

        Dim name As String
        Dim post As String
        Dim address1 As String
        Dim address2 As String
        Dim phone As String

        Dim terminalDay As DateTime
        Dim printDay As DateTime

        Dim code As Double
        ''' <summary>
        ''' 1 selects the billing wording in Ichiran and Motocho; any other value selects the
        ''' purchase-payment wording.
        ''' </summary>
        Dim codeType As Integer
        Dim preAmount As Double
        Dim preIn As Double
        Dim preDiscount As Double
        Dim preRemainder As Double
        Dim amount As Double
        Dim outTax As Double
        Dim tempIn As Double
        Dim discount As Double
        Dim emptyContainer As Double
        Dim tax As Double
        Dim total As Double
        Dim total2 As Double
        Dim treat As Integer

        Dim item As billDatailStructure()

        Dim line1 As String()
        Dim line2 As String()
    End Structure

End Class
