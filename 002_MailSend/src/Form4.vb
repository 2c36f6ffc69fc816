''' <summary>
''' Settings dialog (設定): shows the mailSend.ini values that Config has setters for, and writes
''' them back through Config when 登録 is confirmed. Config keeps them in memory, so the next send
''' uses them at once.
''' </summary>
Public Class Form4

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = Config.POP3
        TextBox2.Text = Config.SMTP
        TextBox3.Text = Config.FromAddress
        TextBox4.Text = Config.FromName
        TextBox5.Text = Config.UserName
        ' Config holds the password as Base64 of its Shift_JIS bytes; the setter encodes it again.
        Try
            TextBox6.Text = System.Text.Encoding.GetEncoding("Shift_jis").GetString(System.Convert.FromBase64String(Config.Password))
        Catch ex As Exception
            TextBox6.Text = ""
        End Try
        TextBox7.Text = Config.MailPeriod.ToString
        TextBox8.Text = Config.MemberMdb
        TextBox9.Text = Config.NumberMdb
    End Sub

    '登録
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim period As Integer
        If Not Integer.TryParse(TextBox7.Text, period) Then
            MsgBox("メール送信期間は数字で入力してください")
        ElseIf MsgBox("登録しますか？", vbYesNoCancel) = vbYes Then
            Config.POP3 = TextBox1.Text
            Config.SMTP = TextBox2.Text
            Config.FromAddress = TextBox3.Text
            Config.FromName = TextBox4.Text
            Config.UserName = TextBox5.Text
            Config.Password = TextBox6.Text
            Config.MailPeriod = period
            Config.MemberMdb = TextBox8.Text
            Config.NumberMdb = TextBox9.Text
            Me.Close()
        End If
    End Sub
End Class
