' Shows a modal list for picking a customer or a supplier, and returns the chosen code and its
' position in the full list to the caller. ShowForm loads every partner row into shared state,
' fills the list with fixed-width lines, shows the one shared form instance, and once the form is
' hidden parses the code back out of the selected line. The key handlers on the two name boxes run
' a search when an input-method sequence ends in a period, replacing the list with matching rows,
' or restore the full list when the box is empty. The list box closes the dialog on Enter or
' double-click and jumps to a code as digits are typed.
Imports Utility.MyString

Public NotInheritable Class SelectPartnerForm
    Inherits BaseSmallForm2
    '選択結果　0:OK 1:キャンセル
    Private Shared okFlag As Integer = 0
    Private Shared storeCode As Integer = 0
    '選択得意先/仕入先コードタイプ
    Private Shared partnerCodeType As Integer = 0
    '選択得意先/仕入先コード
    Private Shared partnerCode As Integer = 0
    '選択インデックス
    Private Shared selectedIndex As Integer = 0
    ''' <summary>
    ''' Full partner rows from the last ShowForm call; the search handlers refill the list from
    ''' these when the search text is empty.
    ''' </summary>
    Private Shared dr As DataRow() = Nothing
    '並び順
    Private Shared listIndex As Double() = Nothing
    '編集フラグ
    Private Shared editFlag As Integer = 0
    ''' <summary>
    ''' Same states as editFlag, kept separately for the half-width kana box.
    ''' </summary>
    Private Shared kanaEditFlag As Integer = 0

    ''' <summary>
    ''' The one form reused by every ShowForm call, which is why ShowForm clears the boxes and the
    ''' list before each use.
    ''' </summary>
    Private Shared _instance As New SelectPartnerForm

    ''' <summary>
    ''' Digits typed into the list box within two seconds of each other, used to jump to a code.
    ''' </summary>
    Private listKey As String = Nothing ' 有効なList項目の先頭文字列
    ''' <summary>
    ''' Times the gap between digit keys; it is reset and restarted after every digit.
    ''' </summary>
    Private sw As Stopwatch = Stopwatch.StartNew

    Private Sub New()
        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' フォーム表示
    ''' </summary>
    ''' <param name="parent">[IN]親フォーム</param>
    ''' <returns>0:OK/1:NG</returns>
    Public Shared Function ShowForm(ByVal parent As Form, ByVal storeCode As Integer, ByVal partnerCodeType As Integer, _
                                    ByRef partnerCode As Integer, ByRef selectedIndex As Integer) As Integer

        ' Starts as failure; only an OK with a nonzero code turns it into 0.
        ShowForm = 1
        okFlag = 0
        ' The class prefix is needed because the parameters share these names; without it the
        ' assignments would target the parameters.
        SelectPartnerForm.storeCode = storeCode
        SelectPartnerForm.partnerCodeType = partnerCodeType
        SelectPartnerForm.partnerCode = partnerCode
        SelectPartnerForm.selectedIndex = selectedIndex

        Dim cnt As Integer
        Dim i As Integer
        With _instance
            ' Code type 1 means customers, loaded per store; any other value means suppliers,
            ' which take no store code.
            If partnerCodeType = 1 Then
                .Text = "得意先選択画面"
            Else
                .Text = "仕入先選択画面"
            End If
            .PartnerNameBox.Text = ""
            .PartnerNameKanaBox.Text = ""
            .ListBox1.Items.Clear()
            .ListBox1.Enabled = True

            listIndex = Nothing

            Dim r As Integer = 0
            'データベースから得意先(仕入先)のDataRowを取得
            If partnerCodeType = 1 Then
                r = DB.GetCustomerInfo(storeCode, dr)
            Else
                r = DB.GetSupplierInfo(dr)
            End If
            ' A failed call or no rows leaves the list empty, but the dialog is still shown.
            If r = 0 AndAlso Not dr Is Nothing AndAlso dr.Length > 0 Then
                ' Sized one per row so listIndex(cnt) lines up with dr(cnt) and with list line
                ' cnt.
                ReDim listIndex(dr.Length - 1)
                For cnt = 0 To dr.Length - 1
                    Dim payday As String = ""
                    ' Each of the three pay-day slots is two spaces when the value is null or "0";
                    ' otherwise the value goes through PadLeft2 with width 2.
                    If dr(cnt)("PayDay1") Is System.DBNull.Value OrElse dr(cnt)("PayDay1").ToString = "0" Then
                        payday = "  "
                    Else
                        payday = PadLeft2(dr(cnt)("PayDay1").ToString, 2)
                    End If
                    If dr(cnt)("PayDay2") Is System.DBNull.Value OrElse dr(cnt)("PayDay2").ToString = "0" Then
                        payday &= "  "
                    Else
                        payday &= PadLeft2(dr(cnt)("PayDay2").ToString, 2)
                    End If
                    If dr(cnt)("PayDay3") Is System.DBNull.Value OrElse dr(cnt)("PayDay3").ToString = "0" Then
                        payday &= "  "
                    Else
                        payday &= PadLeft2(dr(cnt)("PayDay3").ToString, 2)
                    End If

                    If partnerCodeType = 1 Then
                        ' The code is right-aligned in the first ten characters; ShowForm and the
                        ' digit jump both read the code back from those ten characters.
                        .ListBox1.Items.Add(dr(cnt)("CustomerCode").ToString.PadLeft(10) & " | " & PadRight(dr(cnt)("Name").ToString, 40) & payday)
                        Double.TryParse(dr(cnt)("CustomerCode").ToString(), listIndex(cnt))
                    Else
                        .ListBox1.Items.Add(dr(cnt)("SupplierCode").ToString.PadLeft(10) & " | " & PadRight(dr(cnt)("Name").ToString, 40) & payday)
                        Double.TryParse(dr(cnt)("SupplierCode").ToString(), listIndex(cnt))
                    End If
                Next
                ' An incoming index of 0 or one past the end is not applied, so the list starts
                ' with no selection.
                If selectedIndex > 0 AndAlso selectedIndex < .ListBox1.Items.Count Then
                    .ListBox1.SelectedIndex = selectedIndex
                End If
                .PartnerNameBox.Select()
                .PartnerNameBox.Focus()
            End If
            '子フォームを表示する
            .ShowDialog(parent)
        End With

        If okFlag = 1 Then
            Dim temp As String
            If _instance.ListBox1.Items.Count > 0 Then
                i = _instance.ListBox1.SelectedIndex
                ' The index is checked against dr, the full list, even when a search has left
                ' fewer lines showing.
                If Not dr Is Nothing AndAlso dr.Length > 0 AndAlso i >= 0 AndAlso i < dr.Length Then
                    temp = _instance.ListBox1.SelectedItem.ToString.Substring(0, 10)
                    ' partnerCode here is the ByRef parameter, so the parsed code goes back to the
                    ' caller; leading spaces from the padding do not stop the parse.
                    Integer.TryParse(temp, partnerCode)
                    ' Looks the code up in the full list so the returned index points into dr even
                    ' if the line came from a search. For example, picking code 42 after a search
                    ' finds it at whatever position 42 holds in listIndex, not its position among
                    ' the search results.
                    Dim k As Integer = If(listIndex Is Nothing, -1, Array.IndexOf(listIndex, CDbl(partnerCode)))
                    If k >= 0 Then selectedIndex = k
                End If
            End If
            ' If OK was pressed with nothing selected, partnerCode keeps the value the caller
            ' passed in, so a nonzero incoming code still gives 0.
            If partnerCode <> 0 Then
                ShowForm = 0
            End If
        Else
            ' A cancel always hands back code 0 with result 1.
            partnerCode = 0
        End If
    End Function

    'Enterで選択終わり。数字で絞り込み
    Private Sub ListBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        ' Chr(27) is Escape. Enter without shift accepts; with shift it moves focus back to the
        ' kana box.
        If e.KeyChar = vbCr Or e.KeyChar = Chr(27) Then
            If e.KeyChar = vbCr Then
                If shiftFlag = False Then
                    okFlag = 1
                    Me.HideForm()
                Else
                    PartnerNameKanaBox.Select()
                    PartnerNameKanaBox.Focus()
                End If
            Else
                okFlag = 0
                Me.HideForm()
            End If
        ElseIf e.KeyChar >= "0"c AndAlso e.KeyChar <= "9"c Then
            ' 数字の場合
            If sw.ElapsedMilliseconds < 2000 Then
                ' 2000ms以内の連続キー入力なら文字を連結する
                listKey += e.KeyChar
            Else
                ' 初回キー入力
                listKey = e.KeyChar
            End If
            ' For example, typing 1 then 2 within two seconds gives key "12" and selects the first
            ' line whose code column parses to 12; a key of 0 alone is ignored.
            Dim intKey As Integer = -1
            ' 有効なList項目の先頭文字列と比較
            If Integer.TryParse(listKey, intKey) AndAlso intKey > 0 AndAlso Not listIndex Is Nothing AndAlso listIndex.Length > 0 Then
                Dim i As Integer
                Dim code As Double
                ' Scans the lines now shown rather than listIndex, so the jump also works on
                ' search results.
                For i = 0 To ListBox1.Items.Count - 1
                    If Double.TryParse(ListBox1.Items(i).ToString.Substring(0, 10), code) AndAlso code = intKey Then
                        ListBox1.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If
            ' Restarting after every digit makes the two-second window count from the last key,
            ' not from the first.
            sw.Reset()
            sw.Start()
        Else
            ' 数字以外なら連結文字列をクリア
            listKey = ""
        End If
    End Sub

    'ダブルクリックしたら選択終わり
    Private Sub ListBox1_DoubleClick(sender As Object, e As System.EventArgs) Handles ListBox1.DoubleClick
        okFlag = 1
        Me.HideForm()
    End Sub
    Private Sub ListBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Enter
        ' Clearing on focus changes keeps digits typed before leaving the list from joining later
        ' ones.
        sw.Reset()
        listKey = ""
    End Sub
    Private Sub ListBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Leave
        sw.Reset()
        listKey = ""
    End Sub

    '得意先名 Enter処理
    Private Sub PartnerNameBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PartnerNameBox.KeyPress
        ' Enter, Escape and both the ASCII and full-width periods are consumed here so none of
        ' them reach the text.
        If e.KeyChar = vbCr Or e.KeyChar = "。" Or e.KeyChar = Chr(27) Or e.KeyChar = "." Then
            e.Handled = True
            If e.KeyChar = vbCr Then
                If shiftFlag = False Then
                    PartnerNameKanaBox.Select()
                    PartnerNameKanaBox.Focus()
                End If
            ElseIf e.KeyChar = "." OrElse e.KeyChar = "。" Then
                ' The period only completes the search trigger if KeyUp already moved the state to
                ' 2; otherwise it is swallowed.
                If editFlag = 2 Then editFlag = 3
            Else
                okFlag = 0
                Me.HideForm()
            End If
        End If
    End Sub

    Private Sub PartnerNameBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PartnerNameBox.KeyDown
        ' With the input method off or disabled no composition runs, so the state is left
        ' unchanged and no search sequence can start.
        If CType(sender, TextBox).ImeMode = Windows.Forms.ImeMode.Off Or CType(sender, TextBox).ImeMode = Windows.Forms.ImeMode.Disable Then
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.ProcessKey
                ' ProcessKey means the input method is handling the key, which marks a composition
                ' in progress.
                If editFlag < 1 Then editFlag = 1
        End Select
    End Sub
    Private Sub PartnerNameBox_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PartnerNameBox.KeyUp
        If editFlag = 1 AndAlso Me.ActiveControl.ImeMode = Windows.Forms.ImeMode.Hiragana Then
            ' A period during Hiragana composition sends Enter to commit the text and moves to
            ' state 2.
            If e.KeyCode = Keys.OemPeriod OrElse e.KeyCode = Keys.Decimal Then
                editFlag = 2
                My.Computer.Keyboard.SendKeys("{ENTER}")
                Exit Sub
            End If
        End If
        ' Runs only in state 3, so a plain Enter with no period sequence does not search.
        If e.KeyCode = Keys.Enter AndAlso editFlag = 3 AndAlso e.KeyCode = Keys.Enter Then
            editFlag = 0
            ListBox1.Items.Clear()
            ' The kana box is cleared so the list shows the result of one box only.
            PartnerNameKanaBox.Text = ""
            Dim str As String = PartnerNameBox.Text.TrimStart().TrimEnd()
            If str.Length > 0 Then
                ' Builds a contains-match filter; single quotes are doubled so the name cannot end
                ' the quoted literal. For example, O'Hara becomes Name LIKE '%O''Hara%'.
                str = "Name LIKE '%" + str.Replace("'", "''") + "%'"
                Dim tmp() As DataRow = Nothing
                Dim code As Double = 0
                Dim maxCode As Double = 0
                Dim r As Integer = 0
                'データベースから得意先(仕入先)のDataRowを取得
                If partnerCodeType = 1 Then
                    ' The filter string goes to the same search call whether it targets Name or
                    ' NameKana.
                    r = DB.SearchCustomerInfoByCustomerName(storeCode, str, tmp)
                Else
                    r = DB.SearchSupplierInfoBySupplierName(str, tmp)
                End If
                ' A search with no hits or a failed call leaves the list empty; dr and listIndex
                ' are not replaced.
                If r = 0 AndAlso Not tmp Is Nothing AndAlso tmp.Length > 0 Then
                    Dim cnt As Integer
                    For cnt = 0 To tmp.Length - 1
                        Dim payday As String = ""
                        If tmp(cnt)("PayDay1") Is System.DBNull.Value OrElse tmp(cnt)("PayDay1").ToString = "0" Then
                            payday = "  "
                        Else
                            payday = PadLeft2(tmp(cnt)("PayDay1").ToString, 2)
                        End If
                        If tmp(cnt)("PayDay2") Is System.DBNull.Value OrElse tmp(cnt)("PayDay2").ToString = "0" Then
                            payday &= "  "
                        Else
                            payday &= PadLeft2(tmp(cnt)("PayDay2").ToString, 2)
                        End If
                        If tmp(cnt)("PayDay3") Is System.DBNull.Value OrElse tmp(cnt)("PayDay3").ToString = "0" Then
                            payday &= "  "
                        Else
                            payday &= PadLeft2(tmp(cnt)("PayDay3").ToString, 2)
                        End If

                        If partnerCodeType = 1 Then
                            ListBox1.Items.Add(tmp(cnt)("CustomerCode").ToString.PadLeft(10) & " | " & PadRight(tmp(cnt)("Name").ToString, 40) & payday)
                        Else
                            ListBox1.Items.Add(tmp(cnt)("SupplierCode").ToString.PadLeft(10) & " | " & PadRight(tmp(cnt)("Name").ToString, 40) & payday)
                        End If
                    Next
                End If
            Else
                ' An empty box restores the full list from dr without querying again.
                If Not dr Is Nothing AndAlso dr.Length > 0 Then
                    Dim cnt As Integer
                    For cnt = 0 To dr.Length - 1
                        Dim payday As String = ""
                        If dr(cnt)("PayDay1") Is System.DBNull.Value OrElse dr(cnt)("PayDay1").ToString = "0" Then
                            payday = "  "
                        Else
                            payday = PadLeft2(dr(cnt)("PayDay1").ToString, 2)
                        End If
                        If dr(cnt)("PayDay2") Is System.DBNull.Value OrElse dr(cnt)("PayDay2").ToString = "0" Then
                            payday &= "  "
                        Else
                            payday &= PadLeft2(dr(cnt)("PayDay2").ToString, 2)
                        End If
                        If dr(cnt)("PayDay3") Is System.DBNull.Value OrElse dr(cnt)("PayDay3").ToString = "0" Then
                            payday &= "  "
                        Else
                            payday &= PadLeft2(dr(cnt)("PayDay3").ToString, 2)
                        End If

                        If partnerCodeType = 1 Then
                            ListBox1.Items.Add(dr(cnt)("CustomerCode").ToString.PadLeft(10) & " | " & PadRight(dr(cnt)("Name").ToString, 40) & payday)
                        Else
                            ListBox1.Items.Add(dr(cnt)("SupplierCode").ToString.PadLeft(10) & " | " & PadRight(dr(cnt)("Name").ToString, 40) & payday)
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    '得意先名（半角カナ） Enter処理
    Private Sub PartnerNameKanaBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PartnerNameKanaBox.KeyPress
        ' The half-width period and the ASCII period act as the search trigger here; Escape
        ' cancels the dialog.
        If e.KeyChar = vbCr Or (e.KeyChar = "｡") Or (e.KeyChar = Chr(27)) Or e.KeyChar = "." Then
            e.Handled = True
            If e.KeyChar = vbCr Then
                If shiftFlag = False Then
                    ListBox1.Select()
                    ListBox1.Focus()
                    ' Moving into the list selects the first line when nothing is selected, so
                    ' Enter on the list then has a line to accept.
                    If ListBox1.SelectedIndex < 0 AndAlso ListBox1.Items.Count > 0 Then
                        ListBox1.SelectedIndex = 0
                    End If
                Else
                    PartnerNameBox.Select()
                    PartnerNameBox.Focus()
                End If
            ElseIf e.KeyChar = "." OrElse e.KeyChar = "｡" Then
                ' Completes the kana trigger only from state 2, the same as the name box.
                If kanaEditFlag = 2 Then kanaEditFlag = 3
            Else
                okFlag = 0
                Me.HideForm()
            End If
        End If
    End Sub

    Private Sub PartnerNameKanaBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PartnerNameKanaBox.KeyDown
        If CType(sender, TextBox).ImeMode = Windows.Forms.ImeMode.Off Or CType(sender, TextBox).ImeMode = Windows.Forms.ImeMode.Disable Then
            ' Switches the box to half-width katakana input so the keys that follow compose kana.
            PartnerNameKanaBox.ImeMode = Windows.Forms.ImeMode.KatakanaHalf
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.ProcessKey
                If kanaEditFlag < 1 Then kanaEditFlag = 1
        End Select
    End Sub
    Private Sub PartnerNameKanaBox_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PartnerNameKanaBox.KeyUp
        If kanaEditFlag = 1 AndAlso Me.ActiveControl.ImeMode = Windows.Forms.ImeMode.KatakanaHalf Then
            If e.KeyCode = Keys.OemPeriod OrElse e.KeyCode = Keys.Decimal Then
                kanaEditFlag = 2
                ' A period during half-width kana composition commits it with Enter and moves to
                ' state 2.
                My.Computer.Keyboard.SendKeys("{ENTER}")
                Exit Sub
            End If
        End If
        If kanaEditFlag = 1 AndAlso Me.ActiveControl.ImeMode = Windows.Forms.ImeMode.KatakanaHalf Then
            ' Space or Convert also commits with Enter but leaves the state at 1, so no search
            ' starts.
            If e.KeyCode = Keys.Space OrElse e.KeyCode = Keys.IMEConvert Then
                My.Computer.Keyboard.SendKeys("{ENTER}")
                Exit Sub
            End If
        End If
        If e.KeyCode = Keys.Enter AndAlso kanaEditFlag = 3 AndAlso e.KeyCode = Keys.Enter Then
            kanaEditFlag = 0
            ListBox1.Items.Clear()
            PartnerNameBox.Text = ""
            Dim str As String = PartnerNameKanaBox.Text.TrimStart().TrimEnd()
            If str.Length > 0 Then
                ' Kana search is a prefix match (text then %), while the name search matches
                ' anywhere in the name.
                str = "NameKana LIKE '" + str.Replace("'", "''") + "%'"
                Dim tmp() As DataRow = Nothing
                Dim r As Integer = 0
                'データベースから得意先(仕入先)のDataRowを取得
                If partnerCodeType = 1 Then
                    r = DB.SearchCustomerInfoByCustomerName(storeCode, str, tmp)
                Else
                    r = DB.SearchSupplierInfoBySupplierName(str, tmp)
                End If
                If r = 0 AndAlso Not tmp Is Nothing AndAlso tmp.Length > 0 Then
                    Dim cnt As Integer
                    For cnt = 0 To tmp.Length - 1
                        Dim payday As String = ""
                        If tmp(cnt)("PayDay1") Is System.DBNull.Value OrElse tmp(cnt)("PayDay1").ToString = "0" Then
                            payday = "  "
                        Else
                            payday = PadLeft2(tmp(cnt)("PayDay1").ToString, 2)
                        End If
                        If tmp(cnt)("PayDay2") Is System.DBNull.Value OrElse tmp(cnt)("PayDay2").ToString = "0" Then
                            payday &= "  "
                        Else
                            payday &= PadLeft2(tmp(cnt)("PayDay2").ToString, 2)
                        End If
                        If tmp(cnt)("PayDay3") Is System.DBNull.Value OrElse tmp(cnt)("PayDay3").ToString = "0" Then
                            payday &= "  "
                        Else
                            payday &= PadLeft2(tmp(cnt)("PayDay3").ToString, 2)
                        End If

                        If partnerCodeType = 1 Then
                            ListBox1.Items.Add(tmp(cnt)("CustomerCode").ToString.PadLeft(10) & " | " & PadRight(tmp(cnt)("Name").ToString, 40) & payday)
                        Else
                            ListBox1.Items.Add(tmp(cnt)("SupplierCode").ToString.PadLeft(10) & " | " & PadRight(tmp(cnt)("Name").ToString, 40) & payday)
                        End If
                    Next
                End If
            Else
                ' With an empty kana box the full list comes back from dr, as in the name box
                ' handler.
                If Not dr Is Nothing AndAlso dr.Length > 0 Then
                    Dim cnt As Integer
                    For cnt = 0 To dr.Length - 1
                        Dim payday As String = ""
                        If dr(cnt)("PayDay1") Is System.DBNull.Value OrElse dr(cnt)("PayDay1").ToString = "0" Then
                            payday = "  "
                        Else
                            payday = PadLeft2(dr(cnt)("PayDay1").ToString, 2)
                        End If
                        If dr(cnt)("PayDay2") Is System.DBNull.Value OrElse dr(cnt)("PayDay2").ToString = "0" Then
                            payday &= "  "
                        Else
                            payday &= PadLeft2(dr(cnt)("PayDay2").ToString, 2)
                        End If
                        If dr(cnt)("PayDay3") Is System.DBNull.Value OrElse dr(cnt)("PayDay3").ToString = "0" Then
                            payday &= "  "
                        Else
                            payday &= PadLeft2(dr(cnt)("PayDay3").ToString, 2)
                        End If

                        If partnerCodeType = 1 Then
                            ListBox1.Items.Add(dr(cnt)("CustomerCode").ToString.PadLeft(10) & " | " & PadRight(dr(cnt)("Name").ToString, 40) & payday)
                        Else
                            ListBox1.Items.Add(dr(cnt)("SupplierCode").ToString.PadLeft(10) & " | " & PadRight(dr(cnt)("Name").ToString, 40) & payday)
                        End If
                    Next
                End If
            End If
        End If
    End Sub

End Class
