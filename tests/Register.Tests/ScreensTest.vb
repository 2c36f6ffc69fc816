Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms
Imports IMEComp

''' <summary>
''' The bulk price dialog, the register-service master, the order screen and the ESC/POS printer,
''' each through the code that uses it. A timer answers every message box with its first button and
''' hands the price dialog to the queued step.
''' </summary>
Public Class ScreensTest
    Implements IDisposable

    Private ReadOnly prompts As New List(Of String)
    Private ReadOnly steps As New Queue(Of Action(Of Form))
    Private ReadOnly timer As New System.Windows.Forms.Timer With {.Interval = 50}

    Public Sub New()
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not f.Visible Then Continue For
            If TypeOf f Is MsgBoxForm Then
                prompts.Add(DirectCast(f, MsgBoxForm).Message)
                DirectCast(f.Controls.Find("Button1", True)(0), Button).PerformClick()
            ElseIf TypeOf f Is SetOperationForm AndAlso steps.Count > 0 Then
                steps.Dequeue()(f)
            End If
        Next
    End Sub

    Private Shared Sub Run(target As Object, method As String)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, Nothing)
    End Sub

    Private Shared Sub Click(c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Function Box(f As Form, name As String) As DigitTextBox
        Return DirectCast(f.Controls(name), DigitTextBox)
    End Function

    <Fact>
    Public Sub CampaignBulkChangeAppliesTheChosenOperation()
        Dim form As New CampaignMasterForm()
        Dim list = DirectCast(form.Controls("ListBox1"), ListBox)
        list.Items.Add("1".PadLeft(10) & "|" & "BEER".PadRight(30) & "|" & "4901234567894".PadLeft(15) & "|" & "\1,234".PadLeft(11) & "|" & "\12,000".PadLeft(11) & "|0|1")
        ' × 1.1, rounded half up to the tens: 1,234 gives 1,357.4 and so 1,360.
        steps.Enqueue(Sub(d)
                          DirectCast(d.Controls("OperatorBox"), ComboBox).SelectedIndex = 2
                          Box(d, "OperandBox").Value = "1.1"
                          DirectCast(d.Controls("RoundBox"), ComboBox).SelectedIndex = 2
                          DirectCast(d.Controls("FigureBox"), ComboBox).SelectedIndex = 1
                          Click(d.Controls("ButtonLabel1"))
                      End Sub)
        Run(form, "F6Button_Click")
        Assert.Equal("      1,360|     13,200|0|1", list.Items(0).ToString().Substring(58))
        Assert.Contains("変更しました", prompts)
        form.Dispose()
    End Sub

    <Fact>
    Public Sub RegisterServiceIsSavedAndShownAgainOnReopening()
        Dim dbFile As String = Path.Combine(Path.GetTempPath(), "registerService" & Guid.NewGuid().ToString("N") & ".mdb")
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(dir, "003_RegistersSetting"))
            dir = Path.GetDirectoryName(dir)
        Loop
        Dim p = Process.Start(New ProcessStartInfo("sqlite3", dbFile) With {.UseShellExecute = False, .RedirectStandardInput = True})
        Dim script = Encoding.UTF8.GetBytes(File.ReadAllText(Path.Combine(dir, "003_RegistersSetting/schema/data/db/registerService.mdb.sql")))
        p.StandardInput.BaseStream.Write(script, 0, script.Length)
        p.StandardInput.Close()
        p.WaitForExit()
        Assert.Equal(0, Registers.Setting.DB.OpenRegisterServiceMaster(dbFile))

        Dim form As New RegisterServiceMasterForm()
        Box(form, "DigitTextBoxC1").Value = "5"
        Run(form, "DigitTextBoxC1_PressTab")
        form.Controls("TextBoxC2").Text = "3000円以上で粗品"
        Box(form, "BaseAmountBox").Value = "3000"
        Run(form, "F10Button_Click")
        Assert.Contains("登録完了", prompts)
        form.Dispose()

        Dim again As New RegisterServiceMasterForm()
        Box(again, "DigitTextBoxC1").Value = "5"
        Run(again, "DigitTextBoxC1_PressTab")
        Assert.Equal("3000円以上で粗品", again.Controls("TextBoxC2").Text)
        Assert.Equal(3000.0, Double.Parse(Box(again, "BaseAmountBox").Value))
        again.Dispose()
    End Sub

    <Fact>
    Public Sub OrderScreenHandsItsTablesToTheMonitorUntilClosed()
        Dim form As New MainForm()
        form.Show()
        ' With no table data the second poll paints every table in the last palette colour.
        Dim limit As DateTime = DateTime.Now.AddSeconds(20)
        Do Until form.Controls("Table1").BackColor = form.Controls("ColorLabel5").BackColor OrElse DateTime.Now > limit
            Application.DoEvents()
            Thread.Sleep(50)
        Loop
        Assert.Equal(form.Controls("ColorLabel5").BackColor, form.Controls("Table1").BackColor)
        form.Close()
    End Sub

    <Fact>
    Public Sub EscPosPrinterWritesReceiptAndDrawerBytesToItsDevice()
        Dim device As String = Path.GetTempFileName()
        Dim started As New ManualResetEvent(False)
        AddHandler OposIF.Initialized, Sub(r) started.Set()
        ' Drawer 2 and printer 2 only: the ESC/POS printer named by its device file.
        OposIF.Init("prn", device, "ld", "drw", False, "", False, True, False, False, True, False)
        Assert.True(started.WaitOne(10000))
        Dim errMsg As String = Nothing
        Assert.Equal(0, OposIF.WriteText("ありがとう", False, 1, errMsg))
        Assert.Equal(0, OposIF.OpenCashDrawer(errMsg))
        ' Compared byte for byte: each byte read as one Latin-1 character.
        Dim latin1 As Encoding = Encoding.GetEncoding(28591)
        Dim sent As String = latin1.GetString(File.ReadAllBytes(device))
        Assert.StartsWith(latin1.GetString({27, 64}), sent)
        Assert.Contains(latin1.GetString({27, 97, 2}) & latin1.GetString(Encoding.GetEncoding(932).GetBytes("ありがとう")) & vbLf, sent)
        Assert.EndsWith(latin1.GetString({29, 86, 1, 27, 112, 0, 25, 250}), sent)

        ' A device that cannot be opened fails the job with a message.
        OposIF.SetUse(False, True, False, False, True, False, Path.GetTempPath())
        Assert.Equal(2, OposIF.WriteText("ありがとう", False, 1, errMsg))
        Assert.Contains("プリンタへの出力に失敗しました。", errMsg)
    End Sub

End Class
