''' <summary>
''' Serves as the main menu form: function keys open the sales, timecard and settings screens,
''' reload the database, run an update and renew the certificate key. ShowForm reads four version
''' numbers from z.vr under AppPath into fields before showing the form. Timer1sec, run periodically
''' from the base class, writes those numbers and the current connection count into status bar slot
''' 2. LoadInit sets every F-key caption and enabled state, and each FnButton_Click override does
''' that key's work. F3 hides this form until ConfigForm raises ClosedForm, which F3Closed handles
''' by restoring it.
''' </summary>
Public Class ConfigMenuForm
    Inherits BaseFButtonForm1

    ''' <summary>
    ''' The four version fields stay 0 unless z.vr is read. TryParse writes 0 when a line does not
    ''' parse, so one bad line zeroes only that part.
    ''' </summary>
    Private majorVersion As Integer = 0
    Private minorVersion As Integer = 0
    Private majorRevision As Integer = 0
    Private minorRevision As Integer = 0

    Public Sub ShowForm(ByVal mainForm As Form)
        PutCloseNotify(True)
        'マウスカーソルを砂時計にする
        Cursor = Cursors.WaitCursor
        ' Blanks status slots 1 and 2 with a space. Slot 2 is then rewritten on each Timer1sec
        ' call.
        WriteStatusBar(" ", Color.Black, 1)
        WriteStatusBar(" ", Color.Black, 2)
        Cursor = Cursors.Hand


        Try
            ' The first four lines of z.vr supply major, minor, major revision and minor revision.
            ' A file with fewer than four lines leaves all of them at 0. A missing or unreadable
            ' file is absorbed by the empty Catch, so Show() still runs. The allowed styles accept
            ' surrounding spaces, a sign and current-culture thousands separators, so " 1,024 "
            ' parses as 1024.
            Dim lines() As String = System.IO.File.ReadAllLines(AppPath + "z.vr", _
                                     System.Text.Encoding.GetEncoding("shift_jis"))
            If lines.Length > 3 Then
                Int32.TryParse(lines(0), Globalization.NumberStyles.AllowLeadingWhite Or _
                    Globalization.NumberStyles.AllowTrailingWhite Or _
                    Globalization.NumberStyles.AllowLeadingSign Or _
                    Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, majorVersion)
                Int32.TryParse(lines(1), Globalization.NumberStyles.AllowLeadingWhite Or _
                    Globalization.NumberStyles.AllowTrailingWhite Or _
                    Globalization.NumberStyles.AllowLeadingSign Or _
                    Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, minorVersion)
                Int32.TryParse(lines(2), Globalization.NumberStyles.AllowLeadingWhite Or _
                    Globalization.NumberStyles.AllowTrailingWhite Or _
                    Globalization.NumberStyles.AllowLeadingSign Or _
                    Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, majorRevision)
                Int32.TryParse(lines(3), Globalization.NumberStyles.AllowLeadingWhite Or _
                    Globalization.NumberStyles.AllowTrailingWhite Or _
                    Globalization.NumberStyles.AllowLeadingSign Or _
                    Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, minorRevision)
            End If
        Catch ex As Exception
        End Try

        Show()
    End Sub

    Protected Overrides Sub LoadInit()
        ' errFlag becomes 1 if any caption or enable call throws, and the form is then closed
        ' instead of left half set up.
        Dim errFlag As Int32 = 0

        Try
            SetInitial(False)
            PutF1Text("売上表示...")
            PutF1Enabled(True)
            PutF2Text("タイムカード表示...")
            PutF2Enabled(True)
            PutF3Text("設定画面...")
            PutF3Enabled(True)
            PutF4Text("修正")
            PutF4Enabled(True)
            PutF5Text("")
            PutF5Enabled(True)
            PutF6Text("アップデート")
            PutF6Enabled(True)
            PutF7Text("DBリロード")
            PutF7Enabled(True)
            PutF8Text("詳細設定編集...")
            PutF8Enabled(True)
            PutF9Text("...")
            PutF9Enabled(True)
            PutF10Text("認証更新")
            PutF10Enabled(True)
            ' F11 is the only key disabled here.
            PutF11Text(" ")
            PutF11Enabled(False)
            PutF12Text("閉じる")
        Catch ex As Exception
            errFlag = 1
        End Try
        If errFlag <> 0 Then
            CloseForm()
        End If
    End Sub

    Protected Overrides Sub F1Button_Click()
        ' F1 stays disabled until CheckSalesForm.ShowForm returns, so a second press cannot start
        ' another call meanwhile.
        PutF1Enabled(False)
        CheckSalesForm.ShowForm(Me, DB.receiptPath(4), 2)
        PutF1Enabled(True)
        Focus()
    End Sub

    Protected Overrides Sub F2Button_Click()
        PutF2Enabled(False)
        ' ShowDialog blocks until the timecard form closes, so F2 is re-enabled only after that.
        TimecardForm.ShowDialog()
        PutF2Enabled(True)
        Focus()
    End Sub

    Protected Overrides Sub F3Button_Click()
        Cursor = Cursors.WaitCursor

        ' The handler is attached before ConfigForm is shown. F3, the cursor and visibility are
        ' restored only in F3Closed, not after ShowForm returns.
        PutF3Enabled(False)
        AddHandler ConfigForm.ClosedForm, AddressOf F3Closed
        ConfigForm.ShowForm(Me)
        Visible = False
    End Sub

    ''' <summary>
    ''' Detaching the handler here matters because each F3 press adds one. Without this, repeated
    ''' visits would stack handlers and run F3Closed several times per close.
    ''' </summary>
    Private Sub F3Closed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cursor = Cursors.Hand

        RemoveHandler ConfigForm.ClosedForm, AddressOf F3Closed
        PutF3Enabled(True)
        Visible = True
        Focus()
    End Sub

    Protected Overrides Sub F4Button_Click()
        ' Requires both Shift and Alt held, plus Yes in the Yes/No/Cancel box. No and Cancel both
        ' do nothing.
        If ShiftKey AndAlso AltKey Then
            If MessageBox.Show("修正です。実施しますか？", _
                               "確認", _
                               Windows.Forms.MessageBoxButtons.YesNoCancel, _
                               Windows.Forms.MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                DB.a20140319()
                MsgBoxForm.ShowBox(Me, "修正", "実施しました", "了解", 1, 10)
            End If
        End If
    End Sub

    Protected Overrides Sub F5Button_Click()
    End Sub

    Protected Overrides Sub F6Button_Click()
        ' Only a return value of 2 from downloadUpdate closes the menu. Any other result keeps it
        ' open.
        If UpdateAll.downloadUpdate(Me, AppPath) = 2 Then
            CloseForm()
        End If
    End Sub

    Protected Overrides Sub F7Button_Click()
        ' reopenDB returning 0 counts as success, and only then is user info reloaded. The form
        ' closes whether or not the reload worked.
        If DB.reopenDB() = 0 Then
            User.SetUserInfo()
            MsgBox("成功")
        Else
            MsgBox("失敗")
        End If
        CloseForm()
    End Sub

    Protected Overrides Sub F8Button_Click()
        ' Opens the detailed settings editor only while Shift and Alt are both held.
        If ShiftKey AndAlso AltKey Then
            Config.ShowEditor()
        End If
    End Sub

    Protected Overrides Sub F9Button_Click()
    End Sub

    Protected Overrides Sub F10Button_Click()
        ' Continues only when ShowBox returns 2.
        If MsgBoxForm.ShowBox(Me, "認証更新", "実行しますか？", "取消", "認証更新", 0, 0) = 2 Then
            Dim jk As Double = 0
            Dim certMac As String = Nothing
            ' The messages map the result codes: 0 continues renewal, 1 reports an expired old
            ' key, and any other value reports an invalid old key.
            Dim ii As Int32 = CheckCert.IsCertOK(jk, certMac)
            If ii = 0 Then
                ' A negative jk is stored via PutCertRemainingDays, and Cert/Use is written as
                ' False to the binary ini keyed by certMac.
                If jk < 0 Then
                    Config.PutCertRemainingDays(jk)
                    ConfigFileIO.WriteBinIniFile("Cert", "Use", "False", certMac, "LiqPosUsbCrtKey")
                End If
                MsgBoxForm.ShowBox(Me, "認証更新", "新しい認証キーと交換してください" + vbCrLf + "USBは安全に取り外してください", "了解", 0, 0)
                While True
                    Dim jm As Double = 0
                    Dim certMa As String = Nothing
                    Dim iii As Int32 = CheckCert.IsCertOK(jm, certMa)
                End While
            ElseIf ii = 1 Then
                MsgBoxForm.ShowBox(Me, "認証更新", "認証更新できません" + vbCrLf + "古い認証キーが期限切れで有効ではありません", "了解", 0, 0)
            Else
                MsgBoxForm.ShowBox(Me, "認証更新", "認証更新できません" + vbCrLf + "古い認証キーが有効ではありません", "了解", 0, 0)
            End If
        End If
    End Sub

    Protected Overrides Sub F11Button_Click()
    End Sub

    Protected Overrides Sub Timer1sec()
        If Config.IsTrial() Then
            WriteStatusBar("体験版 - " + majorVersion.ToString() + "." + minorVersion.ToString() + "." + majorRevision.ToString() + "." + minorRevision.ToString() + " (" + ServerStart.GetConnectLength().ToString() + ")", Color.Black, 2)
        Else
            WriteStatusBar(majorVersion.ToString() + "." + minorVersion.ToString() + "." + majorRevision.ToString() + "." + minorRevision.ToString() + " (" + ServerStart.GetConnectLength().ToString() + ")", Color.Black, 2)
        End If
    End Sub

End Class
