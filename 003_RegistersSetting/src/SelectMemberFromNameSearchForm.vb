''' <summary>
''' 会員名検索確認フォーム
''' </summary>
Public Class SelectMemberFromNameSearchForm
    ''' <summary>
    ''' 終了区分（0=キャンセル、1=OK）
    ''' </summary>
    Private Shared okFlag As Integer = 0

#Region "会員情報"
    '会員コード
    Private Shared searchMemberCode As Double() = Nothing
    '会員名
    Private Shared searchMemberName As String() = Nothing
    'メールアドレス
    Private Shared searchMemberEmail As String() = Nothing
    '審査区分
    Private Shared searchMemberPro As Boolean() = Nothing
    '残りポイント
    Private Shared searchMemberPoint As Double() = Nothing
    '無効区分
    Private Shared searchMemberDisenabled As Boolean() = Nothing
#End Region

    ''' <summary>
    ''' Tracks the IME and period-key sequence in NameBox across KeyDown, KeyPress and KeyUp: 0 is
    ''' idle, 1 means IME composition has started, 2 means a period was typed while composing, and 3
    ''' means the next Enter should run the search.
    ''' </summary>
    Private Shared editFlag As Integer = 0

    ''' <summary>Name text read on the UI thread for the running search.</summary>
    Private searchNameText As String = ""

    ''' <summary>会員名で検索し、選択された会員の情報を返します</summary>
    Public Shared Function ShowForm( _
                         ByVal owner As System.Windows.Forms.Form, _
                         ByRef memberCode As Double, _
                         ByRef memberName As String, _
                         ByRef memberEmail As String, _
                         ByRef memberPro As Boolean, _
                         ByRef memberPoint As Double, _
                         ByRef memberDisenabled As Boolean) _
                         As Integer
        ' The return value stays 1 unless a confirmed row is copied out, so cancel, Esc, F12 and
        ' OK with no selection all return 1.
        Dim ret As Integer = 1

        ' Clearing okFlag and the result arrays stops a previous call's OK or its results from
        ' leaking into this dialog.
        okFlag = 0

#Region "会員情報クリア"
        '会員コード
        searchMemberCode = Nothing
        '会員名
        searchMemberName = Nothing
        'メールアドレス
        searchMemberEmail = Nothing
        '審査区分
        searchMemberPro = Nothing
        '残りポイント
        searchMemberPoint = Nothing
        '無効区分
        searchMemberDisenabled = Nothing

#End Region

        ' The call uses the project's default form instance, so the shared arrays filled by its
        ' search thread are the same ones read back here.
        With My.Forms.SelectMemberFromNameSearchForm
            .ListBox1.Items.Clear()
            .Label2.Visible = False

            '入力フォーカスをセット
            .NameBox.Focus()
            .NameBox.Select()

            '画面を表示する
            .ShowDialog(owner)

            ' The list rows were added in the same order as the result arrays, so the selected
            ' index also indexes every array.
            If okFlag = 1 Then
                If .ListBox1.SelectedIndex >= 0 Then
                    memberCode = searchMemberCode(.ListBox1.SelectedIndex)
                    memberName = searchMemberName(.ListBox1.SelectedIndex)
                    memberEmail = searchMemberEmail(.ListBox1.SelectedIndex)
                    memberPro = searchMemberPro(.ListBox1.SelectedIndex)
                    memberPoint = searchMemberPoint(.ListBox1.SelectedIndex)
                    memberDisenabled = searchMemberDisenabled(.ListBox1.SelectedIndex)
                    ret = 0
                End If
            End If
        End With

        Return ret
    End Function

    ''' <summary>Ｆ１キーが押されたときの処理</summary>
    Protected Overrides Sub F1Button_Click()
        OKButton()
    End Sub

    ''' <summary>先に進む。</summary>
    Private Sub OKButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButtonLabel.Click
        OKButton()
    End Sub

    ''' <summary>Ｆ１２キーが押されたときの処理</summary>
    Protected Overrides Sub F12Button_Click()
        CloseButton()
    End Sub

    ''' <summary>処理を終了する。</summary>
    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        CloseButton()
    End Sub

    ''' <summary>Escキーが押されたときの処理</summary>
    Protected Overrides Sub EscapeKeyPress()
        CloseButton()
    End Sub

    ''' <summary>OKボタンが押されたときの処理</summary>
    Private Sub OKButton()

        ' okFlag is set before Close so that ShowForm, resuming after ShowDialog, sees the OK.
        okFlag = 1

        Close()
        ScreenControl.SetNonTouchTime(0)
    End Sub

    ''' <summary>終了ボタンが押されたときの処理</summary>
    Private Sub CloseButton()
        Close()
        ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            ' Shift+Enter sends focus back to the name box instead of confirming the selected row.
            If shiftFlag = False Then
                OKButton()
            Else
                NameBox.Select()
                NameBox.Focus()
            End If
        ElseIf e.KeyChar = ChrW(27) Then
            CloseButton()
        End If
    End Sub

    Private Sub PartnerNameBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NameBox.KeyPress
        ' Marking these keys handled keeps the Enter, Esc and period characters out of the name
        ' text.
        If e.KeyChar = ControlChars.Cr OrElse e.KeyChar = "。" OrElse e.KeyChar = ChrW(27) OrElse e.KeyChar = "." OrElse e.KeyChar = "．" Then
            e.Handled = True

            If e.KeyChar = ControlChars.Cr Then
                If shiftFlag = False Then

                    ListBox1.Select()
                    ListBox1.Focus()
                    ' After Enter moves focus to the list, the first row is preselected, so a
                    ' second Enter confirms it through ListBox1_KeyPress.
                    If ListBox1.SelectedIndex < 0 Then
                        If ListBox1.Items.Count > 0 Then
                            ListBox1.SelectedIndex = 0
                        End If
                    End If
                End If
            ElseIf e.KeyChar = "." OrElse e.KeyChar = "。" OrElse e.KeyChar = "．" Then
                If editFlag = 2 Then
                    editFlag = 3
                End If

                ' With the IME off, a period sets the state to 3 and sends Enter. KeyUp then takes
                ' the state-2-or-higher path, resets it to 0 and runs NameBoxSearch.
                If NameBox.ImeMode = Windows.Forms.ImeMode.Off Then
                    editFlag = 3
                    My.Computer.Keyboard.SendKeys("{ENTER}")
                End If
            Else
                okFlag = 0
                Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' キーダウンイベント
    ''' </summary>
    Private Sub PartnerNameBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NameBox.KeyDown
        ' With no active IME, there is no composition to track, so the state is reset on every
        ' key.
        If CType(sender, TextBox).ImeMode = ImeMode.Off Or CType(sender, TextBox).ImeMode = ImeMode.Disable Then
            editFlag = 0
        Else
            Select Case e.KeyCode
                Case Keys.ProcessKey
                    ' Keys.ProcessKey is reported while the IME is composing. The state moves from
                    ' 0 to 1 but never lowers a 2 or 3.
                    If editFlag < 1 Then editFlag = 1
            End Select
        End If
    End Sub

    Private Sub PartnerNameBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NameBox.KeyUp
        ' A period or keypad decimal typed during Hiragana composition sets state 2 and calls
        ' WindowsOpe.SendKeyInputEnter. The method returns early, so that keystroke does not also
        ' reach the search branch below.
        If editFlag = 1 OrElse editFlag = 2 Then
            If Me.ActiveControl.ImeMode = System.Windows.Forms.ImeMode.Hiragana Then
                If e.KeyCode = Keys.OemPeriod OrElse e.KeyCode = Keys.Decimal Then
                    editFlag = 2
                    WindowsOpe.SendKeyInputEnter()
                    Exit Sub
                End If
            End If
        End If

        If editFlag >= 2 Then
            ' NumLock releases leave a pending state untouched, so the key that follows can still
            ' start the search.
            If e.KeyCode <> Keys.NumLock Then
                editFlag = 0
            End If
            If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.OemPeriod OrElse e.KeyCode = Keys.Decimal Then
                NameBoxSearch() '会員名称が入力されていれば検索開始
                editFlag = 0
            End If
        Else
            If e.KeyCode = Keys.Enter Then
                If editFlag = 3 Then
                    If e.KeyCode = Keys.Enter Then
                        editFlag = 0
                        NameBoxSearch() '会員名称が入力されていれば検索開始
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' 名前検索
    ''' </summary>
    Private Sub NameBoxSearch()

        Label2.Visible = False
        Label2.Text = ""

        ' Text that is only spaces starts nothing. The list is cleared only when a real search
        ' begins, which keeps the old rows visible otherwise.
        If NameBox.Text.TrimStart().TrimEnd().Length > 0 Then
            ListBox1.Items.Clear()
            ' SearchOK and SearchNG enable the box again, so only one search runs at a time.
            NameBox.Enabled = False
            SearchStart()
        End If
    End Sub

    Public Sub SearchStart()
        ' The search runs on a background thread, so the dialog stays responsive. IsBackground
        ' keeps it from holding the process open at exit.
        Dim thread As Threading.Thread = New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf Search))
        thread.Name = "SearchMemberFromName"
        thread.IsBackground = True
        thread.Start()
    End Sub
    ''' <summary>
    ''' 検索中の制御
    ''' </summary>
    Private Sub SearchOn()

        ' Controls may only be touched on the UI thread. Invoke waits for completion, so
        ' searchNameText is already set when Search reads it.
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf SearchOn))
        Else
            searchNameText = NameBox.Text.TrimStart().TrimEnd()
            Label2.Visible = True
            Label2.Text = "検索中"
        End If

    End Sub
    ''' <summary>
    ''' 検索完了時のコントロールの制御
    ''' </summary>
    Private Sub SearchOK()

        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf SearchOK))
        Else
            ' Rows are only listed when the result arrays are non-empty and their lengths agree.
            If searchMemberCode.Length > 0 AndAlso searchMemberCode.Length = searchMemberName.Length AndAlso _
                searchMemberCode.Length = searchMemberPoint.Length AndAlso searchMemberCode.Length = searchMemberDisenabled.Length Then

                For i As Integer = 0 To searchMemberCode.Length - 1
                    ' Each row joins the padded code (13), name (20) and points (10) with "|",
                    ' then "消" for a disabled member or two spaces otherwise. For example, code
                    ' 12, name 山田, points 50 and not disabled gives the three padded fields
                    ' followed by "|  ".
                    ListBox1.Items.Add(MyString.PadLeft(searchMemberCode(i).ToString, 13) & "|" & MyString.PadLeft(searchMemberName(i), 20) & "|" & _
                             MyString.PadLeft(searchMemberPoint(i).ToString, 10) & "|" & IIf(searchMemberDisenabled(i) = True, "消", "  "))
                Next
            End If

            NameBox.Enabled = True
            NameBox.Select()
            NameBox.Focus()

            ' The completion text is set but the label is hidden at once, so only a failure
            ' message stays visible.
            Label2.Text = "検索完了"
            Label2.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' 検索フェール
    ''' </summary>
    Private Sub SearchNG()

        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf SearchNG))
        Else
            NameBox.Enabled = True
            NameBox.Select()
            NameBox.Focus()
            ' Label2 is left visible from SearchOn, so the failure text shows to the user.
            Label2.Text = "検索失敗"
        End If
    End Sub
    ''' <summary>
    ''' 名前検索
    ''' </summary>
    Private Sub Search()

        SearchOn()
        ' Search reads the value captured by SearchOn rather than touching NameBox from this
        ' worker thread.
        Dim tmpStr As String = searchNameText

        If tmpStr.Length > 0 Then
            '検索文字列
            tmpStr = "MemberName LIKE '%" & tmpStr.Replace("'", "''") & "%'"

            '会員情報をクリア
            searchMemberCode = Nothing
            ' The arrays are cleared before the lookup, so a failed call cannot leave the previous
            ' results behind.
            searchMemberName = Nothing
            searchMemberEmail = Nothing
            searchMemberPro = Nothing
            searchMemberPoint = Nothing
            searchMemberDisenabled = Nothing

            ' A return of 0 from GetMemberInfoByMemberName leads to SearchOK, and any other value
            ' to SearchNG. Both re-enable NameBox.
            If Not tmpStr Is Nothing AndAlso tmpStr.Length > 0 AndAlso SendComMember.GetMemberInfoByMemberName(tmpStr, searchMemberCode, searchMemberName, searchMemberEmail, searchMemberPro, searchMemberPoint, searchMemberDisenabled) = 0 Then
                SearchOK()
            Else
                SearchNG()
            End If
        End If
        ' This call runs whether or not a search was made, after the UI thread has finished
        ' updating.
        ScreenControl.SetNonTouchTime(0)
    End Sub
End Class
