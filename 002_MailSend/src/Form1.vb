' Builds a mailing list from Access databases, sends one plain-text mail to each selected entry
' with SmtpClient.SendAsync, and writes each batch and its recipients back to the database.
' LoadMembers or LoadSelectedMembers fill ListBox1 and the user array together, so that an index
' means the same recipient in both. send marks the selected entries and cuts the body into five
' Shift_JIS chunks. On the first queued message it stores a MailSend row, then starts one
' asynchronous send per recipient. Each completion runs sc_SendCompleted, which updates that
' entry's status and counts it. Once send's loop has ended and every completion is in, FinishBatch
' calls SaveHistory to write the ToAddress rows. The counters sendingNumber, sendLength,
' sendCompletedLength and sendFlag are shared by send, the handler, sendCancel and Form_Closed,
' and the batch-ending checks run under syncObject.
Imports System.Runtime.InteropServices

Imports System.Data.OleDb
Imports System.Text
Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports System.ComponentModel
Imports System.Net.NetworkInformation

''' <summary>
''' The form holds all batch state in its fields, so only one batch can be in flight at a time; the
''' send button stays disabled until FinishBatch turns it back on.
''' </summary>
Public Class Form1

    '起動操作1
    Private appPath As String = ""

    '送信開始操作
    '送信番号
    Private sendingNumber As Double = 0
    ''' <summary>
    ''' Count of messages handed to SendAsync in the current batch, compared against
    ''' sendCompletedLength to tell when the batch is over.
    ''' </summary>
    Private sendLength As Integer = 0
    ''' <summary>
    ''' Count of SendCompleted events handled for the current batch; it rises by one per event
    ''' whatever the outcome.
    ''' </summary>
    Private sendCompletedLength As Integer = 0
    ''' <summary>
    ''' Batch phase: 0 idle after load, 1 while send's loop runs, 2 once the loop has queued
    ''' everything, 3 after FinishBatch. Button5_Click restores the buttons itself unless this is 2
    ''' with messages queued.
    ''' </summary>
    Private sendFlag As Integer = 0

    ''' <summary>
    ''' Relative database paths. The OleDb connections resolve them against the current directory,
    ''' while GetNew copies files under the application folder, so the reads see the copies when
    ''' those two folders are the same.
    ''' </summary>
    Private memberPath As String = ".\..\data\mailSend\member.mdb"
    Private mailSendPath As String = ".\..\data\mailSend\mailSend.mdb"
    Private mailNumberPath As String = ".\..\data\mailSend\mailNumber.mdb"
    Private selectedMemberPath As String = ".\..\data\mailSend\select.mdb"

    '構造体に調整
    Private user() As Mail

    ''' <summary>
    ''' Per-recipient send data: sc and msg are created in send and disposed in sc_SendCompleted.
    ''' check holds the status shown at the front of the list line: two spaces unselected, 送 queued,
    ''' 済 sent, 失 failed, 消 cancelled, E0 to E3 setup failures.
    ''' </summary>
    Private Structure Mail
        Dim sc As System.Net.Mail.SmtpClient
        Dim msg As System.Net.Mail.MailMessage
        Public code As String
        Public name As String
        ''' <summary>
        ''' Recipient address; for lines that come from the MailNumber table it is the only real
        ''' contact data, since code then holds a padded number.
        ''' </summary>
        Public mail As String
        Public check As String
    End Structure

    ''' <summary>
    ''' Adapters and datasets are rebuilt by each load. _mailSendDataSet carries both the MailSend
    ''' and ToAddress tables, and send, SaveHistory and Form2 all work on that one instance.
    ''' </summary>
    Dim _memberDataAdapter As OleDbDataAdapter = Nothing
    Dim _memberDataSet As DataSet = Nothing
    Dim _mailSendDataAdapter As OleDbDataAdapter = Nothing
    Dim _mailAddressAdapter As OleDbDataAdapter = Nothing
    Dim _mailSendDataSet As DataSet = Nothing
    Dim _mailNumberDataAdapter As OleDbDataAdapter = Nothing
    Dim _mailNumberDataSet As DataSet = Nothing
    Dim _selectedMemberDataAdapter As OleDbDataAdapter = Nothing
    Dim _selectedMemberDataSet As DataSet = Nothing

    '起動操作2
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Kept for the completion handler, which builds the error-log path from the application
        ' folder rather than the current directory.
        appPath = My.Application.Info.DirectoryPath
        ''設定項目の読込み
        Config.GetConfig("", ".\..\data\mailSend.ini")

        ''登録会員の読込
        LoadMembers()

        '本文入力制定
        TextBox2.Text = vbCrLf & "メール配信解除は店頭にてお申し付けください" & vbCrLf & "--------------" & vbCrLf & "株式会社サンプル商店"
        ' Idle state, so the first Button5 click starts from a clean phase.
        sendFlag = 0
    End Sub

    '閉じた際の操作
    Private Sub Form_Closed(ByVal sender As System.Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Cancels every entry still marked 送, so in-flight sends end as 消 instead of being cut off
        ' silently.
        sendCancel()
        '送信中
        If sendingNumber > 0 AndAlso sendLength > sendCompletedLength Then
            ' History can only be written when LoadMembers managed to fill the MailSend dataset.
            If _mailSendDataSet IsNot Nothing Then
                '約3秒待ち
                For i As Integer = 1 To 30
                    ' Pumps messages for about three seconds so the cancellation completions
                    ' queued by sendCancel can reach sc_SendCompleted before the check below.
                    Application.DoEvents() : Threading.Thread.Sleep(100)
                Next
                Application.DoEvents()
                ' Taken so this check cannot interleave with a completion that is finishing the
                ' batch at the same moment.
                SyncLock syncObject
                    ' Rechecked after the wait: if the last completion arrived meanwhile,
                    ' FinishBatch has already saved the history, and saving again would add the
                    ' rows twice. Entries still marked 送 are stored with that status.
                    If sendingNumber > 0 AndAlso sendLength > sendCompletedLength Then
                        SaveHistory()
                    End If
                End SyncLock
            End If
        End If
    End Sub

    Private Sub Button0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button0.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Toggles all working buttons together; Button0 (close) and Button11 are never touched, so the
    ''' form can still be closed while a load runs.
    ''' </summary>
    Private Sub SetButton(ByVal val As Boolean)
        Button1.Enabled = val
        Button2.Enabled = val
        Button3.Enabled = val
        Button4.Enabled = val
        Button5.Enabled = val
        Button6.Enabled = val
        Button7.Enabled = val
        Button8.Enabled = val
        Button9.Enabled = val
        Button10.Enabled = val
    End Sub

    '最新アドレス呼び出し
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '呼出し
        If MsgBox("取得しますか？", vbYesNoCancel) = vbYes Then
            ' Buttons are off while GetNew copies the remote databases and reloads, which blocks
            ' the UI thread.
            SetButton(False)
            ' The reload empties the list, so the toggle is reset to its select-all caption to
            ' match the fresh, unselected list.
            Button3.Text = "全選択" : GetNew() : SetButton(True)
        End If
    End Sub

    '選択会員呼び出し
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If MsgBox("取得しますか？", vbYesNoCancel) = vbYes Then
            SetButton(False)
            Button3.Text = "全選択"

            ' Removes one pending WM_PAINT message and dispatches it, so the disabled buttons are
            ' drawn before the blocking load starts.
            Dim m As New MSG()
            If PeekMessage(m, 0, WM_PAINT, WM_PAINT, PeekMsgOption.PM_REMOVE) Then
                DispatchMessage(m)
            End If

            ' Replaces the list with the members named in select.mdb; this needs _memberDataSet
            ' from a previous LoadMembers.
            LoadSelectedMembers()
            SetButton(True)
        End If
    End Sub

    '全選択
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Disabled while every line is being selected, so a second click cannot start a clear in
        ' the middle of the loop.
        Button3.Enabled = False
        If Button3.Text = "全選択" Then
            '全選択
            If ListBox1.Items.Count > 0 Then
                ' Selects each line one by one; the caption flip below makes the next click clear
                ' the selection instead.
                For j As Integer = 0 To ListBox1.Items.Count - 1
                    ListBox1.SetSelected(j, True)
                Next
            End If
            Button3.Text = "選択解除"
        Else
            '選択解除
            ListBox1.ClearSelected()
            Button3.Text = "全選択"
        End If
        Button3.Enabled = True
    End Sub

    '設定
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Settings are edited in a modal dialog; the Config values it changes are read again at
        ' the next send.
        Dim fm As New Form4
        fm.ShowDialog(Me)
    End Sub

    '送信
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If MsgBox("送信しますか？", vbYesNoCancel) = vbYes Then
            ' While a send is being set up, only cancel stays usable, and the two reload buttons
            ' are locked because a reload would replace user under the running batch.
            Button5.Enabled = False
            Button6.Enabled = True
            Button1.Enabled = False : Button2.Enabled = False
            '送信
            If Config.SMTP.Length > 0 Then
                ' A sender address is needed, because send builds every From address from
                ' Config.FromAddress.
                If Config.FromAddress.Length > 0 Then
                    ' Only tells whether any network interface is up; an unreachable SMTP server
                    ' is reported later through each send's completion.
                    If NetworkInterface.GetIsNetworkAvailable() Then
                        ' Returns after queuing the messages; the sends themselves finish later,
                        ' in sc_SendCompleted.
                        send()
                    Else
                        MsgBox("ネットワーク接続を確認してください")
                    End If
                Else
                    MsgBox("メールアドレスを設定してください")
                End If
            Else
                MsgBox("SMTPサーバを設定してください")
            End If
            '送信が始まらなかった場合はボタンを戻す
            If sendFlag <> 2 OrElse sendLength = 0 Then
                ' Restores the buttons when no batch is left running: after a failed precondition,
                ' when nothing was selected, when the user stopped at the length dialog, or when
                ' FinishBatch already ran inside send (sendFlag is then 3).
                Button5.Enabled = True
                Button6.Enabled = False
                Button1.Enabled = True : Button2.Enabled = True
            End If
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        '送信取消
        sendCancel()
    End Sub

    '送信履歴
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        '呼出し
        Dim fm As New Form2
        ' Form2 gets the same dataset and ToAddress adapter that send and SaveHistory use, so it
        ' shows history from memory as of the last save.
        fm.PutData(_mailSendDataSet, _mailAddressAdapter)
        fm.ShowDialog(Me)
    End Sub

    '雛形呼出し
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        '呼出し
        If MsgBox("呼出しますか？", vbYesNoCancel) = vbYes Then
            ' Replaces both boxes with the stored templates, discarding whatever was typed.
            TextBox1.Text = Config.SubjectSample
            TextBox2.Text = Config.BodySample
        End If
    End Sub

    '雛形登録
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        '登録
        If MsgBox("登録しますか？", vbYesNoCancel) = vbYes Then
            ' The subject template is stored before the body; if storing the body throws, the
            ' subject change has already been applied.
            Config.SubjectSample = TextBox1.Text
            Try
                ' Only the body assignment is wrapped, so an error raised while storing it is
                ' shown instead of ending the handler.
                Config.BodySample = TextBox2.Text
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    '文字数確認
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' Preview that cuts the body the same way send does and shows the byte counts, so the
        ' operator can check the text before sending it.
        Dim b1 As String = TextBox2.Text
        Dim b2 As String = ""
        Dim b3 As String = ""
        Dim b4 As String = ""
        Dim b5 As String = ""
        Dim str As String
        Dim bt As System.Text.Encoding
        ' Byte counts use Shift_JIS, the same encoding send uses for its limits.
        str = b1 : bt = System.Text.Encoding.GetEncoding("Shift_JIS")
        ' 制限バイト数で切り出す
        If 250 < bt.GetByteCount(str) Then
            ' Takes the first 250 bytes. If that piece re-encodes to more than 250 bytes, the cut
            ' is moved to byte 251 and the remainder starts there.
            b1 = bt.GetString(bt.GetBytes(str), 0, 250)
            If 250 < bt.GetByteCount(b1) Then
                ' With the 251-byte cut, the next chunk starts at byte 251, so no byte is taken
                ' twice. Each further level repeats this on the remainder.
                b1 = bt.GetString(bt.GetBytes(str), 0, 251)
                b2 = bt.GetString(bt.GetBytes(str), 251, _
                    bt.GetByteCount(str) - 251)
            Else
                b2 = bt.GetString(bt.GetBytes(str), 250, _
                    bt.GetByteCount(str) - 250)
            End If
            ' The remainder is cut again in the same way, up to five chunks. A 600-byte ASCII body
            ' gives chunks of 250, 250 and 100 bytes. For a 1300-byte body, the last chunk keeps
            ' all 300 remaining bytes, because nothing cuts after the fifth.
            str = b2
            If 250 < bt.GetByteCount(str) Then
                b2 = bt.GetString(bt.GetBytes(str), 0, 250)
                If 250 < bt.GetByteCount(b2) Then
                    b2 = bt.GetString(bt.GetBytes(str), 0, 251)
                    b3 = bt.GetString(bt.GetBytes(str), 251, _
                        bt.GetByteCount(str) - 251)
                Else
                    b3 = bt.GetString(bt.GetBytes(str), 250, _
                        bt.GetByteCount(str) - 250)
                End If
                str = b3
                If 250 < bt.GetByteCount(str) Then
                    b3 = bt.GetString(bt.GetBytes(str), 0, 250)
                    If 250 < bt.GetByteCount(b3) Then
                        b3 = bt.GetString(bt.GetBytes(str), 0, 251)
                        b4 = bt.GetString(bt.GetBytes(str), 251, _
                            bt.GetByteCount(str) - 251)
                    Else
                        b4 = bt.GetString(bt.GetBytes(str), 250, _
                            bt.GetByteCount(str) - 250)
                    End If
                    str = b4
                    If 250 < bt.GetByteCount(str) Then
                        b4 = bt.GetString(bt.GetBytes(str), 0, 250)
                        If 250 < bt.GetByteCount(b4) Then
                            b4 = bt.GetString(bt.GetBytes(str), 0, 251)
                            b5 = bt.GetString(bt.GetBytes(str), 251, _
                                bt.GetByteCount(str) - 251)
                        Else
                            b5 = bt.GetString(bt.GetBytes(str), 250, _
                                bt.GetByteCount(str) - 250)
                        End If
                    End If
                End If
            End If
        End If
        ' Shows the subject and body byte counts together with the chunks joined back into one
        ' text, so any change made by the cutting is visible.
        MsgBox("件名バイト数：" & System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(TextBox1.Text) & "バイト" & vbCrLf & "本文バイト数：" & System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(TextBox2.Text) & "バイト" & vbCrLf & vbCrLf & b1 & b2 & b3 & b4 & b5)
    End Sub

    '最新のデータベース取得
    Private Function GetNew() As Integer
        ' Copies the number database first and then the member database, each overwriting the
        ' local copy. The Finally block reloads the list in every case, so the list always
        ' reflects whatever local files exist afterwards.
        Try
            '最新のアドレス取得
            'ネットワーク通信状態
            Dim m As New MSG()
            If PeekMessage(m, 0, WM_PAINT, WM_PAINT, PeekMsgOption.PM_REMOVE) Then
                DispatchMessage(m)
            End If

            ' Each missing source file gets the same network message, because the configured paths
            ' are expected to lie on a network share.
            If NetworkInterface.GetIsNetworkAvailable() Then
                If My.Computer.FileSystem.FileExists(Config.NumberMdb) Then
                    ' The copy is overwritten in place, so no OleDb connection may still hold the
                    ' file; LoadMembers closes its connection in its own Finally.
                    System.IO.File.Copy(Config.NumberMdb, My.Application.Info.DirectoryPath & "\" & mailNumberPath, True)
                    If My.Computer.FileSystem.FileExists(Config.MemberMdb) Then
                        System.IO.File.Copy(Config.MemberMdb, My.Application.Info.DirectoryPath & "\" & memberPath, True)
                    Else
                        MsgBox("ネットワーク接続を確認してください")
                    End If
                Else
                    MsgBox("ネットワーク接続を確認してください")
                End If
            Else
                MsgBox("ネットワーク接続を確認してください")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            LoadMembers()
        End Try
    End Function

    '登録会員の読込
    Private Function LoadMembers() As Integer
        ' Result code: -1 before the query, 0 once both databases were read, 2 when any step
        ' threw.
        Dim errstate As Integer = -1
        Dim con1 As System.Data.OleDb.OleDbConnection = Nothing
        ' Clears both the array and the list first, so a failed load leaves an empty list rather
        ' than one out of step with user.
        user = Nothing
        ListBox1.Items.Clear()

        Try
            Dim totalCount As Integer = 0
            Dim userCount As Integer = 0

            Try
                ' Fill opens and closes the connection itself, so no explicit Open is needed for
                ' any of the three reads.
                con1 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=DB_PASSWORD;Data Source=" & memberPath)
                Dim data1 As DataRow()
                Dim i As Integer
                Dim mail As String = ""
                Dim code As String = ""
                Dim name As String = ""
                Dim day As DateTime = Nothing
                Dim number As Double = 0

                ' All of MemberMaster is kept in memory; LoadSelectedMembers and the duplicate
                ' check further down query this copy, not the file.
                _memberDataAdapter = New System.Data.OleDb.OleDbDataAdapter("SELECT * FROM MemberMaster", con1)
                _memberDataSet = New DataSet
                _memberDataAdapter.Fill(_memberDataSet, "MemberMaster")

                con1 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=DB_PASSWORD;Data Source=" & mailSendPath)

                ' Both tables go into one dataset so that SaveHistory and Form2 can use the
                ' ToAddress table next to MailSend.
                _mailSendDataAdapter = New OleDbDataAdapter("SELECT * FROM MailSend", con1)
                _mailAddressAdapter = New OleDbDataAdapter("SELECT * FROM ToAddress", con1)
                _mailSendDataSet = New DataSet
                _mailSendDataAdapter.Fill(_mailSendDataSet, "MailSend")
                _mailAddressAdapter.Fill(_mailSendDataSet, "ToAddress")

                If _memberDataSet IsNot Nothing AndAlso _memberDataAdapter IsNot Nothing Then
                    ' Keeps members with a non-empty address whose Disenabled flag is False,
                    ' sorted by member code, so the list order follows the codes.
                    data1 = _memberDataSet.Tables("MemberMaster").Select("Email IS NOT NULL AND Email<>'' AND [Disenabled]=False", "MemberCode ASC")

                    If data1 IsNot Nothing AndAlso data1.Length > 0 Then
                        Label1.Text = "" : ListBox1.Items.Clear() : Me.Refresh()
                        mail = "" : name = "" : code = "" : day = Nothing : number = 0.0
                        ' Each kept row adds one list line and one user entry, which keeps the two
                        ' indexes in step.
                        For i = 0 To data1.Length - 1
                            If Not data1(i).Item("Email") Is System.DBNull.Value Then
                                mail = data1(i).Item("Email")

                                If Not data1(i).Item("MemberCode") Is System.DBNull.Value Then
                                    code = data1(i).Item("MemberCode")

                                    If Not data1(i).Item("MemberName") Is System.DBNull.Value Then
                                        name = data1(i).Item("MemberName")
                                    Else
                                        name = ""
                                    End If

                                    ' The date shown is the first present of MailNumberDay,
                                    ' ModifyDateTime and AcceptDateTime; with none of them, the
                                    ' column is left empty.
                                    If Not data1(i).Item("MailNumberDay") Is System.DBNull.Value Then
                                        day = data1(i).Item("MailNumberDay")
                                    ElseIf Not data1(i).Item("ModifyDateTime") Is System.DBNull.Value Then
                                        day = data1(i).Item("ModifyDateTime")
                                    ElseIf Not data1(i).Item("AcceptDateTime") Is System.DBNull.Value Then
                                        day = data1(i).Item("AcceptDateTime")
                                    Else
                                        day = Nothing
                                    End If

                                    number = 0
                                    ' A MailNumber that does not parse leaves number at 0, and the
                                    ' last column then shows a single space.
                                    If Not data1(i).Item("MailNumber") Is System.DBNull.Value Then
                                        Double.TryParse(data1(i).Item("MailNumber").ToString(), number)
                                    End If

                                    ' Line layout is two status characters, then code, name padded
                                    ' to 20 bytes, address padded to 38 bytes, date and number,
                                    ' separated by |. The Shift_JIS padding keeps the columns
                                    ' lined up in a fixed-width font.
                                    ListBox1.Items.Add("  |" & code & "|" & PadRight(name, 20) & "|" & PadRight(mail, 38) & "|" & IIf(Not day = Nothing, day.ToString("yyyy/MM/dd(ddd) HH:mm"), "") & "|" & IIf(Not number = 0, number.ToString, " "))

                                    ' The array grows by one per entry: the first entry gives
                                    ' length 1, and each later ReDim Preserve adds one slot at the
                                    ' end, which is then filled.
                                    If user Is Nothing OrElse user.Length = 0 Then
                                        ReDim user(0)
                                    Else
                                        ReDim Preserve user(user.Length)
                                    End If
                                    user(user.Length - 1).check = "  "
                                    user(user.Length - 1).code = code
                                    user(user.Length - 1).name = name
                                    user(user.Length - 1).mail = mail

                                    ' Counts member lines for the label; addresses added from the
                                    ' MailNumber table are counted separately in userCount.
                                    totalCount += 1
                                End If
                            End If
                        Next
                    End If

                    ' Third connection, to the number database, which records addresses and the
                    ' numbers and days they were sent.
                    con1 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=DB_PASSWORD;Data Source=" & mailNumberPath)

                    ' Groups by address, so each address appears once with its highest number and
                    ' its latest send day.
                    _mailNumberDataAdapter = New OleDbDataAdapter("SELECT [E-mail], Max([Number]) As [MaxNumber], Max([SendDay]) As [MaxSendDay] FROM MailNumber GROUP BY [E-mail]", con1)
                    _mailNumberDataSet = New DataSet
                    _mailNumberDataAdapter.Fill(_mailNumberDataSet, "MailNumber")

                    If _mailNumberDataSet IsNot Nothing AndAlso _mailNumberDataAdapter IsNot Nothing Then
                        Dim dat1 As DataRow()
                        Dim k As Integer
                        Dim mail1 As String = ""
                        Dim name1 As String = ""
                        Dim num1 As String = ""
                        Dim day1 As DateTime = Nothing

                        ' Keeps addresses last sent to after today minus Config.MailPeriod days,
                        ' lowest number first. With MailPeriod 30, an address last sent to 10 days
                        ' ago stays and one last sent to 40 days ago is dropped.
                        dat1 = _mailNumberDataSet.Tables("MailNumber").Select("MaxSendDay>'" & Now.Date.AddDays(-Config.MailPeriod) & "'", "MaxNumber ASC")
                        If dat1 IsNot Nothing AndAlso dat1.Length > 0 Then
                            mail1 = "" : num1 = "" : name1 = "" : day1 = Nothing
                            For k = 0 To dat1.Length - 1
                                If Not dat1(k).Item("E-mail") Is System.DBNull.Value Then
                                    mail1 = dat1(k).Item("E-mail")

                                    '登録会員にあるか？
                                    Dim da1 As DataRow() = _memberDataSet.Tables("MemberMaster").Select("Email='" & mail1.Replace("'", "''") & "' AND [Disenabled]=False")
                                    ' Adds the address only when no active member already owns it,
                                    ' so the same address is not listed twice.
                                    If da1 Is Nothing OrElse da1.Length = 0 Then
                                        If Not dat1(k).Item("MaxNumber") Is System.DBNull.Value Then
                                            ' The padded highest number takes the place of a
                                            ' member code; send later greets such recipients by
                                            ' this value, since their name is empty.
                                            num1 = PadRight(dat1(k).Item("MaxNumber"), 13) : name1 = ""

                                            If Not dat1(k).Item("MaxSendDay") Is System.DBNull.Value Then
                                                day1 = dat1(k).Item("MaxSendDay")
                                            Else
                                                day1 = Nothing
                                            End If

                                            ' These lines have no trailing number column, since
                                            ' the number already sits in the code position.
                                            ListBox1.Items.Add("  |" & num1 & "|" & PadRight(name1, 20) & "|" & PadRight(mail1, 38) & "|" & IIf(Not day1 = Nothing, day1.ToString("yyyy/MM/dd(ddd) HH:mm"), "") & "|")

                                            If user Is Nothing OrElse user.Length = 0 Then
                                                ReDim user(0)
                                            Else
                                                ReDim Preserve user(user.Length)
                                            End If
                                            user(user.Length - 1).check = "  "
                                            ' The code stored here is the padded number, and
                                            ' SaveHistory writes it trimmed as MemberCode.
                                            user(user.Length - 1).code = num1
                                            user(user.Length - 1).name = name1
                                            user(user.Length - 1).mail = mail1

                                            userCount += 1
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End If
                    ' Set only after both databases were read without an exception.
                    errstate = 0
                End If
                ' Shows the total line count, then member and extra counts: 120 lines from 100
                ' members and 20 extra addresses read "/120(100,20)".
                Label1.Text = "/" & ListBox1.Items.Count & "(" & totalCount & "," & userCount & ")"
            Catch ex1 As Exception
                MsgBox(ex1.Message)
                ' Returns 2 so a caller can tell a failure from an empty result; the list keeps
                ' whatever lines were added before the error.
                errstate = 2
            End Try
        Finally
            ' Closes the last connection assigned to con1, on both the success and the error path.
            If con1 IsNot Nothing Then
                con1.Close()
            End If
        End Try
        Return errstate
    End Function

    '選択会員の読込
    Private Function LoadSelectedMembers() As Integer
        ' Same result codes as LoadMembers: -1, 0 on success, 2 on an exception.
        Dim errstate As Integer = -1
        Dim con1 As System.Data.OleDb.OleDbConnection = Nothing
        user = Nothing
        ListBox1.Items.Clear()

        Try
            Try
                ' select.mdb is opened with an empty database password, unlike the other three
                ' databases.
                con1 = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password=;Data Source=" & selectedMemberPath)

                _selectedMemberDataAdapter = New OleDbDataAdapter("SELECT * FROM MemberCode", con1)
                _selectedMemberDataSet = New DataSet
                ' The MemberCode table supplies only codes; every other column comes from the
                ' MemberMaster copy in memory.
                _selectedMemberDataAdapter.Fill(_selectedMemberDataSet, "MemberCode")

                If _selectedMemberDataSet IsNot Nothing AndAlso _selectedMemberDataAdapter IsNot Nothing Then
                    Dim data1 As DataRow()
                    Dim i As Integer
                    Dim mail As String = ""
                    Dim code As String = ""
                    Dim name As String = ""
                    Dim day As DateTime = Nothing

                    ' Each code in select.mdb is looked up in MemberMaster, so LoadMembers must have
                    ' filled _memberDataSet first. Form_Load runs it before anything else.
                    data1 = _selectedMemberDataSet.Tables("MemberCode").Select()

                    If data1 IsNot Nothing AndAlso data1.Length > 0 Then
                        Label1.Text = "" : ListBox1.Items.Clear() : Me.Refresh()
                        mail = "" : name = "" : code = "" : day = Nothing
                        For i = 0 To data1.Length - 1
                            ' Rows with a null code are skipped without adding a line, so list and
                            ' array stay in step.
                            If Not data1(i).Item("MemberCode") Is System.DBNull.Value Then
                                code = data1(i).Item("MemberCode")

                                ' Quotes are doubled so a code containing ' cannot break the
                                ' filter expression. The filter does not check Disenabled, so any
                                ' member with this code matches.
                                Dim row As DataRow() = _memberDataSet.Tables("MemberMaster").Select("MemberCode='" & code.Replace("'", "''") & "'")
                                If Not row Is Nothing AndAlso row.Length > 0 Then
                                    ' Only the first matching row is used, and a member without an
                                    ' address adds no line.
                                    If Not row(0).Item("Email") Is System.DBNull.Value Then
                                        mail = row(0).Item("Email")

                                        If Not row(0).Item("MemberName") Is System.DBNull.Value Then
                                            name = row(0).Item("MemberName")
                                        Else
                                            name = ""
                                        End If

                                        ' Unlike LoadMembers, the date ignores MailNumberDay and
                                        ' starts from ModifyDateTime.
                                        If Not row(0).Item("ModifyDateTime") Is System.DBNull.Value Then
                                            day = row(0).Item("ModifyDateTime")
                                        ElseIf Not row(0).Item("AcceptDateTime") Is System.DBNull.Value Then
                                            day = row(0).Item("AcceptDateTime")
                                        Else
                                            day = Nothing
                                        End If

                                        ' Same columns as LoadMembers, without the trailing
                                        ' number.
                                        ListBox1.Items.Add("  |" & code & "|" & PadRight(name, 20) & "|" & PadRight(mail, 38) & "|" & IIf(Not day = Nothing, day.ToString("yyyy/MM/dd(ddd) HH:mm"), ""))

                                        If user Is Nothing OrElse user.Length = 0 Then
                                            ReDim user(0)
                                        Else
                                            ReDim Preserve user(user.Length)
                                        End If
                                        user(user.Length - 1).check = "  "
                                        user(user.Length - 1).code = code
                                        user(user.Length - 1).name = name
                                        user(user.Length - 1).mail = mail

                                        ' The count is refreshed after each line is added, so the
                                        ' label shows progress while the list is built.
                                        Label1.Text = "/" & ListBox1.Items.Count
                                    End If
                                End If
                            End If
                        Next
                    End If
                    ' Success even when select.mdb holds no codes; the list is then empty.
                    errstate = 0
                End If
            Catch ex1 As Exception
                MsgBox(ex1.Message)
                errstate = 2
            End Try
        Finally
            If con1 IsNot Nothing Then
                con1.Close()
            End If
        End Try
        Return errstate
    End Function

    '指定バイト数に揃える
    Public Shared Function PadRight(ByVal text As String, ByVal length As Integer) As String
        ' Pads or cuts text to an exact Shift_JIS byte width, so that list columns line up.
        Dim s As String = Nothing
        Dim enc As Encoding
        enc = Encoding.GetEncoding("Shift_JIS")

        '文字列のバイト数を取得
        Dim byteCount As Integer = enc.GetByteCount(text)

        '長い場合切り捨てる
        If byteCount > length Then
            ' A cut at length bytes can fall inside a two-byte Shift_JIS character; the re-encode
            ' check below catches a piece that comes out longer than length.
            Dim b As Byte() = enc.GetBytes(text)
            s = enc.GetString(b, 0, length)
            If enc.GetByteCount(s) > length Then
                ' Cuts one byte earlier and adds a space, keeping the width at length. Three
                ' two-byte characters cut to 5 bytes become two characters plus a space when the
                ' first cut re-encodes too long.
                s = enc.GetString(b, 0, length - 1) & " "
            End If
        Else
            ' Shorter text gets trailing spaces: "ABC" with length 6 becomes "ABC" and three
            ' spaces. Text of exactly length bytes comes back unchanged.
            Return text & Space(length - byteCount)
        End If

        Return s
    End Function

    '送信
    Private Sub send()
        ' Starts a new batch phase with both counters at zero; sendingNumber keeps its old value
        ' until the first message is queued.
        sendFlag = 1
        sendLength = 0
        sendCompletedLength = 0

        ' Copies the list selection into user by index, so only selected lines are sent and the
        ' others keep the unselected status.
        If ListBox1.Items.Count > 0 Then
            For j As Integer = 0 To ListBox1.Items.Count - 1
                If ListBox1.GetSelected(j) Then
                    user(j).check = "送"
                Else
                    user(j).check = "  "
                End If
            Next
        End If

        '件名
        Dim sub1 As String = TextBox1.Text

        '本文
        Dim b1 As String = TextBox2.Text
        Dim b2 As String = ""
        Dim b3 As String = ""
        Dim b4 As String = ""
        Dim b5 As String = ""
        Dim str As String
        Dim bt As System.Text.Encoding
        str = b1

        bt = System.Text.Encoding.GetEncoding("Shift_JIS")

        ' 制限バイト数で切り出す
        If 250 < bt.GetByteCount(str) Then
            ' Same five-way 250-byte cut as Button10_Click. The chunks are joined back for the
            ' mail body and stored one per column in the MailSend row.
            b1 = bt.GetString(bt.GetBytes(str), 0, 250)
            If 250 < bt.GetByteCount(b1) Then
                b1 = bt.GetString(bt.GetBytes(str), 0, 251)
                b2 = bt.GetString(bt.GetBytes(str), 251, _
                    bt.GetByteCount(str) - 251)
            Else
                b2 = bt.GetString(bt.GetBytes(str), 250, _
                    bt.GetByteCount(str) - 250)
            End If
            str = b2
            If 250 < bt.GetByteCount(str) Then
                b2 = bt.GetString(bt.GetBytes(str), 0, 250)
                If 250 < bt.GetByteCount(b2) Then
                    b2 = bt.GetString(bt.GetBytes(str), 0, 251)
                    b3 = bt.GetString(bt.GetBytes(str), 251, _
                        bt.GetByteCount(str) - 251)
                Else
                    b3 = bt.GetString(bt.GetBytes(str), 250, _
                        bt.GetByteCount(str) - 250)
                End If
                str = b3
                If 250 < bt.GetByteCount(str) Then
                    b3 = bt.GetString(bt.GetBytes(str), 0, 250)
                    If 250 < bt.GetByteCount(b3) Then
                        b3 = bt.GetString(bt.GetBytes(str), 0, 251)
                        b4 = bt.GetString(bt.GetBytes(str), 251, _
                            bt.GetByteCount(str) - 251)
                    Else
                        b4 = bt.GetString(bt.GetBytes(str), 250, _
                            bt.GetByteCount(str) - 250)
                    End If
                    str = b4
                    If 250 < bt.GetByteCount(str) Then
                        b4 = bt.GetString(bt.GetBytes(str), 0, 250)
                        If 250 < bt.GetByteCount(b4) Then
                            b4 = bt.GetString(bt.GetBytes(str), 0, 251)
                            b5 = bt.GetString(bt.GetBytes(str), 251, _
                                bt.GetByteCount(str) - 251)
                        Else
                            b5 = bt.GetString(bt.GetBytes(str), 250, _
                                bt.GetByteCount(str) - 250)
                        End If
                    End If
                End If
            End If
        End If

        '250×5=1250
        Dim mailTransmission As Boolean = False
        ' The subject may be up to 250 bytes and the body up to 1250, the size of five full
        ' chunks.
        If System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(sub1) > 250 OrElse System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(TextBox2.Text) > 1250 Then
            ' Answering No keeps mailTransmission False and sends anyway; Yes or Cancel sets it
            ' True and stops the batch before anything is queued.
            If Not (MsgBox("件名は250バイト以内にしてください" & vbCrLf & "本文は1000バイト以内にしてください" & vbCrLf & "書き直すときは「はい」を" & vbCrLf & "履歴に残らなくても送信を続行するときは「いいえ」を選択してください！", MsgBoxStyle.YesNoCancel) = vbNo) Then mailTransmission = True
        End If
        ' With the send stopped or nothing loaded, the loop is skipped and sendFlag stays 1, so
        ' Button5_Click restores the buttons.
        If Not mailTransmission AndAlso user IsNot Nothing AndAlso user.Length > 0 Then
            Dim mailBody As String
            mailBody = ""
            ' Walks user in list order. Each selected entry either gets a client and message and
            ' is queued, or ends with an E code.
            For p As Integer = 0 To user.Length - 1
                If user(p).check = "送" Then '選択
                    Try
                        Dim pastMail As System.Net.Mail.MailAddress = Nothing
                        Dim todayMail As System.Net.Mail.MailAddress = Nothing
                        Dim pastMailStr As String = Nothing
                        Dim todayMailStr As String = Nothing
                        Try
                            ' The From address uses the display name only when one is configured.
                            If Config.FromName.Length > 0 Then
                                pastMail = New System.Net.Mail.MailAddress(Config.FromAddress, Config.FromName)
                            Else
                                pastMail = New System.Net.Mail.MailAddress(Config.FromAddress)
                            End If

                            ' The recipient's name, trailing padding removed, becomes the display
                            ' name when it is not empty.
                            If user(p).name.TrimEnd.Length > 0 Then
                                todayMail = New System.Net.Mail.MailAddress(user(p).mail, user(p).name.TrimEnd)
                            Else
                                todayMail = New System.Net.Mail.MailAddress(user(p).mail)
                            End If
                        Catch msx As Exception
                            pastMail = Nothing
                            todayMail = Nothing

                            ' When MailAddress rejects either address, the plain strings are tried
                            ' instead; that MailMessage constructor parses them again and may
                            ' throw as well.
                            pastMailStr = Config.FromName & "<" & Config.FromAddress & ">"
                            todayMailStr = user(p).mail
                            ' The failing address is written only to the console; the entry's
                            ' status then comes from the message step below.
                            Console.WriteLine("Er:Send:" & todayMailStr & " - " & msx.Message)
                        End Try

                        ' The typed addresses are used when both parsed; otherwise the string
                        ' fallback is used.
                        If pastMail IsNot Nothing AndAlso todayMail IsNot Nothing Then
                            Try
                                user(p).msg = New System.Net.Mail.MailMessage(pastMail, todayMail)
                            Catch excpt As Exception
                                user(p).msg = Nothing
                            End Try
                        Else
                            Try
                                ' A second failure leaves msg as Nothing, and the entry becomes E0
                                ' below.
                                user(p).msg = New System.Net.Mail.MailMessage(pastMailStr, todayMailStr)
                            Catch excpt As Exception
                                user(p).msg = Nothing
                            End Try
                        End If

                        If Not user(p).msg Is Nothing Then
                            ' Every message in the batch gets the same subject and body text; only
                            ' the greeting line differs.
                            user(p).msg.Subject = sub1

                            mailBody = IIf((user(p).name.TrimEnd.Length > 0), user(p).name.TrimEnd & "様" & vbCrLf, "") & b1 & b2 & b3 & b4 & b5
                            ' The greeting is the trimmed name plus 様. When the name is empty, or
                            ' contains 再記入 after its first character, the code is used instead.
                            ' That covers the MailNumber entries, whose code is the padded send
                            ' number.
                            If user(p).name.TrimEnd.Length > 0 Then
                                If user(p).name.TrimEnd.IndexOf("再記入") > 0 Then
                                    mailBody = user(p).code.TrimEnd & "様" & vbCrLf & b1 & b2 & b3 & b4 & b5
                                Else
                                    mailBody = user(p).name.TrimEnd & "様" & vbCrLf & b1 & b2 & b3 & b4 & b5
                                End If
                            Else
                                mailBody = user(p).code.TrimEnd & "様" & vbCrLf & b1 & b2 & b3 & b4 & b5
                            End If

                            user(p).msg.Body = mailBody

                            user(p).msg.IsBodyHtml = False

                            ' Each recipient gets its own SmtpClient, because SmtpClient accepts
                            ' only one SendAsync at a time per instance.
                            user(p).sc = New System.Net.Mail.SmtpClient

                            user(p).sc.Host = Config.SMTP

                            ' The configured password is stored Base64-encoded and is decoded as
                            ' Shift_JIS text before use.
                            user(p).sc.Credentials = New NetworkCredential(Config.UserName, System.Text.Encoding.GetEncoding("Shift_jis").GetString(System.Convert.FromBase64String(Config.Password)))
                            ' With a user name set, the login goes only over STARTTLS: a server that
                            ' offers none fails the send instead of getting it in clear.
                            user(p).sc.EnableSsl = (Config.UserName <> "")
                            ' The timeout is in milliseconds, so 100000 is 100 seconds per
                            ' message.
                            user(p).sc.Timeout = 100000 '//Timeoutは約100秒
                        Else
                            ' E0 marks an entry whose MailMessage could not be built; it is not
                            ' queued, but SaveHistory still records it.
                            user(p).check = "E0"
                        End If
                    Catch ae As Exception
                        ' E1 marks any other failure while the message or client was being set up.
                        user(p).check = "E1"
                    End Try

                    If user(p).check = "送" Then
                        Try
                            ' The handler is attached per client and removed again in the handler
                            ' once that send finishes.
                            AddHandler user(p).sc.SendCompleted, AddressOf sc_SendCompleted
                        Catch avep As Exception
                            user(p).check = "E2"
                        End Try
                    End If

                    If user(p).check = "送" Then
                        Try
                            ' The token is the index plus one, so the handler gets the user index
                            ' back by subtracting one.
                            user(p).sc.SendAsync(user(p).msg, p + 1)
                        Catch asyncep As Exception
                            ' E3 marks a send that could not be started. The handler is removed so
                            ' that no completion for this entry is counted.
                            user(p).check = "E3"
                            RemoveHandler user(p).sc.SendCompleted, AddressOf sc_SendCompleted
                        End Try
                    ElseIf user(p).check = "E2" Then
                    End If

                    ' Replace the old status in front of the first | with the new one. A full-width
                    ' 送 takes the place of the two half-width spaces.
                    ListBox1.Items.Item(p) = user(p).check & ListBox1.Items.Item(p).ToString.Substring(ListBox1.Items.Item(p).ToString.IndexOf("|"))
                    ' Only queued entries are counted; the handler's counter must reach this value
                    ' for the batch to end.
                    If user(p).check = "送" Then
                        sendLength += 1
                        If sendLength = 1 Then
                            ' -1 marks the number as being chosen, so Form_Closed cannot treat a
                            ' half-made batch as live.
                            sendingNumber = -1
                            If _mailSendDataSet IsNot Nothing Then
                                Dim newNumber As Double = 1

                                ' Looks for the lowest unused number from 1 up through the sorted
                                ' rows. With rows 1, 2 and 4, newNumber goes from 1 to 2 to 3 and
                                ' stops at 4, so the batch gets 3. With rows 1 and 2 it gets 3.
                                Dim no As DataRow() = _mailSendDataSet.Tables("MailSend").Select("MailNumber>='" & newNumber & "'", "MailNumber ASC")
                                If no IsNot Nothing AndAlso no.Length > 0 Then
                                    For j As Integer = 0 To no.Length - 1
                                        If newNumber < CDbl(no(j).Item("MailNumber")) Then
                                            Exit For
                                        Else
                                            newNumber = CDbl(no(j).Item("MailNumber")) + 1
                                        End If
                                    Next
                                End If
                                sendingNumber = newNumber

                                ' The row is added before its fields are set; the Update below
                                ' then inserts it with all values filled.
                                Dim row As DataRow = _mailSendDataSet.Tables("MailSend").NewRow()
                                _mailSendDataSet.Tables("MailSend").Rows.Add(row)

                                row.Item("MailNumber") = sendingNumber
                                row.Item("SendDateTime") = Now
                                row.Item("Subject") = sub1
                                row.Item("Body1") = b1
                                row.Item("Body2") = b2
                                row.Item("Body3") = b3
                                row.Item("Body4") = b4
                                row.Item("Body5") = b5

                                ''テーブルを更新
                                Dim ocb As OleDbCommandBuilder = New OleDbCommandBuilder()
                                ' The command builder derives the INSERT from the adapter's
                                ' SELECT, so the MailSend row is stored before later completions
                                ' try to write ToAddress rows for this number.
                                ocb.DataAdapter = _mailSendDataAdapter
                                ocb.DataAdapter.Update(_mailSendDataSet, "MailSend")
                            End If
                        Else
                            ' Pauses while pumping messages, longer as more sends are queued:
                            ' about 0.1 s every 10th, about 1 s every 50th, about 3 s every 100th.
                            ' The Mod 100 test comes first, so the 100th message waits 3 s, not 1
                            ' s, and completions can be handled during the loop.
                            If sendLength Mod 100 = 0 Then
                                For k As Integer = 1 To 30  '//約3秒間
                                    Application.DoEvents() : Threading.Thread.Sleep(100)
                                Next
                                Application.DoEvents()
                            ElseIf sendLength Mod 50 = 0 Then
                                For k As Integer = 1 To 10  '//約1秒間
                                    Application.DoEvents() : Threading.Thread.Sleep(100)
                                Next
                                Application.DoEvents()
                            ElseIf sendLength Mod 10 = 0 Then
                                For k As Integer = 1 To 10  '//約0.1秒間
                                    Application.DoEvents() : Threading.Thread.Sleep(10)
                                Next
                                Application.DoEvents()
                            End If
                        End If
                    End If
                End If
            Next
            ' Set only after the loop. If every completion already arrived during the loop,
            ' the history is saved here instead of in the handler.
            SyncLock syncObject
                ' From here on the handler may end the batch by itself when the last completion
                ' comes in.
                sendFlag = 2
                ' sendLength > 0 keeps a batch in which nothing was queued from saving an empty
                ' history.
                If sendLength > 0 AndAlso sendLength = sendCompletedLength Then
                    FinishBatch()
                End If
            End SyncLock
        End If
    End Sub

    ''' <summary>
    ''' Asks each client still marked 送 to cancel. Its completion then comes back with Cancelled set
    ''' and marks the entry 消.
    ''' </summary>
    Private Sub sendCancel()
        '取消
        If user IsNot Nothing AndAlso user.Length > 0 Then
            For i As Integer = 0 To user.Length - 1
                If user(i).check = "送" Then
                    If Not user(i).sc Is Nothing Then
                        ' The entry stays 送 until that cancellation completion is handled, so a
                        ' repeated cancel asks again.
                        user(i).sc.SendAsyncCancel()

                        ' Pumps messages briefly after each cancel so that completion can run
                        ' before the next client is cancelled.
                        For k As Integer = 1 To 10  '//約0.1秒間
                            Application.DoEvents() : Threading.Thread.Sleep(10)
                        Next
                        Application.DoEvents()
                    End If
                End If
            Next
        End If
    End Sub

    '送信完了
    Private Shared ReadOnly syncObject As New Object()
    ''' <summary>
    ''' SmtpClient raises SendCompleted through the context captured by SendAsync, which on this
    ''' form is the UI thread, so the handler runs whenever send, sendCancel or Form_Closed pump
    ''' messages. The lock keeps the status update, the count and the batch-end check together.
    ''' </summary>
    Private Sub sc_SendCompleted(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs)
        SyncLock syncObject
            ' The token was set in send as the index plus one.
            Dim i As Integer = e.UserState

            If e.Cancelled Then
                ' A cancelled send is marked 消 and not logged.
                user(i - 1).check = "消"
            Else
                If Not e.Error Is Nothing Then
                    ' A failed send is marked 失, and a line with the batch number, the code and
                    ' the error text is appended to the batch's log file.
                    user(i - 1).check = "失"

                    Dim errmsg As String = "[失敗]num:" & i & ", "
                    Try
                        errmsg &= "code:" & user(i - 1).code
                        If Not e.Error Is Nothing AndAlso Not e.Error.Message Is Nothing Then
                            errmsg &= ", err:" & e.Error.Message
                        End If
                        If Not e.Error Is Nothing AndAlso Not e.Error.InnerException Is Nothing AndAlso Not e.Error.InnerException.Message Is Nothing Then
                            errmsg &= "(" & e.Error.InnerException.Message & ")"
                        End If
                    Finally
                        errmsg &= vbCrLf

                        ' One log file per batch, named after sendingNumber in data\mailSend above
                        ' the application folder; batch 3 writes to "3er.txt". The folder is
                        ' created when missing.
                        Dim logPath As String = My.Computer.FileSystem.CombinePath(appPath, "..\data\mailSend\" & sendingNumber & "er.txt")
                        If Not My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.GetParentPath(logPath)) Then
                            My.Computer.FileSystem.CreateDirectory(My.Computer.FileSystem.GetParentPath(logPath))
                        End If
                        ' Appends with Shift_JIS, so errors from later failures in the same batch
                        ' go to the same file.
                        System.IO.File.AppendAllText(logPath, errmsg, Encoding.GetEncoding("shift_jis"))
                    End Try
                Else
                    ' Success marks the entry 済.
                    user(i - 1).check = "済"
                End If
            End If

            ' Unhooking first stops a reused client from calling this handler again for the same
            ' entry.
            RemoveHandler user(i - 1).sc.SendCompleted, AddressOf sc_SendCompleted
            ' Each message and its client are disposed once its send has finished.
            user(i - 1).msg.Dispose()
            user(i - 1).sc.Dispose()
            ' The line begins with the one-character 送 put there in send, so Substring(1) removes
            ' it and the new status takes its place.
            ListBox1.Items.Item(i - 1) = user(i - 1).check & ListBox1.Items.Item(i - 1).ToString.Substring(1)

            '全件完了で宛先履歴を保存
            sendCompletedLength += 1
            ' Only when send has left its loop (sendFlag 2) can the last completion end the batch;
            ' earlier completions just count.
            If sendFlag = 2 AndAlso sendLength = sendCompletedLength Then
                FinishBatch()
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Ends a batch whose sends have all finished: saves the recipient history and turns the
    ''' buttons back. Called under syncObject, by the last completion or by send() when every
    ''' completion came before its loop ended.
    ''' </summary>
    Private Sub FinishBatch()
        ' History and button restore depend on the dataset being loaded; without it, only the
        ' phase moves on.
        If _mailSendDataSet IsNot Nothing Then
            SaveHistory()

            Button5.Enabled = True
            Button6.Enabled = False
            Button1.Enabled = True : Button2.Enabled = True
        End If
        ' Set in every case, so Button5_Click and a later completion both see the batch as over.
        sendFlag = 3
    End Sub

    ''' <summary>
    ''' Saves the batch's recipients to the ToAddress history, at the end of a batch or when the
    ''' form closes with sends still pending.
    ''' </summary>
    Private Sub SaveHistory()
        ' Adds one ToAddress row per entry that was selected, whatever its final status. Entries
        ' that are still pending (send, when called from Form_Closed) are stored as 送.
        Dim updateFlag As Boolean = False
        Dim row As DataRow = Nothing
        For j As Integer = 0 To user.Length - 1
            ' Two spaces mark an unselected entry; every other status, including the E codes, is
            ' recorded.
            If Not user(j).check = "  " Then
                row = _mailSendDataSet.Tables("ToAddress").NewRow()
                _mailSendDataSet.Tables("ToAddress").Rows.Add(row)

                row.Item("MailNumber") = sendingNumber
                ' The trailing padding is removed, so padded send numbers from the MailNumber
                ' lines are stored as plain numbers.
                row.Item("MemberCode") = user(j).code.TrimEnd
                row.Item("MemberName") = user(j).name
                row.Item("Email") = user(j).mail
                row.Item("CheckState") = user(j).check
                ' Idx is the 1-based list position, the same value send passed as the token.
                row.Item("Idx") = j + 1

                updateFlag = True
            End If
        Next
        ' No rows means nothing to write, so no database round trip is made.
        If updateFlag Then
            Try
                ''テーブルを更新
                Dim ocb As New OleDbCommandBuilder()
                ' The builder generates the INSERT for ToAddress from its adapter's SELECT; a
                ' failure is shown and the rows remain unsaved in the dataset.
                ocb.DataAdapter = _mailAddressAdapter

                ocb.DataAdapter.Update(_mailSendDataSet, "ToAddress")
            Catch excpt As Exception
                MsgBox(excpt.Message)
            End Try
        End If
    End Sub

    'メモ
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        ' Opened modal without an owner, so it is not tied to this form's position.
        Dim fm As New Form5
        fm.ShowDialog()
    End Sub

    Private Sub ListBox1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyUp
        ' Ctrl+C copies the selected lines in list order, one per line, status column included.
        If e.Control AndAlso e.KeyCode = Keys.C Then
            If ListBox1.SelectedIndices.Count > 0 Then
                Dim str As String = ""
                For i As Integer = 0 To ListBox1.SelectedIndices.Count - 1
                    str += ListBox1.SelectedItems(i).ToString & vbCrLf
                Next

                ' Plain text on the clipboard, so it can be pasted into any editor or spreadsheet.
                Clipboard.SetDataObject(str)
            End If
        End If
    End Sub

#Region "WindowsAPI"
    ''' <summary>
    ''' Fetches one message from this thread's queue; Button2_Click and GetNew use it with PM_REMOVE
    ''' to take out a single pending paint.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="PeekMessage", SetLastError:=True)> Private Shared Function PeekMessage(ByRef lpMsg As MSG, ByVal hwnd As Integer, ByVal wMsgFilterMin As Integer, ByVal wMsgFilterMax As Integer, ByVal wRemoveMsg As PeekMsgOption) As Boolean
    End Function
    <DllImport("user32.dll", EntryPoint:="TranslateMessage", SetLastError:=True)> Private Shared Function TranslateMessage(ByRef lpMsg As MSG) As Boolean
    End Function
    <DllImport("user32.dll", EntryPoint:="DispatchMessage", SetLastError:=True)> Private Shared Function DispatchMessage(ByRef lpMsg As MSG) As Integer
    End Function
    ''' <summary>
    ''' Managed layout for the Win32 message record, filled by PeekMessage and passed on to
    ''' DispatchMessage.
    ''' </summary>
    Public Structure MSG
        Public HWnd As Integer
        Public Msg As Integer
        Public WParam As Integer
        Public LParam As Integer
        Public Time As Integer
        Public Pt As POINTAPI
    End Structure
    Public Structure POINTAPI
        Public x As Integer
        Public y As Integer
    End Structure
    ''' <summary>
    ''' PM_REMOVE takes the message out of the queue, which DispatchMessage needs so it handles the
    ''' message once.
    ''' </summary>
    Private Enum PeekMsgOption
        PM_NOREMOVE = 0
        PM_REMOVE = 1
    End Enum
    ''' <summary>
    ''' WM_PAINT is the Windows repaint message; passing it as both filter limits makes PeekMessage
    ''' return only paint messages.
    ''' </summary>
    Private Shared WM_PAINT As Integer = &HF
