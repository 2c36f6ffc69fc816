Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports MailSend

''' <summary>
''' MailSend.exe (002) driven through Form1's own buttons, on a run folder beside the program whose
''' databases are made from the shipped schema scripts with the sqlite3 CLI. A timer answers each
''' message box with the next queued reply and hands each other dialog to the next queued step
''' (closing any dialog no step expects, so a broken job fails instead of hanging);
''' mails go to a small SMTP receiver on 127.0.0.1:2525 (App.config gives SmtpClient that port).
''' </summary>
Public Class MailSendTests
    Implements IDisposable

    ''' <summary>
    ''' Folder of the MailSend assembly. DataDir is its sibling data folder, so /x/bin gives
    ''' /x/data.
    ''' </summary>
    Private Shared ReadOnly BinDir As String = Path.GetDirectoryName(GetType(Form1).Assembly.Location)
    Private Shared ReadOnly DataDir As String = Path.GetFullPath(Path.Combine(BinDir, "../data"))
    ''' <summary>
    ''' Answers for message boxes, used in the order the boxes appear. A box with no answer queued
    ''' gets OK.
    ''' </summary>
    Private ReadOnly replies As New Queue(Of DialogResult)
    ''' <summary>
    ''' Actions for other dialogs, handed out in the order the dialogs appear.
    ''' </summary>
    Private ReadOnly steps As New Queue(Of Action(Of Form))
    ''' <summary>
    ''' The text of every message box shown, in order, so tests can check what was asked.
    ''' </summary>
    Private ReadOnly prompts As New List(Of String)
    ''' <summary>
    ''' Forms already handled, so that each dialog gets one reply or one step however many ticks see
    ''' it.
    ''' </summary>
    Private ReadOnly seen As New List(Of Form)
    ''' <summary>
    ''' A Forms timer ticks on the UI thread only while messages are pumped: in Pump, or inside the
    ''' modal loop of a dialog a click opened.
    ''' </summary>
    Private ReadOnly timer As New System.Windows.Forms.Timer With {.Interval = 50}
    Private main As Form1

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test starts from a data folder rebuilt
    ''' here.
    ''' </summary>
    Public Sub New()
        If Directory.Exists(DataDir) Then Directory.Delete(DataDir, True)
        For Each db In {"member", "mailSend", "mailNumber", "select"}
            Sql("mailSend/" & db & ".mdb", File.ReadAllText(Script(db)))
        Next
        ' With MailPeriod=30 the rows below give M1 its three rows: members 1 and 2; guest's
        ' number 7, dated by its 1-day-old row. Member 3 is disabled, member 4 has no address,
        ' old@ is 60 days back, and yamada is already a member.
        File.WriteAllText(DataDir & "/mailSend.ini", "[MAILSEND]" & vbCrLf & "SMTP=127.0.0.1" & vbCrLf & "From=shop@example.com" & vbCrLf & "MailPeriod=30")
        Sql("mailSend/member.mdb", "INSERT INTO MemberMaster (MemberCode, MemberName, Email, Disenabled) VALUES (1, '山田', 'yamada@example.com', 0), (2, '鈴木', 'suzuki@example.com', 0), (3, '退会', 'gone@example.com', 1), (4, '佐藤', NULL, 0);")
        Sql("mailSend/mailNumber.mdb", "INSERT INTO MailNumber ([E-mail], [Number], SendDay) VALUES ('guest@example.com', 7, datetime('now', 'localtime', '-1 day')), ('guest@example.com', 5, datetime('now', 'localtime', '-40 day')), ('old@example.com', 3, datetime('now', 'localtime', '-60 day')), ('yamada@example.com', 8, datetime('now', 'localtime'));")
        ' Paths the program opens relative to its working folder resolve against BinDir, whose
        ' ../data is DataDir.
        Environment.CurrentDirectory = BinDir
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
    End Sub

    ''' <summary>
    ''' The timer stops first, so no tick handles forms while main is closed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        If main IsNot Nothing Then main.Close() : main.Dispose()
    End Sub

    Private Shared Function Script(db As String) As String
        ' The schema scripts are found five folders above BinDir, under
        ' 002_MailSend/schema/data/mailSend.
        Return Path.GetFullPath(BinDir & "/../../../../../002_MailSend/schema/data/mailSend/" & db & ".mdb.sql")
    End Function

    ''' <summary>Runs SQL on a database under the data folder and gives back sqlite3's output.</summary>
    Private Shared Function Sql(db As String, text As String) As String
        Directory.CreateDirectory(Path.GetDirectoryName(DataDir & "/" & db))
        Dim p = Process.Start(New ProcessStartInfo("sqlite3", DataDir & "/" & db) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .StandardOutputEncoding = Encoding.UTF8})
        ' The SQL goes in as UTF-8 bytes written to the base stream, so the Japanese text is not
        ' re-encoded by the process's default input encoding. Closing stdin ends sqlite3's input
        ' and lets it exit.
        Dim bytes = Encoding.UTF8.GetBytes(text)
        p.StandardInput.BaseStream.Write(bytes, 0, bytes.Length)
        p.StandardInput.Close()
        Dim result = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return result
    End Function

    Private Sub Tick(sender As Object, e As EventArgs)
        ' Only the newest open form is looked at, since a dialog opened from another sits last in
        ' OpenForms.
        Dim f = Application.OpenForms(Application.OpenForms.Count - 1)
        If f Is main OrElse seen.Contains(f) Then Return
        seen.Add(f)
        ' Mono's MessageBox.Show builds a MessageBoxForm. Its private msgbox_text field holds the
        ' text, and setting DialogResult closes the box with that answer.
        If f.GetType().Name = "MessageBoxForm" Then
            prompts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
            f.DialogResult = If(replies.Count > 0, replies.Dequeue(), DialogResult.OK)
        ElseIf steps.Count > 0 Then
            ' BeginInvoke posts the step to run after this tick returns, on the UI thread, with
            ' the dialog passed in.
            f.BeginInvoke(steps.Dequeue(), f)
        Else
            f.Close()
        End If
    End Sub

    ''' <summary>
    ''' Looks up only the form's direct controls by name; a name that is not there gives Nothing,
    ''' and the cast keeps it Nothing.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls(name), T)
    End Function

    Private ReadOnly Property List As ListBox
        Get
            Return Ctl(Of ListBox)(main, "ListBox1")
        End Get
    End Property

    Private Sub Pump(Optional done As Func(Of Boolean) = Nothing)
        ' Without a condition this pumps for 0.3 s; with one, until it holds or 20 s pass. A
        ' timeout does not fail here; the asserts that follow do.
        Dim limit = DateTime.Now.AddSeconds(If(done Is Nothing, 0.3, 20))
        Do
            Application.DoEvents()
            Thread.Sleep(20)
        Loop Until DateTime.Now > limit OrElse (done IsNot Nothing AndAlso done())
    End Sub

    Private Sub Open()
        main = New Form1
        main.Show()
        ' The pump lets the form's start-up listing finish before tests read the list.
        Pump()
    End Sub

    ''' <summary>Clicks a button of the form as a user would; message boxes get the given replies.</summary>
    Private Sub Click(f As Form, button As String, ParamArray answers() As DialogResult)
        ' Answers are queued before the click, so the message boxes the click raises get them in
        ' order.
        For Each a In answers
            replies.Enqueue(a)
        Next
        Ctl(Of Button)(f, button).PerformClick()
        Pump()
    End Sub

    Private Shared Sub Raise(c As Control, name As String, e As EventArgs)
        ' Calls a protected On... method of Control by reflection, as the user's key press or
        ' double-click would.
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    <Fact>
    Sub M1_ListsActiveMembersThenRecentAddressesWithTheirLastDate()
        Open()
        ' The expected date is read back from the database rather than worked out, so the row's
        ' shown time matches what was stored.
        Dim day = CDate(Sql("mailSend/mailNumber.mdb", "SELECT Max(SendDay) FROM MailNumber WHERE [E-mail] = 'guest@example.com';").Trim())
        Assert.Equal(3, List.Items.Count)
        Assert.StartsWith("  |1|山田", CStr(List.Items(0)))
        Assert.StartsWith("  |2|鈴木", CStr(List.Items(1)))
        Assert.Matches("^  \|7 +\| +\|guest@example.com +\|" & Text.RegularExpressions.Regex.Escape(day.ToString("yyyy/MM/dd(ddd) HH:mm")) & "\|$", CStr(List.Items(2)))
        ' 3 rows in all: 2 members and 1 other address.
        Assert.Equal("/3(2,1)", Ctl(Of Label)(main, "Label1").Text)
    End Sub

    <Fact>
    Sub M2_FetchCopiesTheConfiguredDatabasesAndReloads()
        ' The shared databases are built from the same scripts. Only member 5 is added and the
        ' number table stays empty, so after fetching the list must hold 高橋 alone.
        Sql("share/member.mdb", File.ReadAllText(Script("member")) & "INSERT INTO MemberMaster (MemberCode, MemberName, Email, Disenabled) VALUES (5, '高橋', 'takahashi@example.com', 0);")
        Sql("share/mailNumber.mdb", File.ReadAllText(Script("mailNumber")))
        File.AppendAllText(DataDir & "/mailSend.ini", vbCrLf & "MemberMdb=" & DataDir & "/share/member.mdb" & vbCrLf & "NumberMdb=" & DataDir & "/share/mailNumber.mdb")
        Open()
        Click(main, "Button1", DialogResult.Yes)
        Assert.Equal(1, List.Items.Count)
        Assert.StartsWith("  |5|高橋", CStr(List.Items(0)))
    End Sub

    <Fact>
    Sub M3_SelectedMembersComeFromSelectMdbAndUnknownCodesAreSkipped()
        Open()
        Click(main, "Button2", DialogResult.Yes)
        ' An empty select.mdb gives an empty list.
        Assert.Equal(0, List.Items.Count)
        ' Code 99 belongs to no member and must be left out, so only member 2 is listed.
        Sql("mailSend/select.mdb", "INSERT INTO MemberCode (MemberCode) VALUES (2), (99);")
        Click(main, "Button2", DialogResult.Yes)
        Assert.Equal(1, List.Items.Count)
        Assert.StartsWith("  |2|鈴木", CStr(List.Items(0)))
    End Sub

    <Fact>
    Sub M4_SelectAllThenClear()
        Open()
        Click(main, "Button3")
        Assert.Equal(3, List.SelectedIndices.Count)
        ' While everything is selected, Button3 shows 選択解除, and a second click clears the
        ' selection.
        Assert.Equal("選択解除", Ctl(Of Button)(main, "Button3").Text)
        Click(main, "Button3")
        Assert.Equal(0, List.SelectedIndices.Count)
    End Sub

    <Fact>
    Sub M5_SendsToEachSelectedRowWithItsSalutationAndKeepsTheHistory()
        Dim smtp As New Receiver
        Try
            Open()
            Click(main, "Button3")
            Ctl(Of TextBox)(main, "TextBox1").Text = "お知らせ"
            Ctl(Of TextBox)(main, "TextBox2").Text = "本日特売です"
            Click(main, "Button5", DialogResult.Yes)
            ' The send runs on after the click returns, so the test waits until the three
            ' ToAddress rows are written.
            Pump(Function() Sql("mailSend/mailSend.mdb", "SELECT count(*) FROM ToAddress;").Trim() = "3")
            ' The first body line is the name plus 様 for a member, or the number plus 様 for a
            ' non-member address. An ordinal sort puts "7様" first.
            Assert.Equal({"7様", "山田様", "鈴木様"}, smtp.Bodies.Select(Function(b) b.Substring(0, b.IndexOf(vbCrLf))).OrderBy(Function(s) s, StringComparer.Ordinal))
            Assert.All(smtp.Bodies, Sub(b) Assert.EndsWith("本日特売です", b.TrimEnd()))
            Assert.All(List.Items.Cast(Of String), Sub(s) Assert.StartsWith("済|", s))
            Assert.Equal("1|お知らせ|本日特売です", Sql("mailSend/mailSend.mdb", "SELECT CAST(MailNumber AS INT), Subject, Body1 FROM MailSend;").Trim())
            Assert.Equal("1|1|山田|yamada@example.com|済|1" & vbLf & "1|2|鈴木|suzuki@example.com|済|2" & vbLf & "1|7||guest@example.com|済|3",
                         Sql("mailSend/mailSend.mdb", "SELECT CAST(MailNumber AS INT), CAST(MemberCode AS INT), MemberName, Email, CheckState, Idx FROM ToAddress ORDER BY Idx;").Trim())
            ' A second send to the same rows replaces their one-character status.
            Click(main, "Button5", DialogResult.Yes)
            ' A second send adds three more rows, making 6, and each list row still starts with 済.
            Pump(Function() Sql("mailSend/mailSend.mdb", "SELECT count(*) FROM ToAddress;").Trim() = "6")
            Assert.All(List.Items.Cast(Of String), Sub(s) Assert.StartsWith("済|", s))
        Finally
            smtp.Stop()
        End Try
    End Sub

    <Fact>
    Sub M10_EmptySmtpIsRefusedUntilForm4SavesOneAndTheNextSendUsesIt()
        ' The settings file now has no SMTP entry, so the first send must be refused with a
        ' prompt.
        File.WriteAllText(DataDir & "/mailSend.ini", "[MAILSEND]" & vbCrLf & "From=shop@example.com")
        Dim smtp As New Receiver
        Try
            Open()
            List.SetSelected(0, True)
            Click(main, "Button5", DialogResult.Yes)
            Assert.Equal("SMTPサーバを設定してください", prompts.Last())
            Dim shown As String = Nothing
            ' This step gets the dialog Button4 opens. It reads the sender it shows, sets the
            ' server and the password "abc", and saves with Button1, answering its box with Yes.
            steps.Enqueue(Sub(f)
                              shown = Ctl(Of TextBox)(f, "TextBox3").Text
                              Ctl(Of TextBox)(f, "TextBox2").Text = "127.0.0.1"
                              Ctl(Of TextBox)(f, "TextBox6").Text = "abc"
                              replies.Enqueue(DialogResult.Yes)
                              Ctl(Of Button)(f, "Button1").PerformClick()
                          End Sub)
            Click(main, "Button4")
            Assert.Equal("shop@example.com", shown)
            Dim ini = File.ReadAllText(DataDir & "/mailSend.ini")
            Assert.Contains("SMTP=127.0.0.1", ini)
            ' YWJj is "abc" in Base64, as entered in the step above.
            Assert.Contains("Password=YWJj", ini)
            Click(main, "Button5", DialogResult.Yes)
            Pump(Function() smtp.Bodies.Count = 1)
            Assert.StartsWith("山田様", smtp.Bodies.Single())
        Finally
            smtp.Stop()
        End Try
    End Sub

    <Fact>
    Sub LoginIsNotSentToAServerWithoutStartTls()
        File.AppendAllText(DataDir & "/mailSend.ini", vbCrLf & "UserName=shop" & vbCrLf & "Password=YWJj")
        ' This receiver offers AUTH LOGIN and answers STARTTLS with 454. The row must end up
        ' marked 失, with no AUTH command sent.
        Dim smtp As New Receiver(True)
        Try
            Open()
            List.SetSelected(0, True)
            Click(main, "Button5", DialogResult.Yes)
            Pump(Function() CStr(List.Items(0)).StartsWith("失"))
            Assert.StartsWith("失|", CStr(List.Items(0)))
            Assert.DoesNotContain(smtp.Lines, Function(l) l.StartsWith("AUTH"))
        Finally
            smtp.Stop()
        End Try
    End Sub

    <Fact>
    Sub LongTextIsAskedAboutAndTheBodyIsKeptIn250BytePieces()
        Dim smtp As New Receiver
        Try
            Open()
            List.SetSelected(1, True)
            ' 126 × 件 is 252 Shift_JIS bytes, two over the 250 named in the prompt. No MailSend
            ' row may be written.
            Ctl(Of TextBox)(main, "TextBox1").Text = New String("件"c, 126)
            Click(main, "Button5", DialogResult.Yes, DialogResult.Yes)
            Assert.StartsWith("件名は250バイト以内にしてください", prompts.Last())
            Assert.Equal("0", Sql("mailSend/mailSend.mdb", "SELECT count(*) FROM MailSend;").Trim())
            ' 1 + 2 × 700 bytes: byte 250 falls inside a two-byte character, so the first piece takes 251.
            Dim body = "a" & New String("あ"c, 700)
            Ctl(Of TextBox)(main, "TextBox1").Text = "件名"
            Ctl(Of TextBox)(main, "TextBox2").Text = body
            Click(main, "Button5", DialogResult.Yes, DialogResult.No)
            Pump(Function() smtp.Bodies.Count = 1)
            ' In line mode sqlite3 prints each column as "Body1 = text", so each piece is the text
            ' after "= ".
            Dim pieces = Sql("mailSend/mailSend.mdb", ".mode line" & vbLf & "SELECT Body1, Body2, Body3, Body4, Body5 FROM MailSend;").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) l.Substring(l.IndexOf("= ") + 2)).ToArray()
            Assert.Equal(body, String.Concat(pieces))
            ' 1 + 1400 = 1401 bytes: 251 + 250 + 250 + 250 = 1001, leaving 400 for Body5.
            Assert.Equal({251, 250, 250, 250, 400}, pieces.Select(Function(p) Encoding.GetEncoding("Shift_JIS").GetByteCount(p)))
            Assert.EndsWith(body, smtp.Bodies.Single().TrimEnd())
        Finally
            smtp.Stop()
        End Try
    End Sub

    <Fact>
    Sub M6_HistoryListsTheMailAndTogglesTheReturnedMark()
        Sql("mailSend/mailSend.mdb", "INSERT INTO MailSend (MailNumber, SendDateTime, Subject, Body1) VALUES (1, datetime('now', 'localtime'), 'お知らせ', '本文');" &
            "INSERT INTO ToAddress (MailNumber, MemberCode, MemberName, Email, CheckState, Idx) VALUES (1, 2, '鈴木', 'suzuki@example.com', '済', 1);")
        Open()
        Dim history As String = Nothing, marked As String = Nothing
        ' Steps go out in the order dialogs appear: this one to the dialog Button7 opens, the next
        ' to the next new dialog.
        steps.Enqueue(Sub(f)
                          Dim lb = Ctl(Of ListBox)(f, "ListBox1")
                          history = CStr(lb.Items(0))
                          lb.SelectedIndex = 0
                          Ctl(Of Button)(f, "Button1").PerformClick()
                          f.Close()
                      End Sub)
        steps.Enqueue(Sub(f)
                          Dim lb = Ctl(Of ListBox)(f, "ListBox1")
                          lb.SelectedIndex = 0
                          replies.Enqueue(DialogResult.Yes)
                          ' A double-click on the selected row, answered Yes, is expected to set
                          ' the EM mark both in the list and in ToAddress.
                          Raise(lb, "OnDoubleClick", EventArgs.Empty)
                          marked = CStr(lb.Items(0))
                          f.Close()
                      End Sub)
        Click(main, "Button7")
        ' The mail number is shown padded to eight digits.
        Assert.StartsWith("00000001|", history)
        Assert.StartsWith("EM|済|2", marked)
        Assert.Equal("EM", Sql("mailSend/mailSend.mdb", "SELECT ErrorMail FROM ToAddress;").Trim())
    End Sub

    <Fact>
    Sub M7_TemplateIsSavedAndCalledBack()
        Open()
        Ctl(Of TextBox)(main, "TextBox1").Text = "定例のお知らせ"
        Ctl(Of TextBox)(main, "TextBox2").Text = "一行目" & vbCrLf & "二行目"
        Click(main, "Button9", DialogResult.Yes)
        ' The template is written to the settings file and read here as Shift_JIS.
        Assert.Contains("SubjectSample=定例のお知らせ", File.ReadAllText(DataDir & "/mailSend.ini", Encoding.GetEncoding("shift_jis")))
        Ctl(Of TextBox)(main, "TextBox1").Text = ""
        Ctl(Of TextBox)(main, "TextBox2").Text = ""
        Click(main, "Button8", DialogResult.Yes)
        ' Button8 loads the template back, line break included.
        Assert.Equal("定例のお知らせ", Ctl(Of TextBox)(main, "TextBox1").Text)
        Assert.Equal("一行目" & vbCrLf & "二行目", Ctl(Of TextBox)(main, "TextBox2").Text)
    End Sub

    <Fact>
    Sub M8_ByteCountsAreShownInShiftJis()
        Open()
        Ctl(Of TextBox)(main, "TextBox1").Text = "お知らせA"
        Ctl(Of TextBox)(main, "TextBox2").Text = "本文"
        Click(main, "Button10")
        ' お知らせA is 4 × 2 + 1 = 9 Shift_JIS bytes, and 本文 is 2 × 2 = 4.
        Assert.StartsWith("件名バイト数：9バイト" & vbCrLf & "本文バイト数：4バイト", prompts.Single())
    End Sub

    <Fact>
    Sub M9_CtrlCCopiesTheSelectedRows()
        Open()
        List.SetSelected(1, True)
        Raise(List, "OnKeyUp", New KeyEventArgs(Keys.Control Or Keys.C))
        ' Ctrl+C copies each selected row followed by a CRLF.
        Assert.Equal(CStr(List.Items(1)) & vbCrLf, Clipboard.GetText())
    End Sub

    <Fact>
    Sub M11_MemoIsKeptInTheMailSendDataFolder()
        Open()
        steps.Enqueue(Sub(f)
                          Ctl(Of TextBox)(f, "TextBox1").Text = "次回は月末"
                          replies.Enqueue(DialogResult.Yes)
                          Ctl(Of Button)(f, "Button1").PerformClick()
                      End Sub)
        Click(main, "Button11")
        ' The memo typed in the dialog is saved as Shift_JIS in DataDir/mailSend/memo.txt.
        Assert.Equal("次回は月末", File.ReadAllText(DataDir & "/mailSend/memo.txt", Encoding.GetEncoding("shift_jis")))
    End Sub

    ''' <summary>A minimal SMTP receiver on 127.0.0.1:2525 that keeps the decoded body of each mail and
    ''' every command line; it offers AUTH LOGIN if asked to, and never STARTTLS.</summary>
    Private Class Receiver
        ''' <summary>
        ''' Filled on the serving thread, which locks each list while it adds to it.
        ''' </summary>
        Public ReadOnly Bodies As New List(Of String)
        Public ReadOnly Lines As New List(Of String)
        ''' <summary>
        ''' The port is fixed, so a test must stop its receiver, as each does in Finally, before the
        ''' next one can listen.
        ''' </summary>
        Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 2525)
        Private ReadOnly auth As Boolean

        Public Sub New(Optional auth As Boolean = False)
            Me.auth = auth
            listener.Start()
            ' A background thread does not keep the test process alive.
            Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
            t.Start()
        End Sub

        Public Sub [Stop]()
            ' Stopping the listener makes the blocked AcceptTcpClient throw. Serve catches that
            ' and the thread ends.
            listener.Stop()
        End Sub

        Private Sub Serve()
            Try
                Do
                    ' Clients are served one at a time, each greeted with 220.
                    Using client = listener.AcceptTcpClient(), stream = client.GetStream(), r As New StreamReader(stream), w As New StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}
                        w.WriteLine("220 test")
                        Dim data As StringBuilder = Nothing
                        Dim line = r.ReadLine()
                        Do Until line Is Nothing OrElse line.StartsWith("QUIT")
                            If data Is Nothing Then
                                SyncLock Lines
                                    Lines.Add(line)
                                End SyncLock
                                ' With auth on, EHLO gets the AUTH LOGIN continuation line before
                                ' the usual final 250.
                                If auth AndAlso line.StartsWith("EHLO") Then w.WriteLine("250-AUTH LOGIN")
                                If line.StartsWith("STARTTLS") Then
                                    w.WriteLine("454 no TLS")
                                ElseIf line.StartsWith("DATA") Then
                                    ' DATA switches to collecting the mail until a line holding
                                    ' only "." ends it.
                                    data = New StringBuilder : w.WriteLine("354 go")
                                Else
                                    w.WriteLine("250 ok")
                                End If
                            ElseIf line = "." Then
                                SyncLock Bodies
                                    Bodies.Add(Decode(data.ToString()))
                                End SyncLock
                                data = Nothing
                                w.WriteLine("250 ok")
                            Else
                                ' Mail lines are joined with LF, which Decode relies on to find
                                ' the blank line ending the headers.
                                data.Append(line).Append(vbLf)
                            End If
                            line = r.ReadLine()
                        Loop
                        ' QUIT, or a closed connection, ends the session.
                        w.WriteLine("221 bye")
                    End Using
                Loop
            Catch ex As Exception
            End Try
        End Sub

        Private Shared Function Decode(mail As String) As String
            ' The head runs up to the first blank line, and the body starts after the two LFs.
            Dim head = mail.Substring(0, mail.IndexOf(vbLf & vbLf))
            Dim body = mail.Substring(head.Length + 2)
            ' The charset is taken from the first charset= parameter in the head, with or without
            ' quotes.
            Dim charset = Encoding.GetEncoding(Text.RegularExpressions.Regex.Match(head, "charset=""?([\w-]+)").Groups(1).Value)
            ' A base64 body has its line breaks removed, then is decoded in that charset. Any
            ' other body is returned as received.
            If head.Contains("base64") Then Return charset.GetString(Convert.FromBase64String(body.Replace(vbLf, "")))
            Return body
        End Function
    End Class
End Class
