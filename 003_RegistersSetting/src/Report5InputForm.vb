''' <summary>
''' Runs a billing-list screen for customers (mode 1) or a purchase-payment-list screen for
''' suppliers (mode 2). The mode is fixed in ShowForm and kept in partnerCodeType, and every later
''' step reads it to pick the title, status-bar text, database lookups and master screen. The user
''' moves through the combo box, print-type radio buttons, pay-day field, two dates and a start/end
''' partner code range with Enter, and goes back with Shift+Enter. F9, F10 and F11 all lead to
''' Print, which normalises the range and builds one bill per matching partner through GetBill and
''' PrintString.Calc. Print then filters the bills by their treat flags, gives the rest to a VP880
''' or Printer2 printer chosen by configuration, and shows the bill count in status-bar field 2.
''' </summary>
Public Class Report5InputForm

    ''' <summary>
    ''' Mode selector read by nearly every method: 1 selects customers and 2 selects suppliers, and
    ''' most else-branches treat any other value as suppliers. It stays 0 until ShowForm assigns it.
    ''' </summary>
    Private partnerCodeType As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    '請求書一覧画面表示
    Public Shadows Sub ShowForm(ByVal mainForm As Form, ByVal partnerCodeType As Integer)
        ' Stored first because the title, the status bar and every later handler branch on it; a
        ' value other than 1 or 2 leaves the title as it was.
        Me.partnerCodeType = partnerCodeType
        If partnerCodeType = 1 Then
            Me.Title = "請求一覧画面"
        ElseIf partnerCodeType = 2 Then
            Me.Title = "仕入支払一覧画面"
        End If

        ' Passes True to the base form's close notification before the form is shown.
        PutCloseNotify(True)

        'ステータスバー設定
        WriteStatusBar(" ", Color.Black, 1)
        ' Field 2 of the status bar carries the M-key hint; Print later prefixes it with the bill
        ' count.
        If partnerCodeType = 1 Then
            WriteStatusBar("M:得意先マスタ ", Color.Black, 2)
        Else
            WriteStatusBar("M:仕入先マスタ ", Color.Black, 2)
        End If

        ' Both dates start at today, so an untouched form covers a single day, with day1 equal to
        ' day2.
        DateTimePickerC3.Value = Now
        DateTimePickerC4.Value = Now

        ' Focus starts on ComboBox2, the first stop of the Enter chain in InputBox_KeyPress.
        ComboBox2.Select()
        Me.ActiveControl = ComboBox2

        Me.Show()

    End Sub

    ''' <summary>
    ''' Sets the function-key captions and enables them; F12 is only given a caption here. Any
    ''' exception sets loadStep, and the form then closes instead of staying open half set up.
    ''' </summary>
    Protected Overrides Sub LoadInit()
        Dim loadStep As Integer = 0

        Try

            '初期処理
            SetInitial(False)
            ' The F2 caption follows the mode, so it names customer or supplier selection.
            If partnerCodeType = 1 Then
                PutF2Text("得意先選択...")
            ElseIf partnerCodeType = 2 Then
                PutF2Text("仕入先選択...")
            End If
            PutF2Enabled(True)
            PutF8Text("印刷クリア")
            PutF8Enabled(True)
            PutF9Text("締")
            PutF9Enabled(True)
            PutF10Text("プレビュー")
            PutF10Enabled(True)
            PutF11Text("印刷")
            PutF11Enabled(True)
            PutF12Text("閉じる")

        Catch ex As Exception
            loadStep = 1
        End Try

        If loadStep <> 0 Then
            CloseForm()
        End If

    End Sub

    Protected Overrides Sub Form_KeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' M opens the partner master for the current mode; customers are opened for the configured
        ' store number, while suppliers are opened with store 0.
        If e.KeyCode = Keys.M Then
            If partnerCodeType = 1 Then
                PartnerMasterForm.ShowForm(Me, 1, CInt(Config.GetStoreNo()), 0, "")
            ElseIf partnerCodeType = 2 Then
                PartnerMasterForm.ShowForm(Me, 2, 0, 0, "")
            End If
        End If
    End Sub

    Protected Overrides Sub F1Button_Click()

    End Sub

    Protected Overrides Sub F2Button_Click()
        Dim ret As Integer
        ' The configured store number limits the partner selection dialog to that store.
        Dim storeNo As Integer = CInt(Config.GetStoreNo())

        Dim SlipNo As Integer
        SlipNo = 0
        ret = SelectPartnerForm.ShowForm(Me, storeNo, partnerCodeType, SlipNo, 0)
        ' A chosen code is written only when the dialog returns 0 and SlipNo is positive. It goes
        ' to the end-code box when that box has focus, and to the start box otherwise; the
        ' matching PressEnter handler then fills the name label and moves focus on.
        If ret = 0 AndAlso SlipNo > 0 Then
            If Me.ActiveControl.Name = "DigitTextBox2" Then
                DigitTextBox2.Value = SlipNo.ToString
                DigitTextBox2_PressEnter()
            Else
                DigitTextBox1.Value = SlipNo.ToString
                DigitTextBox1_PressEnter()
            End If
        End If
    End Sub

    Protected Overrides Sub F3Button_Click()

    End Sub

    Protected Overrides Sub F4Button_Click()

    End Sub

    Protected Overrides Sub F5Button_Click()

    End Sub

    Protected Overrides Sub F6Button_Click()

    End Sub

    Protected Overrides Sub F7Button_Click()

    End Sub

    Protected Overrides Sub F8Button_Click()
        ' Print clear is handed to PrinterSub with the configured sale-slip printer.
        PrinterSub.PrnCanSub(Me, Config.GetOutSaleSlipPrinter())
    End Sub

    Protected Overrides Sub F9Button_Click()
        ' Here the second button confirms, so only a result of 2 closes. Print(-1) builds and
        ' counts the bills, but its printer branches start no job for -1.
        If MsgBoxForm.ShowBox(Me, "確認", "締めますか？", "取消", "締", 0, 0) = 2 Then
            Print(-1)
        End If
    End Sub

    Protected Overrides Sub F10Button_Click()
        Print(0)
    End Sub

    Protected Overrides Sub F11Button_Click()
        ' As with F9, the second button confirms, and only a result of 2 prints.
        If MsgBoxForm.ShowBox(Me, "確認", "印刷しますか？", "取消", "印刷", 0, 0) = 2 Then
            Print(1)
        End If
    End Sub

    Protected Overrides Sub F12Button_Click()
        ' Unlike F9 and F11, the first button confirms here, so a result of 1 closes the form.
        If MsgBoxForm.ShowBox(Me, "確認", "閉じますか？", "はい", "いいえ", 0, 0) = 1 Then
            CloseForm()
        End If
    End Sub

    '印刷
    'printFlag 0:プレビュー 1:印刷 -1:締め
    Private Sub Print(ByVal printFlag As Integer)
        ' Reads every input, normalises the code range and writes it back to the screen, then
        ' builds the bills, filters them, and finally previews or prints them and shows the count.
        Dim storeCode As Integer = Config.GetStoreNo
        Dim printType As Integer = 0
        ' RadioButton1 gives type 1 and RadioButton3 gives type 3. If neither is checked the type
        ' falls back to 1, and RadioButton1 is checked so the screen matches what is printed.
        If RadioButton1.Checked = True Then
            printType = 1
        ElseIf RadioButton3.Checked = True Then
            printType = 3
        End If
        If printType = 0 Then
            printType = 1
            RadioButton1.Checked = True
        End If

        Dim payDayType As Integer = 0
        ' TryParse leaves 0 for a blank or non-numeric pay-day field, and that 0 goes to the
        ' partner query unchanged.
        Integer.TryParse(DigitTextBox11.Value, payDayType)
        Dim day1 As Date = DateTimePickerC3.Value.Date
        Dim day2 As Date = DateTimePickerC4.Value.Date
        ' The print date is always the end date, the same value as day2.
        Dim printDay As Date = DateTimePickerC4.Value.Date
        Dim partnerCode1 As Double = 0
        Double.TryParse(DigitTextBox1.Value, partnerCode1)
        Dim partnerCode2 As Double = 0
        Double.TryParse(DigitTextBox2.Value, partnerCode2)
        '終了得意先対応-------------------start
        If partnerCode2 = 0D Then
            ' An empty or zero end code takes the start code and its name label, so a start code
            ' alone selects one partner.
            partnerCode2 = partnerCode1
            DigitTextBox2.Value = partnerCode2.ToString
            SupplierNameLabel2.Text = SupplierNameLabel1.Text
        End If
        '終了得意先対応-------------------end

        If partnerCode1 > 0 Then
            ' Normalises the range. Start 300 and end 100 are swapped to 100..300. Start 0 with
            ' end 50 becomes 50..50. Both at 0 becomes 1..99999999, which covers every code in
            ' that span. A positive start with a negative end sets the end to 0.
            If partnerCode2 > 0 Then
                If partnerCode2 < partnerCode1 Then
                    Dim tmp As Double = partnerCode1
                    partnerCode1 = partnerCode2
                    partnerCode2 = tmp
                End If
            Else
                partnerCode2 = 0
            End If
        Else
            If partnerCode2 > 0 Then
                partnerCode1 = partnerCode2
            Else
                partnerCode1 = 1
                partnerCode2 = 99999999
            End If
        End If
        ' The normalised range is written back so the user sees what was queried, and both name
        ' labels are looked up again; a code with no partner gives an empty label.
        DigitTextBox1.Value = partnerCode1.ToString
        DigitTextBox2.Value = partnerCode2.ToString
        SupplierNameLabel1.Text = GetPartnerName(CInt(Config.GetStoreNo()), partnerCodeType, Me.DigitTextBox1)
        SupplierNameLabel2.Text = GetPartnerName(CInt(Config.GetStoreNo()), partnerCodeType, Me.DigitTextBox2)

        Dim billCount As Integer = 0
        Dim bill() As VP880.billStructure = Nothing
        If billCount = 0 Then
            Dim fixedPayDay As Boolean = False
            ' Closing, real printing, or holding Shift during a preview sets fixedPayDay to True
            ' before it is passed to GetBill.
            If Me.ShiftKey OrElse printFlag = -1 OrElse printFlag = 1 Then
                fixedPayDay = True
            End If
            GetBill(storeCode, partnerCode1, partnerCode2, payDayType, day1, day2, printDay, printType, fixedPayDay, bill)
        End If

        If bill IsNot Nothing AndAlso bill.Length > 0 Then
            Dim tmpbill() As VP880.billStructure = bill
            Dim tmpBillCount As Integer = 0
            ' Compacts in place: tmpbill is the same array as bill, and the write index never
            ' passes the read index i. A bill stays only if treat has bit 1, 2 or 4 set; type 2
            ' also needs a non-zero total. Example: treat values 0,1,4,0 keep two bills and the
            ' array is cut to length 2.
            For i As Integer = 0 To bill.Length - 1
                If (tmpbill(i).treat And 1) <> 0 OrElse (tmpbill(i).treat And 2) <> 0 OrElse (tmpbill(i).treat And 4) <> 0 Then
                    If printType <> 2 OrElse tmpbill(i).total <> 0D Then
                        bill(tmpBillCount) = tmpbill(i)
                        tmpBillCount += 1
                    End If
                End If
            Next
            If tmpBillCount > 0 Then
                ReDim Preserve bill(tmpBillCount - 1)
            Else
                ' If no bill survives, bill becomes Nothing, which the printer branches below
                ' report as a count of 0.
                bill = Nothing
            End If
        End If

        ' The printer type string from configuration chooses the driver: "VP880" or "1" selects
        ' VP880, and any other value selects Printer2, whose branch also accepts print type 4.
        If Config.GetOutSaleSlipPrinterType() = "VP880" OrElse Config.GetOutSaleSlipPrinterType() = "1" Then
            Dim vp As New VP880
            If bill IsNot Nothing AndAlso bill.Length > 0 Then
                If partnerCodeType = 1 Then
                    WriteStatusBar(bill.Length.ToString & " M:得意先マスタ ", Color.Black, 2)
                Else
                    WriteStatusBar(bill.Length.ToString & " M:仕入先マスタ ", Color.Black, 2)
                End If
                ' Only preview (0) and print (1) call Start2; close (-1) only updates the count.
                If printFlag = 0 OrElse printFlag = 1 Then
                    If printType = 1 Then
                        vp.Start2(bill, 1, Me, printFlag)
                    ElseIf printType = 2 Then
                        vp.Start2(bill, 2, Me, printFlag)
                    ElseIf printType = 3 Then
                        vp.Start2(bill, 3, Me, printFlag)
                    End If
                End If
            Else
                If partnerCodeType = 1 Then
                    WriteStatusBar("0 M:得意先マスタ ", Color.Black, 2)
                Else
                    WriteStatusBar("0 M:仕入先マスタ ", Color.Black, 2)
                End If
            End If
        Else
            Dim pr As New Printer2
            If bill IsNot Nothing AndAlso bill.Length > 0 Then
                If partnerCodeType = 1 Then
                    WriteStatusBar(bill.Length.ToString & " M:得意先マスタ ", Color.Black, 2)
                Else
                    WriteStatusBar(bill.Length.ToString & " M:仕入先マスタ ", Color.Black, 2)
                End If
                If printFlag = 0 OrElse printFlag = 1 Then
                    If printType = 1 Then
                        pr.Start2(bill, 1, Me, printFlag)
                    ElseIf printType = 2 Then
                        pr.Start2(bill, 2, Me, printFlag)
                    ElseIf printType = 3 Then
                        pr.Start2(bill, 3, Me, printFlag)
                    ElseIf printType = 4 Then
                        pr.Start2(bill, 4, Me, printFlag)
                    End If
                End If
            Else
                If partnerCodeType = 1 Then
                    WriteStatusBar("0 M:得意先マスタ ", Color.Black, 2)
                Else
                    WriteStatusBar("0 M:仕入先マスタ ", Color.Black, 2)
                End If
            End If
        End If

    End Sub

    Private Sub GetBill(ByVal storeCode As Integer, ByVal partnerCode1 As Double, ByVal partnerCode2 As Double, ByVal payDayType As Integer, ByVal day1 As Date, ByVal day2 As Date, ByVal printDay As Date, ByVal printType As Integer, ByVal fixedPayDay As Boolean, ByRef bill() As VP880.billStructure)
        ' Fills bill with one record per partner row returned for the code range and pay-day type.
        ' If the query does not return 0, or returns no rows, bill is left untouched.
        Dim partnerInfo() As DataRow = Nothing

        If partnerCodeType = 1 Then
            If DB.GetCustomerInfo(storeCode, partnerCode1, partnerCode2, payDayType, partnerInfo) = 0 Then
                If partnerInfo IsNot Nothing AndAlso partnerInfo.Length > 0 Then
                    ' The array is sized to the row count, so bill(i) pairs with partnerInfo(i).
                    ReDim bill(partnerInfo.Length - 1)
                    For i As Integer = 0 To bill.Length - 1
                        bill(i).name = partnerInfo(i)("Name").ToString
                        bill(i).code = CDbl(partnerInfo(i)("CustomerCode"))
                        bill(i).codeType = partnerCodeType
                        ' Optional columns are copied only when they are not DBNull; otherwise
                        ' those fields keep their default values.
                        If partnerInfo(i)("Post") IsNot System.DBNull.Value Then
                            bill(i).post = partnerInfo(i)("Post").ToString
                        End If
                        If partnerInfo(i)("Address") IsNot System.DBNull.Value Then
                            bill(i).address1 = partnerInfo(i)("Address").ToString
                        End If
                        If partnerInfo(i)("Address2") IsNot System.DBNull.Value Then
                            bill(i).address2 = partnerInfo(i)("Address2").ToString
                        End If
                        If partnerInfo(i)("PhoneNumber") IsNot System.DBNull.Value Then
                            bill(i).phone = partnerInfo(i)("PhoneNumber").ToString
                        End If

                        ' The end date becomes the closing day, and every amount and treat starts
                        ' at 0. A bill therefore passes Print's treat filter only if
                        ' PrintString.Calc, which receives the row, the date range and the bill,
                        ' sets those flags.
                        bill(i).terminalDay = day2
                        bill(i).printDay = printDay
                        bill(i).preAmount = 0D
                        bill(i).preIn = 0D
                        bill(i).preDiscount = 0D
                        bill(i).preRemainder = 0D
                        bill(i).amount = 0D
                        bill(i).outTax = 0D
                        bill(i).tempIn = 0D
                        bill(i).discount = 0D
                        bill(i).emptyContainer = 0D
                        bill(i).tax = 0D
                        bill(i).total = 0D
                        bill(i).total2 = 0D
                        bill(i).treat = 0

                        PrintString.Calc(storeCode, partnerCodeType, bill(i).code, partnerInfo(i), day1, day2, bill(i))

                    Next
                End If
            End If
        ElseIf partnerCodeType = 2 Then
            ' Mirrors the customer branch and differs only in the supplier query and the
            ' SupplierCode column.
            If DB.GetSupplierInfo(storeCode, partnerCode1, partnerCode2, payDayType, partnerInfo) = 0 Then
                If partnerInfo IsNot Nothing AndAlso partnerInfo.Length > 0 Then
                    ReDim bill(partnerInfo.Length - 1)
                    For i As Integer = 0 To bill.Length - 1
                        bill(i).name = partnerInfo(i)("Name").ToString
                        bill(i).code = CDbl(partnerInfo(i)("SupplierCode"))
                        bill(i).codeType = partnerCodeType
                        If partnerInfo(i)("Post") IsNot System.DBNull.Value Then
                            bill(i).post = partnerInfo(i)("Post").ToString
                        End If
                        If partnerInfo(i)("Address") IsNot System.DBNull.Value Then
                            bill(i).address1 = partnerInfo(i)("Address").ToString
                        End If
                        If partnerInfo(i)("Address2") IsNot System.DBNull.Value Then
                            bill(i).address2 = partnerInfo(i)("Address2").ToString
                        End If
                        If partnerInfo(i)("PhoneNumber") IsNot System.DBNull.Value Then
                            bill(i).phone = partnerInfo(i)("PhoneNumber").ToString
                        End If

                        bill(i).terminalDay = day2
                        bill(i).printDay = printDay
                        bill(i).preAmount = 0D
                        bill(i).preIn = 0D
                        bill(i).preDiscount = 0D
                        bill(i).preRemainder = 0D
                        bill(i).amount = 0D
                        bill(i).outTax = 0D
                        bill(i).tempIn = 0D
                        bill(i).discount = 0D
                        bill(i).emptyContainer = 0D
                        bill(i).tax = 0D
                        bill(i).total = 0D
                        bill(i).total2 = 0D
                        bill(i).treat = 0

                        PrintString.Calc(storeCode, partnerCodeType, bill(i).code, partnerInfo(i), day1, day2, bill(i))

                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared KeyPress handler: every key resets status-bar field 2 to the plain hint, which drops
    ''' the count left by the last Print.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If partnerCodeType = 1 Then
            WriteStatusBar(" M:得意先マスタ ", Color.Black, 2)
        Else
            WriteStatusBar(" M:仕入先マスタ ", Color.Black, 2)
        End If

        If e.KeyChar = CChar(ChrW(Keys.Return)) OrElse _
            e.KeyChar = CChar(ChrW(Keys.Escape)) Then

            ' Enter and Escape are marked handled so the control does not process them further;
            ' only Enter moves focus.
            e.Handled = True

            If e.KeyChar = CChar(ChrW(Keys.Return)) Then
                InputBox_KeyPress(type)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Focus chain keyed by field: 1 combo, 2 radio, 3 DigitTextBox11, 4 DateTimePicker1, 5
    ''' DateTimePickerC3, 6 DateTimePickerC4, 7 start code, 8 end code. Without Shift focus moves
    ''' forward (1→2→3→5→6→7→8), and with Shift it moves back. Shift on the combo does nothing.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)

        If type = 1 Then

            If Me.ShiftKey = False Then
                ' Focus lands on the radio button that is already checked, so arriving there keeps
                ' the current print type.
                If RadioButton3.Checked Then
                    RadioButton3.Select()
                    RadioButton3.Focus()
                Else
                    RadioButton1.Select()
                    RadioButton1.Focus()
                End If
            End If

        ElseIf type = 2 Then

            If Me.ShiftKey = False Then
                DigitTextBox11.Select()
                DigitTextBox11.Focus()
            Else
                ComboBox2.Select()
                ComboBox2.Focus()
            End If

        ElseIf type = 3 Then

            If Me.ShiftKey = False Then
                DateTimePickerC3.Select()
                DateTimePickerC3.Focus()
            Else
                ' Shift+Enter on the pay-day field goes back to the checked radio button, the same
                ' way the forward step chose it.
                If RadioButton3.Checked Then
                    RadioButton3.Select()
                    RadioButton3.Focus()
                Else
                    RadioButton1.Select()
                    RadioButton1.Focus()
                End If
            End If
        ElseIf type = 4 Then

            If Me.ShiftKey = False Then
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
            Else
                DigitTextBox11.Select()
                DigitTextBox11.Focus()
            End If
        ElseIf type = 5 Then

            If Me.ShiftKey = False Then
                DateTimePickerC4.Select()
                DateTimePickerC4.Focus()
            Else
                ' From DateTimePickerC3, Shift goes back to the pay-day field.
                DigitTextBox11.Select()
                DigitTextBox11.Focus()
            End If
        ElseIf type = 6 Then

            If Me.ShiftKey = False Then
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
            Else
                DateTimePickerC3.Select()
                DateTimePickerC3.Focus()
            End If
        ElseIf type = 7 Then
            ' The start name is refreshed before focus moves, so the label matches a code the user
            ' typed by hand.
            SupplierNameLabel1.Text = Me.GetPartnerName(CInt(Config.GetStoreNo()), partnerCodeType, Me.DigitTextBox1)
            If Me.ShiftKey = False Then
                DigitTextBox2.Select()
                DigitTextBox2.Focus()
            Else
                DateTimePickerC4.Select()
                DateTimePickerC4.Focus()
            End If
        ElseIf type = 8 Then
            SupplierNameLabel2.Text = Me.GetPartnerName(CInt(Config.GetStoreNo()), partnerCodeType, Me.DigitTextBox2)
            ' Enter without Shift on the end code leaves focus where it is, because it is the last
            ' field.
            If Me.ShiftKey = False Then

            Else
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
            End If
        End If

    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress

        ' The combo and radio buttons pass their key events on, so Enter and Escape can be marked
        ' handled.
        InputBox_KeyPress(1, e)

    End Sub

    Private Sub RadioButton_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress, RadioButton3.KeyPress

        InputBox_KeyPress(2, e)

    End Sub

    Private Sub DigitTextBox11_PressEnter() Handles DigitTextBox11.PressEnter

        ' Digit boxes raise their own PressEnter event, so no key event reaches this call and the
        ' one-argument overload is used directly.
        InputBox_KeyPress(3)

    End Sub

    Private Sub DateTimePicker1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        InputBox_KeyPress(4, e)

    End Sub

    Private Sub DateTimePickerC3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePickerC3.KeyPress

        ' The date pickers report Enter through KeyPress, so they use the overload that also marks
        ' the key handled.
        InputBox_KeyPress(5, e)

    End Sub

    Private Sub DateTimePickerC4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePickerC4.KeyPress

        InputBox_KeyPress(6, e)

    End Sub

    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter

        InputBox_KeyPress(7)

    End Sub

    Private Sub DigitTextBox2_PressEnter() Handles DigitTextBox2.PressEnter

        InputBox_KeyPress(8)

    End Sub

    Private Function GetPartnerName(ByVal storeNo As Integer, ByVal partnerCodeType As Integer, ByVal partnerCodeBox As DigitTextBox) As String
        ' Returns "" when the box is missing, the code is non-numeric or 0, the lookup does not
        ' return 0, or the Name column is DBNull.
        GetPartnerName = ""
        Dim partnerCode As Double = 0

        Dim partner As DataRow = Nothing
        If partnerCodeBox IsNot Nothing AndAlso Double.TryParse(partnerCodeBox.Value, partnerCode) AndAlso partnerCode <> 0 Then
            If partnerCodeType = 1 Then
                ' Customer lookups are limited to the given store, while supplier lookups use only
                ' the code.
                If DB.GetCustomerInfo(storeNo, partnerCode, partner) = 0 Then
                    If partner IsNot Nothing AndAlso partner("Name") IsNot System.DBNull.Value Then
                        GetPartnerName = partner("Name").ToString
                        Exit Function
                    End If
                End If
            ElseIf partnerCodeType = 2 Then
                If DB.GetSupplierInfo(partnerCode, partner) = 0 Then
                    If partner IsNot Nothing AndAlso partner("Name") IsNot System.DBNull.Value Then
                        GetPartnerName = partner("Name").ToString
                        Exit Function
                    End If
                End If
            End If
        End If
        GetPartnerName = ""

    End Function

    Private Sub ReportInputForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        'ステータスバー設定
        If partnerCodeType = 1 Then
            WriteStatusBar(" M:得意先マスタ ", Color.Black, 2)
        Else
            WriteStatusBar(" M:仕入先マスタ ", Color.Black, 2)
        End If

    End Sub

End Class
