' A window lists the recipients of one mail, taken from the ToAddress table of a dataset the
' caller supplies, and lets the user toggle a returned-mail flag per recipient or copy rows to the
' clipboard. PutData must run before the form loads, because Load reads the dataset, mail number
' and adapter it stores. Load builds fixed-width text rows and shows a per-mail text file beside
' them. A double-click parses the code back out of a row, rewrites the flag in both the row and
' the table, and saves the table through the stored adapter.
Imports System.Data.OleDb

Public Class Form3
    Dim _mailAddressAdapter As OleDbDataAdapter = Nothing
    Dim _mailSendDataSet As DataSet = Nothing
    Dim _mailNumber As Double = 0

    Public Sub PutData(ByVal mailDS As System.Data.DataSet, ByVal mailDA As OleDbDataAdapter, ByVal mailNumber As Double, ByVal txt As String)
        _mailSendDataSet = mailDS
        _mailAddressAdapter = mailDA
        _mailNumber = mailNumber
        Me.Text = "送信者リスト" + txt
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListBox1.Items.Clear()
        Dim cs As String
        ' For mail number 12 this is ..\data\mailSend\12er.txt, relative to the application
        ' folder.
        Dim filename As String = My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, "..\data\mailSend\" + _mailNumber.ToString + "er.txt")
        Dim contents As String = Nothing
        Dim code As String
        Dim memberName As String
        Dim mailAddress As String
        Dim errorMail As String
        Dim rows() As DataRow
        If Not (_mailSendDataSet Is Nothing) Then

            errorMail = ""
            cs = ""
            code = ""
            memberName = ""
            mailAddress = ""
            ' The mail number is compared as text, and rows are ordered by Idx and then
            ' MemberCode, so list positions follow this order.
            rows = _mailSendDataSet.Tables("ToAddress").Select("MailNumber='" & _mailNumber & "'", "Idx ASC, MemberCode ASC")
            If Not (rows Is Nothing) AndAlso rows.Length > 0 Then
                Dim i As Integer
                For i = 0 To rows.Length - 1
                    If Not (rows(i)("MemberCode") Is DBNull.Value) Then
                        code = rows(i)("MemberCode")
                    Else
                        code = ""
                    End If
                    If Not (rows(i)("MemberName") Is DBNull.Value) Then
                        memberName = rows(i)("MemberName")
                    Else
                        memberName = ""
                    End If
                    If Not (rows(i)("Email") Is DBNull.Value) Then
                        mailAddress = rows(i)("Email")
                    Else
                        mailAddress = ""
                    End If
                    If Not (rows(i)("CheckState") Is DBNull.Value) Then
                        cs = rows(i)("CheckState")
                    Else
                        ' A one-character placeholder keeps the check-state field one character
                        ' wide.
                        cs = "　"
                    End If
                    If Not (rows(i)("ErrorMail") Is DBNull.Value) Then
                        errorMail = rows(i)("ErrorMail")
                    Else
                        ' Two spaces mean no flag and keep the field two characters wide;
                        ' DoubleClick reads the flag from characters 0-1 and the code from
                        ' character 5 (2 flag + "|" + 1 check state + "|").
                        errorMail = "  "
                    End If
                    ' Code, name and address are padded to 13, 20 and 38 Shift_JIS bytes, so rows
                    ' line up when double-byte names are shown.
                    ListBox1.Items.Add(errorMail + "|" + cs + "|" + PadRight(code, 13) + "|" + PadRight(memberName, 20) + "|" + PadRight(mailAddress, 38))
                Next
            End If
        End If

        ' Shows only the total after a slash, e.g. "/25" for 25 rows.
        Label1.Text = "/" + ListBox1.Items.Count.ToString
        TextBox1.Text = ""

        If My.Computer.FileSystem.FileExists(filename) Then
            contents = System.IO.File.ReadAllText(filename, System.Text.Encoding.GetEncoding("shift_jis"))
            If Not (contents Is Nothing) AndAlso contents.Length > 0 Then
                TextBox1.Text = contents
            End If
        End If
    End Sub

    ''' <summary>
    ''' Width is measured in Shift_JIS bytes, where a double-byte character counts as two. For "ABC"
    ''' and length 13, 3 bytes are counted and 10 spaces are added.
    ''' </summary>
    Public Shared Function PadRight(ByVal text As String, _
                                    ByVal length As Integer) As String
        'length分の長さになるまで、textの右に文字を追加する
        '一文字がダブルバイト文字かどうか考慮する
        '戻り値
        Dim ret As String = Nothing
        '文字列をバイト数で取得
        Dim d As System.Text.Encoding
        d = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim bLength As Integer = d.GetByteCount(text)
        'もともとの文字列のバイト数がlength以上の時は、
        'もともとの文字列を切り捨てる
        If length < bLength Then
            Dim bText() As Byte = d.GetBytes(text)
            ' Decodes only the first length bytes, which can split a double-byte character.
            ret = d.GetString(bText, 0, length)
            '対象バイトが全角文字の時は、空白を追加する
            If d.GetByteCount(ret) > length Then
                ' When the cut splits a character, one byte fewer is taken and a space is
                ' appended, so the width stays at length.
                ret = d.GetString(bText, 0, length - 1) + " "
            End If
            Return ret
        End If
        ' When the byte count equals length, no spaces are added.
        ret = text + Space(length - bLength)
        Return ret

    End Function


    Private Sub ListBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Dim index As Integer
        index = ListBox1.SelectedIndex
        If index > -1 Then
            Dim errorMail As String
            Dim memberCode As Double
            Dim changeFlg As Boolean = False
            errorMail = Nothing
            memberCode = Nothing

            ' The length check keeps Substring(5, 13) in range. Only rows whose padded code field
            ' parses as a number above zero can be toggled.
            If ListBox1.Items(index).ToString.Length >= 18 AndAlso Double.TryParse(ListBox1.Items(index).ToString.Substring(5, 13), memberCode) AndAlso memberCode > 0 Then
                'コードが数字であればチェックが可能
                errorMail = ListBox1.Items(index).ToString.Substring(0, 2)
                ' Any value other than two spaces counts as flagged, so the user is offered
                ' clearing instead of setting. No or Cancel leaves changeFlg false and changes
                ' nothing.
                If errorMail = "  " Then
                    If MsgBox("エラーメール（リターンメール）設定しますか？", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                        errorMail = "EM"
                        changeFlg = True
                    End If
                Else
                    If MsgBox("エラーメール（リターンメール）設定を解除しますか？", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                        errorMail = "  "
                        changeFlg = True
                    End If
                End If

                If changeFlg Then
                    ' Only the first two characters are replaced, so the rest of the row keeps its
                    ' layout.
                    ListBox1.Items(index) = errorMail + ListBox1.Items(index).ToString.Substring(2)
                    Dim toAddressTable As DataTable = _mailSendDataSet.Tables("ToAddress")
                    ' The parsed code is put back into the filter as a number, and only the first
                    ' matching row is updated.
                    Dim rows() As DataRow = toAddressTable.Select("MailNumber='" & _mailNumber & "' AND MemberCode='" & memberCode & "'")
                    If Not (rows Is Nothing) AndAlso rows.Length > 0 Then
                        rows(0)("ErrorMail") = errorMail
                        Try
                            ' The builder generates update commands from the adapter's select
                            ' command. Update writes every pending change in ToAddress, not only
                            ' this row.
                            Dim mailCmdBuilder As New OleDbCommandBuilder()
                            mailCmdBuilder.DataAdapter = _mailAddressAdapter
                            mailCmdBuilder.DataAdapter.Update(_mailSendDataSet, "ToAddress")
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    Else
                        MsgBox("エラー")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+C copies the selected rows and Ctrl+Shift+A copies all rows, each followed by a line
    ''' break.
    ''' </summary>
    Private Sub ListBox1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyUp
        'コントロールキーが押されているか調べる
        'コントロールキーを押しながらCキーを押したか調べる
        If e.Control AndAlso e.KeyCode = Keys.C Then
            If ListBox1.SelectedIndices.Count > 0 Then
                Dim s As String = ""
                Dim i As Integer
                For i = 0 To ListBox1.SelectedIndices.Count - 1
                    s += ListBox1.SelectedItems(i).ToString + vbNewLine
                Next
                'クリップボードにコピーする
                Clipboard.SetDataObject(s)
            End If
        ElseIf e.Control AndAlso e.Shift AndAlso e.KeyCode = Keys.A Then
            If ListBox1.Items.Count > 0 Then
                Dim s As String = ""
                Dim i As Integer
                For i = 0 To ListBox1.Items.Count - 1
                    s += ListBox1.Items(i).ToString + vbNewLine
                Next
                'クリップボードにコピーする
                Clipboard.SetDataObject(s)
            End If
        End If
    End Sub

End Class