#End Region

    <DllImport("bsmtp", EntryPoint:="SendMail", ExactSpelling:=True,
        CharSet:=CharSet.Ansi, SetLastError:=True)>
    Private Shared Function SendMail(
        <MarshalAs(UnmanagedType.AnsiBStr)> ByRef szServer As String,
        <MarshalAs(UnmanagedType.AnsiBStr)> ByRef szTo As String,
        <MarshalAs(UnmanagedType.AnsiBStr)> ByRef szFrom As String,
        <MarshalAs(UnmanagedType.AnsiBStr)> ByRef szSubject As String,
        <MarshalAs(UnmanagedType.AnsiBStr)> ByRef szBody As String,
        <MarshalAs(UnmanagedType.AnsiBStr)> ByRef szFile As String) As String
    End Function
    <DllImport("bsmtp", EntryPoint:="FlushMail", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> Private Shared Function FlushMail(
        <MarshalAs(UnmanagedType.AnsiBStr)> ByRef server As String,
        <MarshalAs(UnmanagedType.AnsiBStr)> ByRef mailTo As String,
        <MarshalAs(UnmanagedType.AnsiBStr)> ByRef dir As String,
        <MarshalAs(UnmanagedType.AnsiBStr)> ByRef logFile As String) As Long
    End Function
End Class
