Imports System.Data
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' The reports of a new install (store and terminal 1, one goods row at 300) after one cash sale
''' rung up on the keyboard register. The store server's collected files are filled from this
''' register's own files, as the server does when the register uploads them.
''' </summary>
Public Class ReportJobsTest
    Inherits NewInstallTest

    ''' <summary>
    ''' The goods row's JAN code. It is typed into the register as text, and it is stored in the
    ''' goods row after CDbl turns it into a number. All 13 digits stay exact as a Double.
    ''' </summary>
    Private Const Jan As String = "4901234567894"
    ''' <summary>
    ''' The keyboard register that the constructor opens. Each report dialog gets it as its owner,
    ''' and Dispose closes it.
    ''' </summary>
    Private form As RegisterForm1

    ''' <summary>
    ''' Every test starts from the same state. The goods row is added, the devices are started, and
    ''' one sale of that row is rung up and closed with F10 after typing 300. So the unchecked
    ''' receipt file holds one slip before any test body runs.
    ''' </summary>
    Public Sub New()
        AddBeerSection()
        Dim bin As String = Path.Combine(run, "bin")
        Directory.CreateDirectory(Path.Combine(bin, "C:", "pos", "export"))
        ' The monthly CSV opens its folder with the Explorer stand-in of the run folder.
        For Each explorer As String In Directory.GetFiles(Path.Combine(RepositoryRoot(), "run", "bin"), "EXPLORER.*")
            ' File.Copy is called without overwrite, so it throws if bin already holds a file of
            ' the same name.
            File.Copy(explorer, Path.Combine(bin, Path.GetFileName(explorer)))
        Next
        ' Passed as the last argument of AddGoodsInfo and never read afterwards.
        Dim clash As Double
        ' A result of 0 is taken as success. The call fails the test before any form is opened.
        Assert.Equal(0, DB.AddGoodsInfo(1, "生ビール", "", 300, 0, 0, 0, 0, 0, CDbl(Jan), 0, 0, 3, 1, 2, 0, 0, 350, 24, 0, 200, 0, 0, 0, 1, 0, 0, "", "", 0, 0, 0, clash))
        ' The devices are started before the register form is created, so the form opens with them
        ' already running.
        StartDevices()
        form = New RegisterForm1()
        ' The last argument is False, which keeps the sale out of training mode.
        ' TrainingSalesGoToTheTrainingFileOnly shows that True sends sales to receiptT.mdb
        ' instead.
        form.ShowForm(Nothing, True, False)
        form.Controls.Find("InputTextBox", True)(0).Text = Jan
        ' Tab only reaches the register through ProcessDialogKey, so the key is delivered there by
        ' reflection to add the typed code as a line.
        GetType(RegisterForm1).GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {Keys.Tab})
        form.Controls.Find("InputTextBox", True)(0).Text = "300"
        ' F10 goes through Control.OnKeyDown with 300 in the box, which pays the 300 total and
        ' closes the slip.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {New KeyEventArgs(Keys.F10)})
    End Sub

    Public Overrides Sub Dispose()
        ' A test may already have disposed the register, so the check avoids a second Dispose. The
        ' base cleanup always runs afterwards.
        If form IsNot Nothing AndAlso Not form.IsDisposed Then form.Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>Hands this register's receipts to the store server's file, as an upload does.</summary>
    Private Sub Upload(source As String, target As String)
        Dim folder As String = Path.Combine(run, "data", "db")
        ' The source file is attached as s, and every row of both receipt tables is copied into
        ' the target. Because of select *, both files must have the same columns in the same
        ' order. The source path is quoted inside the SQL text.
        Sqlite(Path.Combine(folder, target), "attach '" & Path.Combine(folder, source) & "' as s; insert into ReceiptSlipMaster select * from s.ReceiptSlipMaster; insert into ReceiptSlipItemMaster select * from s.ReceiptSlipItemMaster;")
        ' The files were changed outside DB, so DB is reopened, and 0 is expected.
        Assert.Equal(0, DB.reopenDB())
    End Sub

    ''' <summary>Runs the daily settlement (精算) of today.</summary>
    Private Sub Settle()
        ' The same pair of clicks (tick CheckBox1, then click Button1) is shown by
        ' DailySettlementMovesTheSalesToTheReceiptFileAndPrintsTheTotals to move the slip from
        ' receiptUnchecked.mdb to receipt.mdb. It is queued before the dialog is shown.
        answers.Steps.Enqueue(Sub(d)
                          DirectCast(d.Controls.Find("CheckBox1", True)(0), CheckBox).Checked = True
                          DirectCast(d.Controls.Find("Button1", True)(0), Button).PerformClick()
                      End Sub)
        CheckSalesForm.ShowForm(form, DB.receiptPath(0), 1)
    End Sub

    <Fact>
    Public Sub StoreWideUnsettledSalesShowTheCollectedReceipts()
        ' The unsettled slip from the constructor is copied into receiptSumUnchecked.mdb first.
        ' The dialog opened on receiptPath(4) is then expected to total it.
        Upload("receiptUnchecked.mdb", "receiptSumUnchecked.mdb")
        Dim shown As String = Nothing
        answers.Steps.Enqueue(Sub(d)
                          shown = d.Controls.Find("Label1", True)(0).Text
                          ' The step reads the label and then closes the dialog, so the test goes
                          ' on to its assertion.
                          d.Close()
                      End Sub)
        CheckSalesForm.ShowForm(form, DB.receiptPath(4), 2)
        Assert.Matches("売上 +300", shown)
    End Sub

    <Fact>
    Public Sub SalesOfTheChosenDateArePrintedFromTheSettledReceipts()
        Settle()
        ' The length of the printer output is taken now, so only what this dialog prints is
        ' checked, through Substring(before).
        Dim before As Integer = Printed().Length
        answers.Steps.Enqueue(Sub(d)
                          DirectCast(d.Controls.Find("Button1", True)(0), Button).PerformClick()
                          d.Close()
                      End Sub)
        ' After Settle the slip is in the settled file, which the dialog reads through
        ' receiptPath(3) in mode 3.
        CheckSalesForm.ShowForm(form, DB.receiptPath(3), 3)
        Assert.Matches("売上 +300", Printed().Substring(before))
    End Sub

    <Fact>
    Public Sub SettleKeyOfTheChosenDatePrintOnlyPrints()
        Settle()
        Dim before As Integer = Printed().Length
        answers.Steps.Enqueue(Sub(d)
                          Invoke(d, "F1Button_Click")
                          Invoke(d, "F5Button_Click")
                      End Sub)
        CheckSalesForm.ShowForm(form, DB.receiptPath(3), 3)
        ' F1 then F5 are run by their handler names. The new output must contain the 点検 heading.
        Assert.Contains("点検", Printed().Substring(before))
    End Sub

    <Fact>
    Public Sub MonthlyReportCsvHoldsTheDayOfTheSettledSale()
        Settle()
        ' Settlement moved the slip into receipt.mdb, so that file is copied to
        ' receiptSumChecked.mdb, where the monthly report reads from.
        Upload("receipt.mdb", "receiptSumChecked.mdb")
        Dim report As New Report4InputForm()
        report.ShowForm(form)
        DirectCast(report.Controls.Find("RadioButton2", True)(0), RadioButton).Checked = True
        answers.SecondButton.Add("csv出力しますか")
        GetType(Report4InputForm).GetMethod("F9Button_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(report, Nothing)
        report.Dispose()
        ' Single fails if the search finds no monthly CSV or more than one, so each test must
        ' write exactly one.
        Dim csv As String = Directory.GetFiles(run, "*月報.csv", SearchOption.AllDirectories).Single()
        ' The file is read as Shift_JIS. The date has no zero padding on month or day, and 300 is
        ' the sale's amount.
        Assert.Contains(Today.ToString("yyyy/M/d") & ",300,1,1,", File.ReadAllText(csv, Encoding.GetEncoding("shift_jis")))
    End Sub

    <Fact>
    Public Sub MonthlyReportCsvIsWrittenWithoutAnySection()
        ' Every section row is removed, and DB is reopened so it sees the change. The test then
        ' only checks that a line starting with today's date is written.
        Sqlite(Path.Combine(run, "data", "db", "master.mdb"), "delete from SectionMaster;")
        Assert.Equal(0, DB.reopenDB())
        Dim report As New Report4InputForm()
        report.ShowForm(form)
        DirectCast(report.Controls.Find("RadioButton2", True)(0), RadioButton).Checked = True
        answers.SecondButton.Add("csv出力しますか")
        Invoke(report, "F9Button_Click")
        report.Dispose()
        Dim csv As String = Directory.GetFiles(run, "*月報.csv", SearchOption.AllDirectories).Single()
        Assert.Contains(Today.ToString("yyyy/M/d") & ",", File.ReadAllText(csv, Encoding.GetEncoding("shift_jis")))
    End Sub

    <Fact>
    Public Sub ElectronicJournalOfTodayPrintsTheSettledReceipt()
        Settle()
        Upload("receipt.mdb", "receiptSumChecked.mdb")
        ' The journal goes to the slip printer, here the cups-pdf printer of stubs/setup-printer.sh.
        Config.SetOutSaleSlipPrinter("2", "PDF")
        ' The folder where new PDFs are looked for. It is created in case it does not yet exist.
        Dim pdfFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")
        Directory.CreateDirectory(pdfFolder)
        ' The files present before printing, so Except(before) picks out only the journal's PDF.
        Dim before As String() = Directory.GetFiles(pdfFolder)
        Dim text As String = ""
        Dim limit As DateTime = Now.AddSeconds(60)
        ' The lambda is declared first and assigned next, so it can queue itself again. Each pass
        ' converts every new PDF with pdftotext, and text keeps the last one converted. The dialog
        ' is closed once a dashed line appears or 60 seconds have passed; otherwise the step is
        ' queued for another pass.
        Dim closeOncePrinted As Action(Of Form) = Nothing
        closeOncePrinted = Sub(d)
                               For Each pdf As String In Directory.GetFiles(pdfFolder, "*.pdf").Except(before)
                                   Dim p = Process.Start(New ProcessStartInfo("pdftotext", "-layout -enc UTF-8 """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                                   text = p.StandardOutput.ReadToEnd()
                                   p.WaitForExit()
                               Next
                               If text.Contains("-----") OrElse Now > limit Then d.Close() Else answers.Steps.Enqueue(closeOncePrinted)
                           End Sub
        ' The first step clicks OK to print the journal. The polling step follows it.
        answers.Steps.Enqueue(Sub(d) GetType(EJournalForm).GetMethod("On_OK_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(d, Nothing))
        answers.Steps.Enqueue(closeOncePrinted)
        EJournalForm.ShowForm(form)
        ' Here the date is zero-padded (yyyy/MM/dd), unlike the CSV date, and it is followed on
        ' the same line by the slip and terminal fields.
        Assert.Matches(Today.ToString("yyyy/MM/dd") & ".* 0000000001 +0001 -01", text)
        Assert.Matches("-----\s+300", text)
    End Sub

    <Fact>
    Public Sub ShiftedLetterIsDroppedOnTheTotalsDialog()
        Dim dialog As New CheckSalesForm()
        Dim press As New KeyPressEventArgs("A"c)
        ' Shift+A is sent as a key down, then 'A' as a key press, on a dialog that is never shown.
        ' The press must come back handled, so the letter never reaches a box.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, {New KeyEventArgs(Keys.A Or Keys.Shift)})
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, {press})
        Assert.True(press.Handled)
        dialog.Dispose()
    End Sub

End Class
