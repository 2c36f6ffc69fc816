''' <summary>
''' Builds a daily or monthly sales report from receipt totals for the date in DateTimePicker1 and
''' sends it to a printer class as text lines or, for the monthly report, writes it to a CSV file.
''' The F9 to F11 handlers and the Enter-key chain all lead into PrintOut. PrintOut reads
''' RadioButton1 and RadioButton2 to choose the report, calls DB.SetReceiptSlip once for the day or
''' once for each day of the month, and formats the figures it reads back into a string array.
''' ShowForm sets the title, the default report choice, the date and the first focus. LoadInit sets
''' the function-key captions and closes the form if that setup throws.
''' </summary>
Public Class Report4InputForm
    Inherits BaseFButtonForm1
    ''' <summary>
    ''' 画面を表示する
    ''' </summary>
    ''' <param name="mainForm">親のフォーム</param>
    Public Sub ShowForm(ByVal mainForm As Form)
        ''終了メッセージを送る
        Me.PutCloseNotify(True)

        ' Status bar slots 1 and 2 start blank; slot 2 later shows the entry count of each report
        ' that PrintOut builds.
        Me.WriteStatusBar(" ", Color.Black, 1)
        Me.WriteStatusBar(" ", Color.Black, 2)
        Me.Title = "日報・月報画面"
        ' The daily report is the default choice; if RadioButton1 was not already checked, this
        ' raises CheckedChanged, which switches the picker to the full year, month and day format.
        Me.RadioButton1.Checked = True
        ' In monthly mode only the year and month of this value matter, because PrintOut rebuilds
        ' every day of that month starting from day 1.
        DateTimePicker1.Value = Now
        ' Focus starts on ComboBox2, the first stop in the Enter-key chain handled by
        ' InputBox_KeyPress.
        Me.ComboBox2.Select()
        Me.ActiveControl = Me.ComboBox2
        ' Show opens the form without blocking the caller.
        Me.Show()
    End Sub

    ''' <summary>
    ''' 初期化処理
    ''' </summary>
    Protected Overrides Sub LoadInit()
        ' isError records a failure inside the Try, so the form is closed only after the Try block
        ' has ended.
        Dim isError As Integer = 0
        Try
            '初期化
            SetInitial(False)

            '印刷クリア
            Me.PutF8Text("印刷クリア")
            ' Each key gets its caption and is then enabled; F12 only gets its caption here, and
            ' the F1 to F7 handlers below are empty.
            Me.PutF8Enabled(True)
            'CSV
            Me.PutF9Text("CSV")
            Me.PutF9Enabled(True)
            'プレビュー
            Me.PutF10Text("プレビュー")
            Me.PutF10Enabled(True)
            '印刷
            Me.PutF11Text("印刷")
            Me.PutF11Enabled(True)
            '閉じる
            Me.PutF12Text("閉じる")
        Catch oExcept As Exception
            ' Any exception from SetInitial or from setting the captions ends up here, and no
            ' message is shown.
            isError = 1
        End Try

        If isError <> 0 Then
            ' A failed setup closes the form rather than leaving it with only some keys set.
            Me.CloseForm()
        End If
    End Sub

    ''' <summary>
    ''' 機能ボタンF1が押された処理
    ''' </summary>
    Protected Overrides Sub F1Button_Click()

    End Sub

    ''' <summary>
    ''' 機能ボタンF2が押された処理
    ''' </summary>
    Protected Overrides Sub F2Button_Click()

    End Sub
    ''' <summary>
    ''' 機能ボタンF3が押された処理
    ''' </summary>
    Protected Overrides Sub F3Button_Click()

    End Sub

    ''' <summary>
    ''' 機能ボタンF4が押された処理
    ''' </summary>
    Protected Overrides Sub F4Button_Click()
    End Sub

    ''' <summary>
    ''' 機能ボタンF5が押された処理
    ''' </summary>
    Protected Overrides Sub F5Button_Click()

    End Sub
    ''' <summary>
    ''' 機能ボタンF6が押された処理
    ''' </summary>
    Protected Overrides Sub F6Button_Click()

    End Sub
    ''' <summary>
    ''' 機能ボタンF7が押された処理
    ''' </summary>
    Protected Overrides Sub F7Button_Click()

    End Sub
    ''' <summary>
    ''' 機能ボタンF8が押された処理
    ''' </summary>
    Protected Overrides Sub F8Button_Click()
        ' F8 passes this form and the printer configured for sales slips to PrinterSub.PrnCanSub;
        ' its caption calls it a print clear.
        PrinterSub.PrnCanSub(Me, Config.GetOutSaleSlipPrinter)
    End Sub
    ''' <summary>
    ''' 機能ボタンF9が押された処理
    ''' </summary>
    Protected Overrides Sub F9Button_Click()
        ' CSV output is offered only for the monthly report, because only the monthly branch of
        ' PrintOut fills arrPrintCsv; with the daily report selected, F9 does nothing.
        If RadioButton2.Checked = True Then
            ' The second button, labelled csv出力, returns No2; any other result leaves nothing
            ' written.
            If MsgBoxForm.ShowBox(Me, "確認", "csv出力しますか？", _
                                  "取消", "csv出力", MsgBoxForm.ButtonType.Button12, 0) = MsgBoxForm.ButtonNo.No2 Then

                ' printFlag 2 makes PrintOut write the CSV file instead of sending the lines to a
                ' printer class.
                Me.PrintOut(2)
            End If
        End If
    End Sub


    ''' <summary>
    ''' 機能ボタンF10が押された処理
    ''' </summary>
    Protected Overrides Sub F10Button_Click()
        ' Preview runs without a confirmation box, and the printer class receives printFlag 0.
        If Me.RadioButton1.Checked = True OrElse RadioButton2.Checked = True Then
            'F10ユーザー設定ボタンはプレビュー出力（印刷用）
            Me.PrintOut(0)
        End If
    End Sub
    ''' <summary>
    ''' 機能ボタンF11が押された処理
    ''' </summary>
    Protected Overrides Sub F11Button_Click()
        ' Either report type may be printed; F11 asks first and prints only when the second
        ' button, 印刷, is chosen.
        If Me.RadioButton1.Checked = True OrElse RadioButton2.Checked = True Then
            If MsgBoxForm.ShowBox(Me, "確認", "印刷しますか？", _
                                  "取消", "印刷", MsgBoxForm.ButtonType.Button12, 0) = MsgBoxForm.ButtonNo.No2 Then
                ' printFlag 1 is passed to the printer class for the actual print run.
                Me.PrintOut(1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' 機能ボタンF12が押された処理
    ''' </summary>
    Protected Overrides Sub F12Button_Click()
        ' In this box the first button is はい, so the test is against No1, unlike F9 and F11, where
        ' the confirming button is second.
        If MsgBoxForm.ShowBox(Me, "確認", "閉じますか？", _
                                    "はい", "いいえ", MsgBoxForm.ButtonType.Button12, 0) = MsgBoxForm.ButtonNo.No1 Then
            Me.CloseForm()
        End If
    End Sub


    ''' <summary>
    ''' Activation clears status slot 2, which PrintOut fills with the entry count, so a count from
    ''' an earlier run does not stay on screen when the form is returned to.
    ''' </summary>
    Private Sub ReportInputForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.WriteStatusBar(" ", Color.Black, 2)
    End Sub

    ''' <summary>
    ''' Each input control passes its position in the Enter-key chain: 1 for ComboBox2, 2 for either
    ''' radio button and 3 for the date picker.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        InputBox_KeyPress(1, e)
    End Sub
    Private Sub RadioButton_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton2.KeyPress, RadioButton1.KeyPress
        InputBox_KeyPress(2, e)
    End Sub
    Private Sub DateTimePicker1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        InputBox_KeyPress(3, e)
    End Sub
    ''' <summary>
    ''' Enter and Escape are both marked handled so that the control's default handling of them is
    ''' suppressed; only Enter moves on, through the overload that takes just the position.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Enter) OrElse e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True

            If e.KeyChar = Chr(Keys.Enter) Then
                InputBox_KeyPress(type)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves focus by position. Without Shift, ComboBox2 moves to the checked radio button, a radio
    ''' button moves to the date picker, and the date picker runs the F10 preview. With Shift, each
    ''' step goes back one control.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)

        If type = 1 Then
            ' Shift+Enter on ComboBox2 does nothing, because it is the first stop in the chain.
            If ShiftKey = False Then
                ' Focus goes to whichever radio button is checked: RadioButton2 when the monthly
                ' report is selected, otherwise RadioButton1.
                If Me.RadioButton2.Checked = True Then
                    Me.RadioButton2.Focus()
                    Me.RadioButton2.Select()
                Else
                    Me.RadioButton1.Focus()
                    Me.RadioButton1.Select()
                End If
            End If

        ElseIf type = 2 Then
            If ShiftKey = False Then
                Me.DateTimePicker1.Focus()
                Me.DateTimePicker1.Select()
            Else
                ' The step back to ComboBox2 happens only while it is visible; otherwise focus
                ' stays where it is.
                If ComboBox2.Visible = True Then
                    Me.ComboBox2.Focus()
                    Me.ComboBox2.Select()
                End If
            End If

        ElseIf type = 3 Then
            If ShiftKey = False Then
                ' Enter on the date picker starts a preview directly, the same as pressing F10.
                Me.F10Button_Click()
            Else
                If Me.RadioButton2.Checked = True Then
                    Me.RadioButton2.Focus()
                    Me.RadioButton2.Select()
                Else
                    Me.RadioButton1.Focus()
                    Me.RadioButton1.Select()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Fills ComboBox2 with store names, but only when DB.GetStoreName returns 0; for any other
    ''' return value the list is left as it was.
    ''' </summary>
    Private Sub SetStore()
        Dim dtStoreData As DataRow() = Nothing

        If DB.GetStoreName(dtStoreData) = 0 Then

            ' The list is cleared and disabled first, so with no rows or a single store it stays
            ' empty and cannot be used.
            ComboBox2.Items.Clear()
            ComboBox2.Enabled = False
            If dtStoreData IsNot Nothing AndAlso _
                 dtStoreData.Length > 1 Then

                ComboBox2.Enabled = True
                ' With two or more stores, 共通価格 takes index 0 and the rows follow in the order
                ' returned, so the row at position k sits at index k + 1; three stores give four
                ' items.
                ComboBox2.Items.Add("共通価格")

                For ii As Integer = 0 To dtStoreData.Length - 1
                    ComboBox2.Items.Add(dtStoreData(ii)("StoreName"))
                Next

            End If

        End If
    End Sub


    ''' <summary>
    ''' Builds the report text for the picked date and sends it out according to printFlag: 0 and 1
    ''' go to a printer class, and 2 writes the monthly CSV. RadioButton1 selects the daily report
    ''' and RadioButton2 the monthly one.
    ''' </summary>
    Private Sub PrintOut(ByVal printFlag As Integer)
        Dim receiptNo As Integer

        '店ＩＤの取得
        Dim storeNo As Integer
        storeNo = Config.GetStoreNo

        ' printType 1 is the daily report and 2 is the monthly one; if neither radio button is
        ' checked, the user is asked to choose one and nothing is built.
        Dim printType As Integer = 0
        If Me.RadioButton1.Checked = True Then
            printType = 1

        ElseIf Me.RadioButton2.Checked = True Then
            printType = 2

        Else
            '対象が選択されていない場合
            MsgBoxForm.ShowBox(Me, "出力対象", "出力対象を選択してください", _
                                   "了解", MsgBoxForm.ButtonType.Button1, 0)
            Exit Sub
        End If

        Dim printDate As Date = Me.DateTimePicker1.Value

        ' Nothing for a Date is its default value, so this check stops only when the picker holds
        ' that default.
        If printDate = Nothing = True Then
            '出力日がない場合
            MsgBoxForm.ShowBox(Me, "出力期間", "出力期間を設定してください", _
                                   "了解", MsgBoxForm.ButtonType.Button1, 0)
            Exit Sub
        End If

        ' Both arrays start empty with upper bound -1; only the report branch below sizes them,
        ' and arrPrintCsv stays empty for the daily report.
        Dim arrPrint(-1) As String
        Dim arrPrintCsv(-1) As String

        ' These locals are passed to DB.SetReceiptSlip and read after it returns to fill the
        ' report lines; both report types pass them in the same order.
        Dim firstPrn As Integer = 1
        receiptNo = 0
        Dim maxNo As Integer = 0

        Dim customer As Integer = 0
        Dim total As Integer = 0
        Dim returnTotal As Integer = 0
        Dim returns As Integer = 0
        Dim inCash As Integer = 0
        Dim inReturnSlip As Integer = 0
        Dim outCash As Integer = 0
        Dim outReturnSlip As Integer = 0

        Dim empty As Integer = 0
        Dim discount As Integer = 0
        Dim giftSlip As Integer = 0
        Dim giftSlip2 As Integer = 0
        Dim creditCard As Integer = 0
        Dim creditCard2 As Integer = 0

        Dim doubtDebt As Integer = 0
        Dim changeCheck As Integer = 0
        Dim gift As Integer = 0
        Dim cash As Integer = 0
        Dim pointDiscount As Integer = 0
        Dim pointDiscount2 As Integer = 0

        Dim totalPoint As Double = 0

        ' The three section arrays start as Nothing; the monthly branch checks that all three are
        ' set and equally long before reading any of them.
        Dim sectionID() As Double = Nothing
        Dim guestTotals() As Double = Nothing

        Dim guestSections() As Double = Nothing

        ' The daily report calls DB.SetReceiptSlip once, for the picked date, with
        ' DB.receiptPath(4) and the value 4; the monthly loop passes the same arguments for each
        ' day.
        If printType = 1 Then

            'レシート情報から情報取得
            firstPrn = DB.SetReceiptSlip(DB.receiptPath(4), 4, printDate, receiptNo, _
                                                     maxNo, _
                                                     customer, _
                                                     total, _
                                                     returnTotal, _
                                                     returns, _
                                                     inCash, _
                                                     inReturnSlip, _
                                                     outCash, _
                                                     outReturnSlip, _
                                                     empty, _
                                                     discount, _
                                                     giftSlip, _
                                                     giftSlip2, _
                                                     creditCard, _
                                                     creditCard2, _
                                                     doubtDebt, _
                                                     changeCheck, _
                                                     gift, _
                                                     cash, _
                                                     pointDiscount, _
                                                     pointDiscount2, _
                                                     totalPoint, _
                                                        sectionID, _
                                                        guestTotals, _
                                                        guestSections)

            ' The daily report has 23 entries, numbered 0 to 22, and entries 0 to 21 are filled
            ' below. Each label is joined to MyString.PadLeft of its value with width 23, and
            ' empty strings give blank lines.
            ReDim arrPrint(0 + 22)
            arrPrint(0) = "        日        報        "
            arrPrint(1) = ""

            ' The date line shows the year, month, day and the abbreviated weekday name of the
            ' current culture.
            arrPrint(2) = printDate.ToString("yyyy年MM月dd日(ddd)")
            arrPrint(3) = ""

            '売上計
            arrPrint(4) = "売上              " + MyString.PadLeft(maxNo.ToString("#,0"), 23)

            '客数
            arrPrint(5) = " 客数             " + MyString.PadLeft(customer.ToString("0"), 23)

            '点数
            arrPrint(6) = " 点数             " + MyString.PadLeft(total.ToString("0"), 23)

            ' Entries 4 to 6 hold sales (maxNo), customers and items. Entry 9 splits the 23 width
            ' into a count of width 8 with a literal 組 suffix and an amount of width 15.
            arrPrint(7) = ""


            '空瓶
            arrPrint(8) = " 空瓶             " + MyString.PadLeft(empty.ToString("#,0"), 23)

            '返品計
            arrPrint(9) = " 返品             " + MyString.PadLeft(returns.ToString("0組"), 8) + _
                           MyString.PadLeft(returnTotal.ToString("#,0"), 15)

            ' The cash line is sales less gift slips, credit card, 売掛 and 金券. For example, 10,000
            ' − 500 − 3,000 − 1,000 − 500 gives 5,000. The four entries after it list those
            ' deductions one by one.
            arrPrint(10) = ""


            '現金
            arrPrint(11) = " 現金             " + MyString.PadLeft((maxNo - giftSlip - creditCard - doubtDebt - gift).ToString("#,0"), 23)

            'クレジットカード
            arrPrint(12) = " クレジットカード " + MyString.PadLeft(creditCard.ToString("#,0"), 23)

            '売掛
            arrPrint(13) = " 売掛             " + MyString.PadLeft(doubtDebt.ToString("#,0"), 23)

            'ギフト券
            arrPrint(14) = " ギフト券         " + MyString.PadLeft(giftSlip.ToString("#,0"), 23)

            '金券
            arrPrint(15) = " 金券             " + MyString.PadLeft(gift.ToString("#,0"), 23)

            ' Entries 17 to 19 pair a count of width 8 with an amount of width 15 for 入金, 支払 and
            ' point discount.
            arrPrint(16) = ""

            '入金計

            arrPrint(17) = "入金              " + MyString.PadLeft(inReturnSlip.ToString("0組"), 8) + _
                           MyString.PadLeft(inCash.ToString("#,0"), 15)

            '支払
            arrPrint(18) = "支払              " + MyString.PadLeft(outReturnSlip.ToString("0組"), 8) + _
                           MyString.PadLeft(outCash.ToString("#,0"), 15)

            'ポイント値引
            arrPrint(19) = "ポイント値引      " + MyString.PadLeft(pointDiscount2.ToString("0組"), 8) + _
                           MyString.PadLeft(pointDiscount.ToString("#,0"), 15)

            ' 現金在高 starts from the cash figure, subtracts the point discount, adds 入金 and
            ' subtracts 支払. With cash 5,000, point discount 200, 入金 1,000 and 支払 300, it shows
            ' 5,500.
            arrPrint(20) = ""

            '現金在高
            arrPrint(21) = "現金在高          " + MyString.PadLeft((maxNo - giftSlip - creditCard - doubtDebt - gift - pointDiscount + inCash - outCash).ToString("#,0"), 23)

        ElseIf printType = 2 Then

            ' The month totals add up each day's figures and feed the 計 rows of the two main pages
            ' and of the CSV.
            Dim oneMonthSalesTotal As Integer = 0
            Dim oneMonthCustomerTotal As Integer = 0
            Dim oneMonthTotalTotal As Integer = 0
            Dim oneMonthReturnTotalTotal As Integer = 0
            Dim oneMonthReturnCntTotal As Integer = 0
            Dim oneMonthInCashTotal As Integer = 0
            Dim oneMonthInReturnSlipTotal As Integer = 0
            Dim oneMonthOutCashTotal As Integer = 0
            Dim oneMonthOutReturnSlipTotal As Integer = 0
            Dim oneMonthEmptyTotal As Integer = 0
            Dim oneMonthDiscountTotal As Integer = 0
            Dim oneMonthGiftSlipTotal As Integer = 0
            Dim oneMonthGiftSlip2Total As Integer = 0
            Dim oneMonthCreditCardTotal As Integer = 0
            Dim oneMonthCreditCard2Total As Integer = 0
            Dim oneMonthDoubtDebtTotal As Integer = 0
            Dim oneMonthChangeCheckTotal As Integer = 0
            Dim oneMonthGiftTotal As Integer = 0
            Dim oneMonthCashTotal As Integer = 0
            Dim oneMonthPointDiscountTotal As Integer = 0
            Dim oneMonthPointDiscount2Total As Integer = 0

            ' The monthly text is laid out in pages of 50 entries: entries 1 to 4 head the sales
            ' page, 51 to 54 head the cash-movement page, and each section page k starts at entry
            ' 101 + 50k. Entries never assigned stay Nothing.
            ReDim arrPrint(99)
            ReDim arrPrintCsv(99)
            arrPrint(1) = "                                                           月                 報                                                            "
            arrPrint(2) = printDate.ToString("yyyy年MM月")
            arrPrint(3) = "                                                                                                                                            "
            arrPrint(4) = "|日  付|    売   上    |  客   数  |  点   数  |  空   瓶  |  返   品  ( 件数 )|  現   金  |ｸﾚｼﾞｯﾄ ｶｰﾄﾞ|  売   掛  |  ギフト券 |  金   券  |"
            arrPrint(51) = "                                                           月                 報                                                            "
            arrPrint(52) = printDate.ToString("yyyy年MM月")
            arrPrint(53) = "                                                                                                                                            "
            arrPrint(54) = "|日  付|  入   金  ( 件数 )|  支   払  ( 件数 )| ﾎﾟｲﾝﾄ値引 (  件   数  )|  現金在高 |"

            arrPrintCsv(1) = "月報"
            arrPrintCsv(2) = printDate.ToString("yyyy年MM月")
            ' Row 3 of the CSV has 18 commas, giving 19 empty cells to match the 19 column names
            ' in row 4, so the section names appended later sit above their own columns.
            arrPrintCsv(3) = ",,,,,,,,,,,,,,,,,,"
            arrPrintCsv(4) = "日付,売上,客数,点数,空瓶,返品,件数,現金,クレジットカード,売掛,ギフト券,金券,入金,件数,支払,件数,ポイント値引,件数,現金在高"

            Dim dtSectionData As DataRow() = Nothing
            Dim length As Integer

            ' Section pages are added only when DB.GetSectionInfo returns 0 with at least one row;
            ' otherwise the array keeps its 100 entries and no section columns are written.
            If DB.GetSectionInfo(dtSectionData) = 0 Then
                If dtSectionData IsNot Nothing AndAlso dtSectionData.Length > 0 Then
                    ' Three sections share a page, so the page count is the row count divided by 3
                    ' and rounded up. Seven sections give 3 pages, and ReDim Preserve grows the
                    ' array to 250 entries while keeping both main pages.
                    length = CInt(Math.Ceiling(dtSectionData.Length / 3))
                    ReDim Preserve arrPrint(99 + 50 * length)
                    For jj As Integer = 0 To length - 1

                        arrPrint(101 + 50 * jj) = "                                                           月                 報                                                            "
                        arrPrint(102 + 50 * jj) = printDate.ToString("yyyy年MM月")
                        ' Row 103 of a page carries the section names and row 104 the tax columns.
                        ' Each name takes width 35, which equals three 11-character columns plus
                        ' their two inner separators.
                        arrPrint(103 + 50 * jj) = "       |"
                        arrPrint(104 + 50 * jj) = "|日  付|"

                        ' The three slot checks differ only in their offset: slot s on page k is
                        ' section 3k + s. A slot past the last section is filled with spaces so
                        ' the ruled columns still line up.
                        If dtSectionData.Length > 0 + jj * 3 Then
                            arrPrint(103 + 50 * jj) &= MyString.PadRight(dtSectionData(0 + jj * 3)("SectionName").ToString, 35) & "|"

                            arrPrint(104 + 50 * jj) &= MyString.PadLeft("非課税", 11) & "|" & _
                                          MyString.PadLeft("外税", 11) & "|" & _
                                                     MyString.PadLeft("内税", 11) & "|"

                            ' Each section adds three CSV cells: its name followed by two empty
                            ' cells in row 3, and 非課税, 外税 and 内税 in row 4.
                            arrPrintCsv(3) &= "," & dtSectionData(0 + jj * 3)("SectionName").ToString & ",,"
                            arrPrintCsv(4) &= ",非課税,外税,内税"
                        Else
                            arrPrint(103 + 50 * jj) &= MyString.PadLeft(" ".ToString, 35) & "|"

                            arrPrint(104 + 50 * jj) &= MyString.PadLeft(" ".ToString, 11) & "|" & _
                                                 MyString.PadLeft(" ".ToString, 11) & "|" & _
                                                       MyString.PadLeft(" ".ToString, 11) & "|"

                            ' An empty slot still adds three empty cells, so each header row keeps
                            ' three cells for every slot on every page.
                            arrPrintCsv(3) &= ",,,"
                            arrPrintCsv(4) &= ",,,"
                        End If


                        If dtSectionData.Length > 1 + jj * 3 Then
                            arrPrint(103 + 50 * jj) &= MyString.PadRight(dtSectionData(1 + jj * 3)("SectionName").ToString, 35) & "|"

                            arrPrint(104 + 50 * jj) &= MyString.PadLeft("非課税", 11) & "|" & _
                                          MyString.PadLeft("外税", 11) & "|" & _
                                                     MyString.PadLeft("内税", 11) & "|"

                            arrPrintCsv(3) &= "," & dtSectionData(1 + jj * 3)("SectionName").ToString & ",,"
                            arrPrintCsv(4) &= ",非課税,外税,内税"
                        Else
                            arrPrint(103 + 50 * jj) &= MyString.PadLeft(" ".ToString, 35) & "|"

                            arrPrint(104 + 50 * jj) &= MyString.PadLeft(" ".ToString, 11) & "|" & _
                                                 MyString.PadLeft(" ".ToString, 11) & "|" & _
                                                       MyString.PadLeft(" ".ToString, 11) & "|"

                            arrPrintCsv(3) &= ",,,"
                            arrPrintCsv(4) &= ",,,"
                        End If

                        If dtSectionData.Length > 2 + jj * 3 Then
                            arrPrint(103 + 50 * jj) &= MyString.PadRight(dtSectionData(2 + jj * 3)("SectionName").ToString, 35) & "|"

                            arrPrint(104 + 50 * jj) &= MyString.PadLeft("非課税", 11) & "|" & _
                                          MyString.PadLeft("外税", 11) & "|" & _
                                                     MyString.PadLeft("内税", 11) & "|"

                            arrPrintCsv(3) &= "," & dtSectionData(2 + jj * 3)("SectionName").ToString & ",,"
                            arrPrintCsv(4) &= ",非課税,外税,内税"
                        Else
                            arrPrint(103 + 50 * jj) &= MyString.PadLeft(" ".ToString, 35) & "|"

                            arrPrint(104 + 50 * jj) &= MyString.PadLeft(" ".ToString, 11) & "|" & _
                                                 MyString.PadLeft(" ".ToString, 11) & "|" & _
                                                       MyString.PadLeft(" ".ToString, 11) & "|"

                            arrPrintCsv(3) &= ",,,"
                            arrPrintCsv(4) &= ",,,"
                        End If
                    Next
                End If

            End If

            Dim i As Integer

            Dim firstDate As Date
            ' Day 1 of the picked month anchors the loop; the day shown in the picker is ignored
            ' in monthly mode.
            firstDate = New Date(printDate.Year, printDate.Month, 1)

            ' The upper bound is the last day of the month, found by moving to the first of the
            ' next month and stepping back one day; a 30-day month runs i from 1 to 30.
            For i = 1 To firstDate.AddMonths(1).AddDays(-1).Day

                ' Every figure is reset before each day's call, so each day starts from the same
                ' zero values the daily report passes. The section arrays also go back to Nothing,
                ' so a day whose call leaves them unset falls into the zero branch below.
                firstPrn = 1
                receiptNo = 0
                maxNo = 0
                customer = 0
                total = 0
                returnTotal = 0
                returns = 0
                inCash = 0
                inReturnSlip = 0
                outCash = 0
                outReturnSlip = 0

                empty = 0
                discount = 0
                giftSlip = 0
                giftSlip2 = 0
                creditCard = 0
                creditCard2 = 0

                doubtDebt = 0
                changeCheck = 0
                gift = 0
                cash = 0
                pointDiscount = 0
                pointDiscount2 = 0

                totalPoint = 0

                sectionID = Nothing
                guestTotals = Nothing

                guestSections = Nothing

                'レシート情報から情報取得
                firstPrn = DB.SetReceiptSlip(DB.receiptPath(4), 4, New Date(printDate.Year, printDate.Month, i), receiptNo, _
                                                         maxNo, _
                                                         customer, _
                                                         total, _
                                                         returnTotal, _
                                                         returns, _
                                                         inCash, _
                                                         inReturnSlip, _
                                                         outCash, _
                                                         outReturnSlip, _
                                                         empty, _
                                                         discount, _
                                                         giftSlip, _
                                                         giftSlip2, _
                                                         creditCard, _
                                                         creditCard2, _
                                                         doubtDebt, _
                                                         changeCheck, _
                                                         gift, _
                                                         cash, _
                                                         pointDiscount, _
                                                         pointDiscount2, _
                                                         totalPoint, _
                                                        sectionID, _
                                                        guestTotals, _
                                                        guestSections)

                ' Day i goes to entry 4 + i on the sales page. The date label is the day number
                ' with the abbreviated weekday, padded by String.PadLeft to 5, so a four-character
                ' label gains one leading space. Sales take width 15, the other values width 11,
                ' and the return count width 6 in parentheses.
                arrPrint(0 + 4 + i) = "|" & New Date(printDate.Year, printDate.Month, i).ToString("d(ddd)").PadLeft(5) & "|" & MyString.PadLeft(maxNo.ToString("#,0"), 15) & "|" & MyString.PadLeft(customer.ToString("#,0"), 11) & "|" & MyString.PadLeft(total.ToString("#,0"), 11) & "|" & MyString.PadLeft(empty.ToString("#,0"), 11) _
                       & "|" & MyString.PadLeft(returnTotal.ToString("#,0"), 11) & "(" & MyString.PadLeft(returns.ToString("#,0"), 6) & ")|" & MyString.PadLeft((maxNo - giftSlip - creditCard - doubtDebt - gift).ToString("#,0"), 11) & "|" & MyString.PadLeft(creditCard.ToString("#,0"), 11) & "|" & MyString.PadLeft(doubtDebt.ToString("#,0"), 11) & "|" & MyString.PadLeft(giftSlip.ToString("#,0"), 11) & "|" & MyString.PadLeft(gift.ToString("#,0"), 11) & "|"


                ' The cash-movement page puts day i at entry 54 + i. It pairs the 入金 and 支払
                ' amounts with their counts, and the point discount with its count at width 11,
                ' then shows 現金在高 computed as in the daily report.
                arrPrint(0 + 54 + i) = "|" & New Date(printDate.Year, printDate.Month, i).ToString("d(ddd)").PadLeft(5) & "|" & MyString.PadLeft(inCash.ToString("#,0"), 11) _
                    & "(" & MyString.PadLeft(inReturnSlip.ToString("#,0"), 6) & ")|" _
                       & MyString.PadLeft(outCash.ToString("#,0"), 11) & "(" & MyString.PadLeft(outReturnSlip.ToString("#,0"), 6) & ")|" _
                       & MyString.PadLeft(pointDiscount.ToString("#,0"), 11) & "(" & MyString.PadLeft(pointDiscount2.ToString("#,0"), 11) & ")|" _
                       & MyString.PadLeft((maxNo - giftSlip - creditCard - doubtDebt - gift - pointDiscount + inCash - outCash).ToString("#,0"), 11) & "|"

                'CSV
                arrPrintCsv(0 + 4 + i) = New Date(printDate.Year, printDate.Month, i).ToString("yyyy/M/d") & "," & maxNo.ToString("0") & "," & customer.ToString("0") & "," & total.ToString("0") & "," & empty.ToString("0") & "," & returnTotal.ToString("0") & "," & returns.ToString("0") & "," & (maxNo - giftSlip - creditCard - doubtDebt - gift).ToString("0") _
                       & "," & creditCard.ToString("0") & "," & doubtDebt.ToString("0") & "," & giftSlip.ToString("0") & "," & gift.ToString("0") _
                       & "," & inCash.ToString("0") & "," & inReturnSlip.ToString("0") & "," & outCash.ToString("0") & "," & outReturnSlip.ToString("0") _
                       & "," & pointDiscount.ToString("0") & "," & pointDiscount2.ToString("0") & "," & (maxNo - giftSlip - creditCard - doubtDebt - gift - pointDiscount + inCash - outCash).ToString("0") & ","

                ' The three per-section arrays must all exist and match in length before any are
                ' read. Otherwise every section on the page prints 0 in all three columns. The
                ' first array fills the 非課税 column, the second 外税 and the third 内税, in the order
                ' the headers above list them.
                If sectionID IsNot Nothing AndAlso sectionID.Length > 0 AndAlso _
                    guestTotals IsNot Nothing AndAlso guestSections IsNot Nothing AndAlso _
                    guestTotals.Length = sectionID.Length AndAlso _
                    guestSections.Length = sectionID.Length Then

                    '部門出力
                    length = If(dtSectionData Is Nothing, 0, CInt(Math.Ceiling(dtSectionData.Length / 3)))

                    ' CSV row 4 + i holds the same day with unformatted numbers and a
                    ' year/month/day date without leading zeros. It ends with a comma, so each
                    ' section triple appended in this loop starts in its own cell. The page count
                    ' is again taken from dtSectionData.
                    For jj As Integer = 0 To length - 1


                        ' Each section page starts the day's row at entry 104 + 50k + i with the
                        ' date label.
                        arrPrint(0 + 104 + 50 * jj + i) = "|" & New Date(printDate.Year, printDate.Month, i).ToString("d(ddd)").PadLeft(5) & "|"

                        ' The three arrays are read at index 3k + s, the same index used for the
                        ' section names in the header rows; the text shows thousands separators,
                        ' while the CSV gets plain numbers.
                        If sectionID.Length > 0 + jj * 3 Then

                            arrPrint(0 + 104 + 50 * jj + i) &= MyString.PadLeft(sectionID(0 + jj * 3).ToString("#,0"), 11) & "|" & _
                                         MyString.PadLeft(guestTotals(0 + jj * 3).ToString("#,0"), 11) & "|" & _
                                         MyString.PadLeft(guestSections(0 + jj * 3).ToString("#,0"), 11) & "|"

                            arrPrintCsv(0 + 4 + i) &= sectionID(0 + jj * 3).ToString("0") & "," _
                                                      & guestTotals(0 + jj * 3).ToString("0") & "," _
                                  & guestSections(0 + jj * 3).ToString("0") & ","

                        Else

                            ' Positions beyond the length of sectionID print blank cells and add
                            ' three empty CSV cells.
                            arrPrint(0 + 104 + 50 * jj + i) &= MyString.PadLeft("", 11) & "|" & _
                                    MyString.PadLeft("", 11) & "|" & _
                                    MyString.PadLeft("", 11) & "|"

                            arrPrintCsv(0 + 4 + i) &= ",,,"

                        End If

                        If sectionID.Length > 1 + jj * 3 Then

                            arrPrint(0 + 104 + 50 * jj + i) &= MyString.PadLeft(sectionID(1 + jj * 3).ToString("#,0"), 11) & "|" & _
                                          MyString.PadLeft(guestTotals(1 + jj * 3).ToString("#,0"), 11) & "|" & _
                                         MyString.PadLeft(guestSections(1 + jj * 3).ToString("#,0"), 11) & "|"

                            arrPrintCsv(0 + 4 + i) &= sectionID(1 + jj * 3).ToString("0") & "," _
                                                      & guestTotals(1 + jj * 3).ToString("0") & "," _
                                  & guestSections(1 + jj * 3).ToString("0") & ","

                        Else
                            arrPrint(0 + 104 + 50 * jj + i) &= MyString.PadLeft("", 11) & "|" & _
                                       MyString.PadLeft("", 11) & "|" & _
                                       MyString.PadLeft("", 11) & "|"

                            arrPrintCsv(0 + 4 + i) &= ",,,"
                        End If

                        If sectionID.Length > 2 + jj * 3 Then

                            arrPrint(0 + 104 + 50 * jj + i) &= MyString.PadLeft(sectionID(2 + jj * 3).ToString("#,0"), 11) & "|" & _
                                          MyString.PadLeft(guestTotals(2 + jj * 3).ToString("#,0"), 11) & "|" & _
                                          MyString.PadLeft(guestSections(2 + jj * 3).ToString("#,0"), 11) & "|"

                            arrPrintCsv(0 + 4 + i) &= sectionID(2 + jj * 3).ToString("0") & "," _
                                                      & guestTotals(2 + jj * 3).ToString("0") & "," _
                                  & guestSections(2 + jj * 3).ToString("0") & ","

                        Else

                            arrPrint(0 + 104 + 50 * jj + i) &= MyString.PadLeft("", 11) & "|" & _
                                       MyString.PadLeft("", 11) & "|" & _
                                       MyString.PadLeft("", 11) & "|"

                            arrPrintCsv(0 + 4 + i) &= ",,,"
                        End If


                    Next

                Else

                    '部門出力
                    length = If(dtSectionData Is Nothing, 0, CInt(Math.Ceiling(dtSectionData.Length / 3)))

                    ' Even without section data for the day, every section page gets a row for
                    ' that day, because the page count comes from dtSectionData.
                    For jj As Integer = 0 To length - 1


                        arrPrint(0 + 104 + 50 * jj + i) = "|" & New Date(printDate.Year, printDate.Month, i).ToString("d(ddd)").PadLeft(5) & "|"

                        ' A slot past the last section stays blank instead of showing 0, matching
                        ' the blank header above it.
                        If dtSectionData.Length > 0 + jj * 3 Then

                            arrPrint(0 + 104 + 50 * jj + i) &= MyString.PadLeft("0", 11) & "|" & _
                                         MyString.PadLeft("0", 11) & "|" & _
                                         MyString.PadLeft("0", 11) & "|"

                            arrPrintCsv(0 + 4 + i) &= "0,0,0,"
                        Else

                            arrPrint(0 + 104 + 50 * jj + i) &= MyString.PadLeft("", 11) & "|" & _
                                    MyString.PadLeft("", 11) & "|" & _
                                    MyString.PadLeft("", 11) & "|"

                            arrPrintCsv(0 + 4 + i) &= ",,,"
                        End If

                        If dtSectionData.Length > 1 + jj * 3 Then

                            arrPrint(0 + 104 + 50 * jj + i) &= MyString.PadLeft("0", 11) & "|" & _
                                              MyString.PadLeft("0", 11) & "|" & _
                                             MyString.PadLeft("0", 11) & "|"

                            arrPrintCsv(0 + 4 + i) &= "0,0,0,"
                        Else

                            arrPrint(0 + 104 + 50 * jj + i) &= MyString.PadLeft("", 11) & "|" & _
                                                 MyString.PadLeft("", 11) & "|" & _
                                                 MyString.PadLeft("", 11) & "|"

                            arrPrintCsv(0 + 4 + i) &= ",,,"
                        End If

                        If dtSectionData.Length > 2 + jj * 3 Then

                            arrPrint(0 + 104 + 50 * jj + i) &= MyString.PadLeft("0", 11) & "|" & _
                                                MyString.PadLeft("0", 11) & "|" & _
                                                MyString.PadLeft("0", 11) & "|"

                            arrPrintCsv(0 + 4 + i) &= "0,0,0,"
                        Else

                            arrPrint(0 + 104 + 50 * jj + i) &= MyString.PadLeft("", 11) & "|" & _
                                                 MyString.PadLeft("", 11) & "|" & _
                                                 MyString.PadLeft("", 11) & "|"

                            arrPrintCsv(0 + 4 + i) &= ",,,"
                        End If

                    Next
                End If

                '計集計
                oneMonthSalesTotal += maxNo
                ' Each day's figures are added only after its rows are written; the 計 rows below
                ' read these sums.
                oneMonthCustomerTotal += customer
                oneMonthTotalTotal += total
                oneMonthReturnTotalTotal += returnTotal
                oneMonthReturnCntTotal += returns
                oneMonthInCashTotal += inCash
                oneMonthInReturnSlipTotal += inReturnSlip
                oneMonthOutCashTotal += outCash
                oneMonthOutReturnSlipTotal += outReturnSlip
                oneMonthEmptyTotal += empty
                oneMonthDiscountTotal += discount
                oneMonthGiftSlipTotal += giftSlip
                oneMonthGiftSlip2Total += giftSlip2
                oneMonthCreditCardTotal += creditCard
                oneMonthCreditCard2Total += creditCard2
                oneMonthDoubtDebtTotal += doubtDebt
                oneMonthChangeCheckTotal += changeCheck
                oneMonthGiftTotal += gift
                oneMonthCashTotal += cash
                oneMonthPointDiscountTotal += pointDiscount
                oneMonthPointDiscount2Total += pointDiscount2
            Next

            ' The 計 row follows the last day: in a 31-day month the sales page total goes to entry
            ' 36 and the cash-movement total to entry 86. Cash and 現金在高 are recomputed from the
            ' month sums with the same formulas as the day rows.
            arrPrint(0 + 4 + (New Date(printDate.Year, printDate.Month, 1).AddMonths(1).AddDays(-1).Day) + 1) = "|  計  |" & MyString.PadLeft(oneMonthSalesTotal.ToString("#,0"), 15) & "|" & MyString.PadLeft(oneMonthCustomerTotal.ToString("#,0"), 11) & "|" & MyString.PadLeft(oneMonthTotalTotal.ToString("#,0"), 11) & "|" & MyString.PadLeft(oneMonthEmptyTotal.ToString("#,0"), 11) _
                                    & "|" & MyString.PadLeft(oneMonthReturnTotalTotal.ToString("#,0"), 11) & "(" & MyString.PadLeft(oneMonthReturnCntTotal.ToString("#,0"), 6) & ")|" & MyString.PadLeft((oneMonthSalesTotal - oneMonthGiftSlipTotal - oneMonthCreditCardTotal - oneMonthDoubtDebtTotal - oneMonthGiftTotal).ToString("#,0"), 11) & "|" & MyString.PadLeft(oneMonthCreditCardTotal.ToString("#,0"), 11) & "|" & MyString.PadLeft(oneMonthDoubtDebtTotal.ToString("#,0"), 11) & "|" & MyString.PadLeft(oneMonthGiftSlipTotal.ToString("#,0"), 11) & "|" & MyString.PadLeft(oneMonthGiftTotal.ToString("#,0"), 11) & "|"

            arrPrint(0 + 54 + (New Date(printDate.Year, printDate.Month, 1).AddMonths(1).AddDays(-1).Day) + 1) = "|  計  |" & MyString.PadLeft(oneMonthInCashTotal.ToString("#,0"), 11) _
                                    & "(" & MyString.PadLeft(oneMonthInReturnSlipTotal.ToString("#,0"), 6) & ")|" _
                                       & MyString.PadLeft(oneMonthOutCashTotal.ToString("#,0"), 11) & "(" & MyString.PadLeft(oneMonthOutReturnSlipTotal.ToString("#,0"), 6) & ")|" _
                                       & MyString.PadLeft(oneMonthPointDiscountTotal.ToString("#,0"), 11) & "(" & MyString.PadLeft(oneMonthPointDiscount2Total.ToString("#,0"), 11) & ")|" _
                                       & MyString.PadLeft((oneMonthSalesTotal - oneMonthGiftSlipTotal - oneMonthCreditCardTotal - oneMonthDoubtDebtTotal - oneMonthGiftTotal - oneMonthPointDiscountTotal + oneMonthInCashTotal - oneMonthOutCashTotal).ToString("#,0"), 11) & "|"


            ' The CSV total row sits at entry 4 + days + 1, like the sales page total, and has no
            ' section cells.
            arrPrintCsv(0 + 4 + (New Date(printDate.Year, printDate.Month, 1).AddMonths(1).AddDays(-1).Day) + 1) = "計," & oneMonthSalesTotal.ToString("0") & "," & oneMonthCustomerTotal.ToString("0") & "," & oneMonthTotalTotal.ToString("0") & "," & oneMonthEmptyTotal.ToString("0") & "," & oneMonthReturnTotalTotal.ToString("0") & "," & oneMonthReturnCntTotal.ToString("0") & "," & (oneMonthSalesTotal - oneMonthGiftSlipTotal - oneMonthCreditCardTotal - oneMonthDoubtDebtTotal - oneMonthGiftTotal).ToString("0") _
                                     & "," & oneMonthCreditCardTotal.ToString("0") & "," & oneMonthDoubtDebtTotal.ToString("0") & "," & oneMonthGiftSlipTotal.ToString("0") & "," & oneMonthGiftTotal.ToString("0") _
                                    & "," & oneMonthInCashTotal.ToString("0") & "," & oneMonthInReturnSlipTotal.ToString("0") & "," & oneMonthOutCashTotal.ToString("0") & "," & oneMonthOutReturnSlipTotal.ToString("0") _
                                    & "," & oneMonthPointDiscountTotal.ToString("0") & "," & oneMonthPointDiscount2Total.ToString("0") & "," & (oneMonthSalesTotal - oneMonthGiftSlipTotal - oneMonthCreditCardTotal - oneMonthDoubtDebtTotal - oneMonthGiftTotal - oneMonthPointDiscountTotal + oneMonthInCashTotal - oneMonthOutCashTotal).ToString("0") & ","


        End If


        ' Catches the empty array declared at the top: a message is shown and nothing is output.
        If arrPrint Is Nothing = True OrElse arrPrint.Length = 0 Then
            MsgBoxForm.ShowBox(Me, "印字", "印字するものがありません", "了解", MsgBoxForm.ButtonType.Button12, 0)

            Exit Sub
        End If

        'ステータスバー行数表示2010.09.08
        Me.WriteStatusBar(arrPrint.Length.ToString, Color.Black, 2)

        ' Status slot 2 has just been given the entry count, which is 23 for the daily report and
        ' 100 plus 50 per section page for the monthly one. printFlag 2 writes the CSV; any other
        ' value goes to a printer class.
        If printFlag = 2 Then
            ' The daily report leaves arrPrintCsv empty, so a CSV request for it writes nothing.
            If arrPrintCsv IsNot Nothing AndAlso arrPrintCsv.Length > 0 Then
                ' The file goes to a fixed export folder and is named from the year and month
                ' digits followed by 月報.csv, so exporting the same month again replaces the
                ' earlier file.
                Dim filePath = "C:\pos\export\" & _
                    printDate.ToString("yyyyMM") & _
                    "月報.csv"
                Dim stream As System.IO.StreamWriter = Nothing
                Dim isError As Integer = 0
                Try
                    ' False opens the file for overwrite rather than append, and Shift_JIS encodes
                    ' the Japanese text.
                    stream = New System.IO.StreamWriter(filePath, _
                                              False, System.Text.Encoding.GetEncoding("shift_jis"))

                    ' All 100 CSV entries are written; entries never assigned, such as row 0 and
                    ' the rows after the 計 row, come out as empty lines.
                    For ii As Integer = 0 To arrPrintCsv.Length - 1
                        stream.WriteLine(arrPrintCsv(ii))
                    Next

                Catch ex As Exception
                    ' A failure shows the exception message and skips opening the folder; the
                    ' Finally block still closes any stream that was opened.
                    isError = 1
                    MsgBoxForm.ShowBox(Me, "csv", "csv出力エラー" & vbCrLf & ex.Message, "了解", MsgBoxForm.ButtonType.Button12, 0)
                Finally
                    '閉じる
                    If stream IsNot Nothing Then stream.Close()
                End Try

                If isError = 0 Then
                    ' On success, Explorer opens a new window on the folder that holds the file.
                    System.Diagnostics.Process.Start( _
                            "EXPLORER.EXE", "/n, " & System.IO.Path.GetDirectoryName(filePath))
                End If
            End If

        Else
            '印刷処理
            If Config.GetOutSaleSlipPrinterType = "VP880" OrElse _
               Config.GetOutSaleSlipPrinterType = "1" Then
                ' One of two printer classes is chosen from the configured printer type. Each gets
                ' the same calls: Start4 for the daily lines and Start6 for the monthly ones, with
                ' this form and printFlag.
                Dim oVP57 As New VP880
                If printType = 1 Then
                    oVP57.Start4(arrPrint, Me, printFlag, Nothing)
                ElseIf printType = 2 Then
                    oVP57.Start6(arrPrint, Me, printFlag)
                End If
            Else
                Dim oVP57 As New Printer2
                If printType = 1 Then
                    oVP57.Start4(arrPrint, Me, printFlag, Nothing)
                ElseIf printType = 2 Then
                    oVP57.Start6(arrPrint, Me, printFlag)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' One handler serves both radio buttons: the picker shows a full date for the daily report and
    ''' only the year and month otherwise.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged, RadioButton1.CheckedChanged
        If Me.RadioButton1.Checked = True Then
            DateTimePicker1.CustomFormat = "yyyy/MM/dd(ddd)"
        Else
            DateTimePicker1.CustomFormat = "yyyy/MM"
        End If
    End Sub
End Class
