''' <summary>
''' Collects the criteria for a customer billing list or a supplier payment list, builds one bill
''' entry per partner and hands the entries to a printer class. ShowForm stores partnerCodeType (1
''' customer, 2 supplier) before showing the form, and nearly every handler branches on it. Enter
''' presses move focus through the input fields via InputBox_KeyPress, and Shift+Enter moves
''' backwards. F9, F10 and F11 all call print with a flag of -1, 0 or 1. print normalizes the code
''' range, checks the pay day, calls GetBill, drops unneeded rows and then sends the rows to VP880
''' or Printer2, depending on the configured slip printer type.
''' </summary>
Public Class Report1InputForm
    Inherits BaseFButtonForm1
    ''' <summary>
    ''' Holds 1 for customers and 2 for suppliers, and stays 0 until ShowForm runs; any value other
    ''' than 1 takes the supplier texts in the status-bar Else branches.
    ''' </summary>
    Private partnerCodeType As Integer = 0
    Public Sub ShowForm(ByVal mainForm As Form, ByVal partnerCodeType As Integer)
        Me.partnerCodeType = partnerCodeType
        If partnerCodeType = 1 Then
            Me.Title = "請求一覧画面"
            RadioButton2.Enabled = True
            ' RadioButton4 is disabled for VP880 or "1" printers because the VP880 branch of print
            ' only dispatches printTypes 1 to 3.
            If Config.GetOutSaleSlipPrinterType() = "VP880" OrElse Config.GetOutSaleSlipPrinterType() = "1" Then
                RadioButton4.Enabled = False
            Else
                RadioButton4.Enabled = True
            End If
        ElseIf partnerCodeType = 2 Then
            Me.Title = "仕入支払一覧画面"
            RadioButton2.Enabled = False
            RadioButton4.Enabled = False
        End If
        PutCloseNotify(True)
        WriteStatusBar(" ", Color.Black, 1)
        If partnerCodeType = 1 Then
            WriteStatusBar("M:得意先マスタ ", Color.Black, 2)
        Else
            WriteStatusBar("M:仕入先マスタ ", Color.Black, 2)
        End If
        ' ComboBox2 is the first field of the Enter focus chain (type 1 in InputBox_KeyPress).
        ComboBox2.Select()
        Me.ActiveControl = ComboBox2
        Me.Show()
    End Sub
    ''' <summary>
    ''' Labels and enables the function keys; if any step throws, ret becomes 1 and the form closes
    ''' rather than staying half set up.
    ''' </summary>
    Protected Overrides Sub LoadInit()
        Dim ret As Integer = 0
        Try
            SetInitial(False)
            If partnerCodeType = 1 Then
                PutF2Text("得意先選択...")
            ElseIf partnerCodeType = 2 Then
                PutF2Text("仕入先選択...")
            End If
            PutF2Enabled(True)
            PutF4Text("空瓶...")
            PutF4Enabled(True)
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
            ret = 1
        End Try
        If ret <> 0 Then CloseForm()
    End Sub
    ''' <summary>
    ''' M opens the partner master; customers are scoped to the configured store, while suppliers
    ''' are opened with store 0.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.M Then
            If partnerCodeType = 1 Then
                PartnerMasterForm.ShowForm(Me, 1, Config.GetStoreNo, 0, "")
            ElseIf partnerCodeType = 2 Then
                PartnerMasterForm.ShowForm(Me, 2, 0, 0, "")
            End If
        End If
    End Sub
    Protected Overrides Sub F1Button_Click()
    End Sub
    ''' <summary>
    ''' The chosen code goes into DigitTextBox2 only when that box has focus, and into DigitTextBox1
    ''' otherwise. Calling the box's PressEnter handler then refreshes its name label and moves
    ''' focus on, just as if the user had typed the code. A nonzero return from the selector, or a
    ''' code of 0, changes nothing.
    ''' </summary>
    Protected Overrides Sub F2Button_Click()
        Dim storeNo As Integer = Config.GetStoreNo()
        Dim partnerCode As Integer = 0
        If SelectPartnerForm.ShowForm(Me, storeNo, partnerCodeType, partnerCode, 0) = 0 AndAlso partnerCode > 0 Then
            If Me.ActiveControl.Name = "DigitTextBox2" Then
                DigitTextBox2.Value = partnerCode.ToString()
                DigitTextBox2_PressEnter()
            Else
                DigitTextBox1.Value = partnerCode.ToString()
                DigitTextBox1_PressEnter()
            End If
        End If
    End Sub
    Protected Overrides Sub F3Button_Click()
    End Sub
    ''' <summary>
    ''' This form hides while Report5InputForm is open. The ClosedForm handler is added just before
    ''' showing it and removed in F4Closed, so repeated F4 presses never leave more than one handler
    ''' attached.
    ''' </summary>
    Protected Overrides Sub F4Button_Click()
        Cursor = Cursors.WaitCursor
        PutF4Enabled(False)
        AddHandler Report5InputForm.ClosedForm, AddressOf F4Closed
        Report5InputForm.ShowForm(Me, 1)
        Visible = False
    End Sub
    Private Sub F4Closed(ByVal sender As Object, ByVal e As EventArgs)
        Cursor = Cursors.Hand
        RemoveHandler Report5InputForm.ClosedForm, AddressOf F4Closed
        PutF4Enabled(True)
        Visible = True
        Focus()
    End Sub
    Protected Overrides Sub F5Button_Click()
    End Sub
    Protected Overrides Sub F6Button_Click()
    End Sub
    Protected Overrides Sub F7Button_Click()
    End Sub
    Protected Overrides Sub F8Button_Click()
        PrinterSub.PrnCanSub(Me, Config.GetOutSaleSlipPrinter())
    End Sub
    ''' <summary>
    ''' Confirming with the second button ("締") calls print with -1: the totals are fixed through
    ''' GetBill, but nothing is printed, because print only calls Start2 for flags 0 and 1.
    ''' </summary>
    Protected Overrides Sub F9Button_Click()
        If MsgBoxForm.ShowBox(Me, "確認", "締めますか？", "取消", "締", 0, 0) = 2 Then print(-1)
    End Sub
    Protected Overrides Sub F10Button_Click()
        ' Preview (flag 0) only writes pre-report totals when Shift is held (see fixFlag in
        ' print).
        print(0)
    End Sub
    Protected Overrides Sub F11Button_Click()
        If MsgBoxForm.ShowBox(Me, "確認", "印刷しますか？", "取消", "印刷", 0, 0) = 2 Then print(1)
    End Sub
    Protected Overrides Sub F12Button_Click()
        ' Here the first button ("はい") returns 1 and closes the form; any other result keeps it
        ' open.
        If MsgBoxForm.ShowBox(Me, "確認", "閉じますか？", "はい", "いいえ", 0, 0) = 1 Then CloseForm()
    End Sub
    ''' <summary>
    ''' printFlag is -1 for closing only, 0 for preview and 1 for printing. The radio buttons select
    ''' printType 1 to 4, and type 2 also drops zero-total rows. If the pay-day confirmation is
    ''' cancelled, no bill is built and the status bar shows a count of 0.
    ''' </summary>
    Private Sub print(ByVal printFlag As Integer)
        Dim storeNo As Integer = Config.GetStoreNo
        Dim printType As Integer = 0
        If RadioButton1.Checked Then
            printType = 1
        ElseIf RadioButton2.Checked Then
            printType = 2
        ElseIf RadioButton3.Checked Then
            printType = 3
        ElseIf RadioButton4.Checked Then
            printType = 4
        End If
        ' If no radio button is checked, the method falls back to type 1 and checks RadioButton1
        ' so the screen shows what was used.
        If printType = 0 Then
            printType = 1
            RadioButton1.Checked = True
        End If
        Dim payDayType As Integer = 0
        ' A failed parse leaves payDayType at 0, which skips the pay-day check below.
        Integer.TryParse(DigitTextBox11.Value, payDayType)
        Dim terminalDay As Date = PeriodDayBox.Value.Date
        Dim printDay As Date = DateTimePickerC4.Value.Date
        Dim partnerCode1 As Double = 0
        Double.TryParse(DigitTextBox1.Value, partnerCode1)
        Dim partnerCode2 As Double = 0
        Double.TryParse(DigitTextBox2.Value, partnerCode2)
        ' A blank or zero second code copies the first code and its name label, so a single code
        ' prints just that partner.
        If partnerCode2 = 0 Then
            partnerCode2 = partnerCode1
            DigitTextBox2.Value = partnerCode2.ToString()
            SupplierNameLabel2.Text = SupplierNameLabel1.Text
        End If
        Dim k As Double
        ' Example: codes 500 and 200 are swapped to the range 200..500. A first code of 0 with a
        ' second code of 300 gives 300..300. Both codes at 0 or below give the full range
        ' 1..99999999.
        If partnerCode1 > 0 Then
            If partnerCode2 > 0 Then
                If partnerCode2 < partnerCode1 Then
                    k = partnerCode1
                    partnerCode1 = partnerCode2
                    partnerCode2 = k
                End If
            Else
                ' This branch is reached only when the second code is negative after the copy
                ' above; the negative value becomes 0.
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
        ' The normalized range is written back and both labels are looked up again, so the screen
        ' shows exactly the range that is queried.
        DigitTextBox1.Value = partnerCode1.ToString()
        DigitTextBox2.Value = partnerCode2.ToString()
        SupplierNameLabel1.Text = GetPartnerName(Config.GetStoreNo(), partnerCodeType, DigitTextBox1)
        SupplierNameLabel2.Text = GetPartnerName(Config.GetStoreNo(), partnerCodeType, DigitTextBox2)
        Dim error_flag As Integer = 0
        ' A pay-day type from 1 to 31 expects the closing date to fall on that day; for example,
        ' type 20 with a closing date on the 15th asks for confirmation. Any other nonzero type
        ' expects the last day of the month. Only the second button ("続行") continues; any other
        ' answer sets error_flag, so GetBill is skipped and bill stays Nothing.
        If payDayType > 0 AndAlso payDayType < 32 Then
            If terminalDay.Day <> payDayType Then
                If MsgBoxForm.ShowBox(Me, "締日確認", "締日タイプ・締日を確認してください" + vbCrLf + vbCrLf + "締日タイプ：" & payDayType & vbCrLf + "締日：" & terminalDay, "取消", "続行", 0, 0) <> 2 Then
                    error_flag = 1
                End If
            End If
        ElseIf payDayType <> 0 Then
            If terminalDay.Day <> Date.DaysInMonth(terminalDay.Year, terminalDay.Month) Then
                If MsgBoxForm.ShowBox(Me, "締日確認", "締日タイプ・締日を確認してください" + vbCrLf + vbCrLf + "締日タイプ：" & payDayType & vbCrLf + "締日：" & terminalDay, "取消", "続行", 0, 0) <> 2 Then
                    error_flag = 1
                End If
            End If
        End If
        Dim bill() As VP880.billStructure = Nothing
        If error_flag = 0 Then
            Dim fixFlag As Boolean = False
            ' fixFlag makes GetBill store each total as the pre-report figure for the closing
            ' date. It is true for closing, for printing, or for any run with Shift held, so a
            ' plain preview only calculates.
            If ShiftKey() OrElse printFlag = -1 OrElse printFlag = 1 Then
                fixFlag = True
            End If
            GetBill(storeNo, partnerCode1, partnerCode2, payDayType, terminalDay, printDay, printType, fixFlag, bill)
        End If
        Dim sourceBill As VP880.billStructure()
        ' Rows are compacted in place: sourceBill is the same array, and the write index l never passes
        ' the read index j. A row is kept when any of bits 1, 2 or 4 of treat is set. The summary
        ' invoice also drops rows whose total is 0.
        If bill IsNot Nothing AndAlso bill.Length > 0 Then
            sourceBill = bill
            Dim l As Integer = 0
            For j As Integer = 0 To bill.Length - 1
                If (sourceBill(j).treat And 1) <> 0 OrElse (sourceBill(j).treat And 2) <> 0 OrElse (sourceBill(j).treat And 4) <> 0 Then
                    If printType <> 2 OrElse sourceBill(j).total <> 0 Then
                        bill(l) = sourceBill(j)
                        l += 1
                    End If
                End If
            Next
            ' Example: five rows with three kept leaves l = 3, and ReDim Preserve trims the array
            ' to indices 0..2. If no rows are kept, bill becomes Nothing, so the branches below
            ' show a count of 0.
            If l > 0 Then
                ReDim Preserve bill(l - 1)
            Else
                bill = Nothing
            End If
        End If
        ' The VP880 path handles printTypes 1 to 3; a printType of 4 reaches Printer2 only.
        If Config.GetOutSaleSlipPrinterType() = "VP880" OrElse Config.GetOutSaleSlipPrinterType() = "1" Then
            Dim VP880 As New VP880()
            If bill IsNot Nothing AndAlso bill.Length > 0 Then
                If partnerCodeType = 1 Then
                    ' The status bar puts the number of bill entries in front of the
                    ' partner-master hint.
                    WriteStatusBar(bill.Length.ToString() + " M:得意先マスタ ", Color.Black, 2)
                Else
                    WriteStatusBar(bill.Length.ToString() + " M:仕入先マスタ ", Color.Black, 2)
                End If
                ' A flag of -1 (closing) stops here after the count is shown.
                If printFlag = 0 OrElse printFlag = 1 Then
                    If printType = 1 Then
                        VP880.Start2(bill, 1, Me, printFlag)
                    ElseIf printType = 2 Then
                        VP880.Start2(bill, 2, Me, printFlag)
                    ElseIf printType = 3 Then
                        VP880.Start2(bill, 3, Me, printFlag)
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
            Dim printer2 As New Printer2()
            If bill IsNot Nothing AndAlso bill.Length > 0 Then
                If partnerCodeType = 1 Then
                    WriteStatusBar(bill.Length.ToString() + " M:得意先マスタ ", Color.Black, 2)
                Else
                    WriteStatusBar(bill.Length.ToString() + " M:仕入先マスタ ", Color.Black, 2)
                End If
                If printFlag = 0 OrElse printFlag = 1 Then
                    If printType = 1 Then
                        printer2.Start2(bill, 1, Me, printFlag)
                    ElseIf printType = 2 Then
                        printer2.Start2(bill, 2, Me, printFlag)
                    ElseIf printType = 3 Then
                        printer2.Start2(bill, 3, Me, printFlag)
                    ElseIf printType = 4 Then
                        printer2.Start2(bill, 4, Me, printFlag)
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
    ''' <summary>
    ''' Fetches the partners whose codes fall in partnerCode1..partnerCode2 for the given pay-day
    ''' type. A nonzero return from DB, or no rows, leaves bill as the caller passed it. Each
    ''' partner gets one entry, whose amounts PrintString.Calc fills from the partner row and the
    ''' closing date. bill is ByRef, so the caller receives the newly sized array.
    ''' </summary>
    Private Sub GetBill(ByVal storeCode As Integer, ByVal partnerCode1 As Double, ByVal partnerCode2 As Double, ByVal payDayType As Integer, ByVal terminalDay As Date, ByVal printDay As Date, ByVal printType As Integer, ByVal fixedPayDay As Boolean, ByRef bill() As VP880.billStructure)
        Dim partners() As DataRow = Nothing
        Dim pDetail2() As DataRow = Nothing
        Dim pDetail3()() As DataRow = Nothing
        Dim partner As DataRow = Nothing
        If (partnerCodeType = 1 AndAlso DB.GetCustomerInfo(storeCode, partnerCode1, partnerCode2, payDayType, partners) = 0) OrElse (partnerCodeType = 2 AndAlso DB.GetSupplierInfo(storeCode, partnerCode1, partnerCode2, payDayType, partners) = 0) Then
            If partners IsNot Nothing AndAlso partners.Length > 0 Then
                ' There is one bill entry per partner row, at the same index.
                ReDim bill(partners.Length - 1)
                For i As Integer = 0 To bill.Length - 1
                    bill(i).name = partners(i).Item("Name").ToString
                    If partnerCodeType = 1 Then
                        bill(i).code = CDbl(partners(i).Item("CustomerCode"))
                    ElseIf partnerCodeType = 2 Then
                        bill(i).code = CDbl(partners(i).Item("SupplierCode"))
                    End If
                    bill(i).codeType = partnerCodeType
                    ' Columns that are DBNull are left unset, so those fields keep their structure
                    ' defaults.
                    If partners(i).Item("Post") IsNot DBNull.Value Then bill(i).post = partners(i).Item("Post").ToString
                    If partners(i).Item("Address") IsNot DBNull.Value Then bill(i).address1 = partners(i).Item("Address").ToString
                    If partners(i).Item("Address2") IsNot DBNull.Value Then bill(i).address2 = partners(i).Item("Address2").ToString
                    If partners(i).Item("PhoneNumber") IsNot DBNull.Value Then bill(i).phone = partners(i).Item("PhoneNumber").ToString
                    bill(i).terminalDay = terminalDay
                    bill(i).printDay = printDay
                    ' All amounts and treat are zeroed before Calc, so they start from zero for
                    ' each partner.
                    bill(i).preAmount = 0
                    bill(i).preIn = 0
                    bill(i).preDiscount = 0
                    bill(i).preRemainder = 0
                    bill(i).amount = 0
                    bill(i).outTax = 0
                    bill(i).tempIn = 0
                    bill(i).discount = 0
                    bill(i).emptyContainer = 0
                    bill(i).tax = 0
                    bill(i).total = 0
                    bill(i).total2 = 0
                    bill(i).treat = 0
                    PrintString.Calc(storeCode, partnerCodeType, bill(i).code, partners(i), terminalDay, Nothing, bill(i))
                    If partnerCodeType = 1 Then
                        ' The stored pre-report figure is the computed total, with both remaining
                        ' amounts written as 0.
                        If fixedPayDay Then DB.PutCustomerPreReport(storeCode, bill(i).code, terminalDay, bill(i).total, 0, 0)
                    ElseIf partnerCodeType = 2 Then
                        If fixedPayDay Then DB.PutSupplierPreReport(storeCode, bill(i).code, terminalDay, bill(i).total, 0, 0)
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Every key press resets the status text, which drops any count shown by print. Enter and
    ''' Escape are marked handled so the control does not process them; only Enter advances focus,
    ''' and Escape does nothing more.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If partnerCodeType = 1 Then
            WriteStatusBar(" M:得意先マスタ ", Color.Black, 2)
        Else
            WriteStatusBar(" M:仕入先マスタ ", Color.Black, 2)
        End If
        If e.KeyChar = ChrW(Keys.Enter) OrElse e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            If e.KeyChar = ChrW(Keys.Enter) Then
                InputBox_KeyPress(type)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The type numbers are: 1 ComboBox2, 2 report-type radios, 3 DigitTextBox11, 4 PeriodDayBox, 5
    ''' DateTimePickerC4, 6 DigitTextBox1 and 7 DigitTextBox2. Enter goes forward from ComboBox2 to
    ''' the checked radio, then DigitTextBox11, PeriodDayBox, DigitTextBox1 and DigitTextBox2.
    ''' Shift+Enter steps back. Shift on ComboBox2 and plain Enter on DigitTextBox2 leave focus
    ''' where it is.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)
        If type = 1 Then
            If Not ShiftKey() Then
                ' Focus goes to whichever radio is checked, with RadioButton1 as the fallback, so
                ' the current report type keeps the selection.
                If RadioButton4.Checked Then
                    RadioButton4.Select()
                    RadioButton4.Focus()
                ElseIf RadioButton3.Checked Then
                    RadioButton3.Select()
                    RadioButton3.Focus()
                ElseIf RadioButton2.Checked Then
                    RadioButton2.Select()
                    RadioButton2.Focus()
                Else
                    RadioButton1.Select()
                    RadioButton1.Focus()
                End If
            End If
        ElseIf type = 2 Then
            If Not ShiftKey() Then
                DigitTextBox11.Select()
                DigitTextBox11.Focus()
            Else
                ComboBox2.Select()
                ComboBox2.Focus()
            End If
        ElseIf type = 3 Then
            If Not ShiftKey() Then
                PeriodDayBox.Select()
                PeriodDayBox.Focus()
            Else
                If RadioButton4.Checked Then
                    RadioButton4.Select()
                    RadioButton4.Focus()
                ElseIf RadioButton3.Checked Then
                    RadioButton3.Select()
                    RadioButton3.Focus()
                ElseIf RadioButton2.Checked Then
                    RadioButton2.Select()
                    RadioButton2.Focus()
                Else
                    RadioButton1.Select()
                    RadioButton1.Focus()
                End If
            End If
        ElseIf type = 4 Then
            If Not ShiftKey() Then
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
            Else
                DigitTextBox11.Select()
                DigitTextBox11.Focus()
            End If
        ElseIf type = 5 Then
            If Not ShiftKey() Then
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
            Else
                PeriodDayBox.Select()
                PeriodDayBox.Focus()
            End If
        ElseIf type = 6 Then
            ' The name label is refreshed from the typed code before focus leaves the box.
            SupplierNameLabel1.Text = GetPartnerName(Config.GetStoreNo(), partnerCodeType, DigitTextBox1)
            If Not ShiftKey() Then
                DigitTextBox2.Select()
                DigitTextBox2.Focus()
            Else
                PeriodDayBox.Select()
                PeriodDayBox.Focus()
            End If
        ElseIf type = 7 Then
            SupplierNameLabel2.Text = GetPartnerName(Config.GetStoreNo(), partnerCodeType, DigitTextBox2)
            If Not ShiftKey() Then
            Else
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
            End If
        End If
    End Sub
    Private Sub ComboBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        InputBox_KeyPress(1, e)
    End Sub
    Private Sub RadioButton_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress, RadioButton3.KeyPress, RadioButton2.KeyPress, RadioButton4.KeyPress
        InputBox_KeyPress(2, e)
    End Sub
    ''' <summary>
    ''' The DigitTextBoxes raise PressEnter themselves, so their handlers call the overload without
    ''' key filtering or the status-bar reset.
    ''' </summary>
    Private Sub DigitTextBox11_PressEnter() Handles DigitTextBox11.PressEnter
        InputBox_KeyPress(3)
    End Sub
    Private Sub DateTimePicker1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PeriodDayBox.KeyPress
        InputBox_KeyPress(4, e)
    End Sub
    Private Sub DateTimePickerC4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePickerC4.KeyPress
        InputBox_KeyPress(5, e)
    End Sub
    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter
        InputBox_KeyPress(6)
    End Sub
    Private Sub DigitTextBox2_PressEnter() Handles DigitTextBox2.PressEnter
        InputBox_KeyPress(7)
    End Sub
    ''' <summary>
    ''' Returns "" when the box is missing, when its value does not parse or is 0, when the lookup
    ''' fails, or when the name is DBNull. Customers are looked up within the store; suppliers are
    ''' looked up by code alone.
    ''' </summary>
    Private Function GetPartnerName(ByVal storeNo As Integer, ByVal partnerCodeType As Integer, ByVal partnerCodeBox As DigitTextBox) As String
        Dim partnerName As String = ""
        Dim partnerCode As Double = 0
        Dim partner As DataRow = Nothing
        If partnerCodeBox IsNot Nothing AndAlso _
        Double.TryParse(partnerCodeBox.Value, partnerCode) AndAlso partnerCode <> 0 Then
            If (partnerCodeType = 1 AndAlso DB.GetCustomerInfo(storeNo, partnerCode, partner) = 0) OrElse _
            (partnerCodeType = 2 AndAlso DB.GetSupplierInfo(partnerCode, partner) = 0) Then
                If partner IsNot Nothing AndAlso partner.Item("Name") IsNot DBNull.Value Then
                    partnerName = partner.Item("Name").ToString()
                    Return partnerName
                End If
            End If
        End If
        partnerName = ""
        Return partnerName
    End Function
    ''' <summary>
    ''' Each time the form is activated, for example when another window closes, the partner-master
    ''' hint returns to the status bar without a count.
    ''' </summary>
    Private Sub ReportInputForm_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        If partnerCodeType = 1 Then
            WriteStatusBar(" M:得意先マスタ ", Color.Black, 2)
        Else
            WriteStatusBar(" M:仕入先マスタ ", Color.Black, 2)
        End If
    End Sub
End Class
