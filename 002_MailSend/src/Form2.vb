' Lists the sent-mail history held in a DataSet handed in by the main form and opens a detail form
' for the chosen mail. PutData must run before the form is shown, because Load reads the
' "MailSend" table from that DataSet and writes one fixed-width line per mail into ListBox1.
' Selecting a line parses its first 8 characters back into the mail number, looks the row up
' again, fills the detail controls and records _mailNumber and _txt. Button1 or a double-click
' then passes the DataSet, the adapter, that number and that text to Form3 as a modal dialog.
Imports System.Data.OleDb
Imports System.Text

Public Class Form2

    ''' <summary>
    ''' Never used by this form itself; it is kept only so openForm can pass it on to Form3.
    ''' </summary>
    Private _mailAddressAdapter As OleDbDataAdapter = Nothing
    Private _mailSendDataSet As DataSet = Nothing

    '-------------------------メインフォームから引き継ぐ情報
    Private _mailNumber As Double = 0    '選択中のメール
    ''' <summary>
    ''' Built in SelectedIndexChanged as " - subject date" and handed to Form3 together with
    ''' _mailNumber.
    ''' </summary>
    Private _txt As String = Nothing    ' 表示用メール情報（メールNo、日時）

    '-------------------------メインフォームから引き継ぐ情報
    Public Sub PutData(mailDS As DataSet, mailDA As OleDbDataAdapter)
        '送信者一覧
        _mailSendDataSet = mailDS

        'メールごとの送信可能人数
        _mailAddressAdapter = mailDA
    End Sub

    '-------------------------送信履歴一覧の表示

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Clears any earlier selection so the open button stays off until a line is picked.
        Button1.Enabled = False
        _mailNumber = 0
        _txt = Nothing

        Dim mailNumber As Double = 0                    'メールNo
        Dim sendDateTime As Date = Nothing                  '送信日時
        Dim subject As String = ""                          '件名
        Dim body1 As String = ""                            '本文
        Dim body2 As String = ""                            '本文
        Dim body3 As String = ""                            '本文
        Dim body4 As String = ""                            '本文
        Dim body5 As String = ""                            '本文

        ListBox1.Items.Clear()

        If _mailSendDataSet Is Nothing Then
            GoTo Label_Exit
        End If

        '送信履歴の読み込み
        Dim MailSend As DataRow()
        ' A Nothing filter returns every row, ordered by MailNumber, so the list shows mails in
        ' ascending number order.
        MailSend = _mailSendDataSet.Tables("MailSend").Select(Nothing, "MailNumber ASC")

        If MailSend Is Nothing Then
            GoTo Label_Exit
        End If

        ' With no rows the loop is skipped and the count label reads "/0".
        If MailSend.Length < 1 Then
            GoTo Label_Exit
        End If

        For I As Integer = 0 To MailSend.Length - 1
            mailNumber = 0
            sendDateTime = Nothing
            subject = ""
            body1 = ""
            body2 = ""
            body3 = ""
            body4 = ""
            body5 = ""

            'メールNo
            If Not (MailSend(I)("MailNumber") Is DBNull.Value) Then
                Dim mailNumberTxt As String = MailSend(I)("MailNumber").ToString()

                ' Rows whose number is not numeric or is zero or less are left out of the list
                ' entirely.
                If Double.TryParse(mailNumberTxt, mailNumber) Then
                    If mailNumber > 0 Then
                        '送信日時
                        If Not (MailSend(I)("SendDateTime") Is DBNull.Value) Then
                            sendDateTime = CDate(MailSend(I)("SendDateTime"))
                        End If
                        '件名
                        If Not (MailSend(I)("Subject") Is DBNull.Value) Then
                            subject = CStr(MailSend(I)("Subject"))
                        End If

                        '本文
                        If Not (MailSend(I)("Body1") Is DBNull.Value) Then
                            body1 = CStr(MailSend(I)("Body1"))
                        End If

                        '本文
                        If Not (MailSend(I)("Body2") Is DBNull.Value) Then
                            body2 = CStr(MailSend(I)("Body2"))
                        End If

                        '本文
                        If Not (MailSend(I)("Body3") Is DBNull.Value) Then
                            body3 = CStr(MailSend(I)("Body3"))
                        End If

                        '本文
                        If Not (MailSend(I)("Body4") Is DBNull.Value) Then
                            body4 = CStr(MailSend(I)("Body4"))
                        End If

                        '本文
                        If Not (MailSend(I)("Body5") Is DBNull.Value) Then
                            body5 = CStr(MailSend(I)("Body5"))
                        End If

                        ' Each line is "number|date|subject|body", where 42 becomes "00000042", a
                        ' missing date becomes 20 spaces and the subject is padded to 30 Shift_JIS
                        ' bytes so the columns line up; SelectedIndexChanged reads the number back
                        ' from these first 8 characters.
                        ListBox1.Items.Add(mailNumber.ToString("00000000") & "|" &
                                           IIf(sendDateTime <> Nothing, sendDateTime.ToString("yyyy/MM/dd(ddd) HH:mm"), "                    ") & "|" &
                                           PadRight(subject, 30) & "|" &
                                           body1 & body2 & body3 & body4 & body5)
                    End If
                End If
            End If
        Next

Label_Exit:
        ' Shows how many lines were listed, for example "/3".
        Label1.Text = "/" & ListBox1.Items.Count
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        openForm()
    End Sub

    Private Sub ListBox1_DoubleClick(sender As Object, e As EventArgs) Handles ListBox1.DoubleClick
        openForm()
    End Sub

    Private Sub openForm()
        ' Zero means no usable line is selected, so no detail form is opened.
        If _mailNumber <= 0 Then
            Exit Sub
        End If
        Dim mailForm As New Form3
        mailForm.PutData(_mailSendDataSet, _mailAddressAdapter, _mailNumber, _txt)
        ' Modal with this form as owner, so the history list cannot be used until Form3 closes.
        mailForm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Cuts or pads text so that it takes exactly length bytes in Shift_JIS, where full-width
    ''' characters count as 2, keeping fixed columns for mixed Japanese and ASCII text.
    ''' </summary>
    Public Shared Function PadRight(text As String, length As Integer) As String
        Dim result As String = Nothing
        Dim sJis As Encoding = Encoding.GetEncoding("Shift_JIS")

        ' "ABC" counts 3 bytes and "あ" counts 2, so with length 30 they get 27 and 28 trailing
        ' spaces.
        Dim strLen As Integer = sJis.GetByteCount(text)

        If strLen > length Then
            Dim textBuf = sJis.GetBytes(text)
            result = sJis.GetString(textBuf, 0, length)
            ' If the cut at length bytes splits a double-byte character, the decoded text can
            ' encode to more than length bytes; cutting one byte earlier and adding a space brings
            ' the width back to length.
            If sJis.GetByteCount(result) > length Then
                result = sJis.GetString(textBuf, 0, length - 1) & " "
            End If
        Else
            'スペースを追加してパディング
            result = text & Space((length - strLen))
        End If
        Return (result)

    End Function

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        ' SelectedIndex is -1 when the selection is cleared, which takes the Else branch and
        ' disables the button.
        Dim idx As Integer = ListBox1.SelectedIndex
        If idx > -1 AndAlso Not (_mailSendDataSet Is Nothing) Then

            Dim mailNumber As Double = 0                    'メールNo
            Dim sendDateTime As Date = Nothing                  '送信日時
            Dim subject As String = ""                          '件名
            Dim body1 As String = ""                            '本文
            Dim body2 As String = ""                            '本文
            Dim body3 As String = ""                            '本文
            Dim body4 As String = ""                            '本文
            Dim body5 As String = ""                            '本文

            Dim MailSend As DataRow()

            'メールのNo
            If ListBox1.Items.Item(idx).ToString.Length >= 8 AndAlso
                    Double.TryParse(ListBox1.Items.Item(idx).ToString.Substring(0, 8), mailNumber) AndAlso
                    mailNumber > 0 Then

                ' The 8-digit prefix "00000042" parses to 42, giving the filter "MailNumber='42'".
                MailSend = _mailSendDataSet.Tables("MailSend").Select("MailNumber='" & mailNumber & "'")
                ' If no row matches, the details below show empty text and the default Date, but
                ' the parsed number is still stored.
                If MailSend IsNot Nothing AndAlso MailSend.Length > 0 Then

                    '送信日時
                    If Not MailSend(0)("SendDateTime") Is DBNull.Value Then
                        sendDateTime = CDate(MailSend(0)("SendDateTime"))
                    End If
                    '件名
                    If Not (MailSend(0)("Subject") Is DBNull.Value) Then
                        subject = CStr(MailSend(0)("Subject"))
                    End If

                    '本文
                    If Not (MailSend(0)("Body1") Is DBNull.Value) Then
                        body1 = CStr(MailSend(0)("Body1"))
                    End If

                    '本文
                    If Not (MailSend(0)("Body2") Is DBNull.Value) Then
                        body2 = CStr(MailSend(0)("Body2"))
                    End If

                    '本文
                    If Not (MailSend(0)("Body3") Is DBNull.Value) Then
                        body3 = CStr(MailSend(0)("Body3"))
                    End If

                    '本文
                    If Not (MailSend(0)("Body4") Is DBNull.Value) Then
                        body4 = CStr(MailSend(0)("Body4"))
                    End If

                    '本文
                    If Not (MailSend(0)("Body5") Is DBNull.Value) Then
                        body5 = CStr(MailSend(0)("Body5"))
                    End If
                End If
            End If

            ' A missing send date leaves the Date default here, so that value is shown rather than
            ' a blank.
            Label4.Text = "日時     " & sendDateTime.ToString("yyyy/MM/dd(ddd) HH:mm")
            TextBox1.Text = subject
            TextBox2.Text = body1 & body2 & body3 & body4 & body5

            ' Kept for openForm, which opens only when this is greater than zero.
            _mailNumber = mailNumber
            _txt = " - " & subject & " " & sendDateTime.ToString("yyyy/MM/dd(ddd) HH:mm")

            Button1.Enabled = True
        Else
            ' Clearing both values and the button keeps openForm from using a stale selection.
            _mailNumber = 0
            _txt = Nothing
            Button1.Enabled = False
        End If

    End Sub
End Class
