' Runs a modal member-lookup dialog. ShowForm copies the caller's member fields into shared
' fields, lays out the default form instance and shows it, then copies the fields back only when a
' confirm action set okFlag to 1 and memberCode is nonzero. Each search runs Search on a
' background thread, which queries SendComMember by member number or by phone number and passes
' the outcome to SearchOK or SearchNG; both marshal back to the UI thread to update MemberLabel
' and Label1. Phone searches go through SelectMemberForm to pick one candidate, then through
' RegetMemberInfo, which repeats a number search and polls Label1 until it leaves the searching
' text. Function keys and button labels call the same private action methods, including the
' temporary-member choices that set negative member codes.
Option Strict Off

Public Class SearchMemberForm
    Inherits BaseSmallForm1


    ''' <summary>
    ''' A shared initializer runs once for the class, so the store number is read from Config only
    ''' on first use, not on each ShowForm call.
    ''' </summary>
    Private Shared storeCode As Integer = CInt(Config.GetStoreNo)
    Private Shared trainingMode As Boolean = False
    Private Shared ownerRegFlag As Boolean = False
    ''' <summary>
    ''' The current member's number. 0 means no member; -1, -2 and -3 are set by the
    ''' temporary-member buttons F2, F3 and F4. Values above 0 are the only ones the lookup, edit,
    ''' print and history actions accept.
    ''' </summary>
    Private Shared memberCode As Double = 0
    Private Shared memberName As String = Nothing
    Private Shared memberEmail As String = Nothing
    Private Shared memberPro As Boolean = False
    Private Shared memberPoint As Double = 0
    Private Shared memberDisenabled As Boolean = False
    ''' <summary>
    ''' Nothing on a Date gives its default value. SearchOK tests against that default to leave out
    ''' the last-purchase line.
    ''' </summary>
    Private Shared memberLastBuyDay As Date = Nothing
    Private Shared memberLastTotal As Double = 0
    Private Shared memberLastRegi As Integer = 0
    Private Shared memberPhone As String = Nothing
    ''' <summary>
    ''' When True, a successful search calls OKButton at once, so a valid member confirms the dialog
    ''' without a key press.
    ''' </summary>
    Private Shared autoF1 As Boolean = False

    ''' <summary>
    ''' Set to 1 only by OKButton and the F2, F3 and F4 temporary-member actions. ShowForm clears it
    ''' before each showing, so closing any other way returns 1 to the caller.
    ''' </summary>
    Private Shared okFlag As Integer = 0

    ''' <summary>
    ''' Search mode: 0 searches by the member number typed in InputTextBox, 1 by phone number, and
    ''' -1 repeats a lookup for the memberCode already held, without parsing the input box.
    ''' </summary>
    Private Shared searchFlag As Integer = 0
    ''' <summary>
    ''' Candidate lists filled by a phone search and handed to SelectMemberForm.
    ''' SetMemberInfoByPhoneCode resets them to Nothing before each query, so an earlier result
    ''' cannot be shown again.
    ''' </summary>
    Private Shared searchMemberCode As Double() = Nothing
    Private Shared searchMemberName As String() = Nothing
    Private Shared searchMemberEmail As String() = Nothing
    Private Shared searchMemberPro As Boolean() = Nothing
    Private Shared searchMemberPoint As Double() = Nothing
    Private Shared searchMemberDisenabled As Boolean() = Nothing

    Public Shared Function ShowForm(ByVal owner As Form, _
            ByVal trainingMode As Boolean, _
            ByVal ownerRegFlag As Boolean, _
            ByVal initialInputValue As String, _
            ByRef memberCode As Double, _
            ByRef memberName As String, _
            ByRef memberEmail As String, _
            ByRef memberPro As Boolean, _
            ByRef memberPoint As Double, _
            ByRef memberDisenabled As Boolean, _
            ByRef memberLastBuyDay As Date, _
            ByRef memberLastTotal As Double, _
            ByRef memberLastRegi As Integer, _
            ByVal autoF1 As Boolean, _
            Optional ByVal touchKey As Boolean = False) As Integer

        ' Scale factor for the touch layout sizes. At 1, each stacked button gap is 2 * 1 + 4 = 6
        ' pixels.
        Const width As Integer = 1

        ' Both flags are shared, so they are cleared here so that nothing from the previous
        ' showing carries over.
        SearchMemberForm.okFlag = 0
        SearchMemberForm.searchFlag = 0

        SearchMemberForm.trainingMode = trainingMode
        SearchMemberForm.ownerRegFlag = ownerRegFlag
        SearchMemberForm.memberCode = memberCode
        SearchMemberForm.memberName = memberName
        SearchMemberForm.memberEmail = memberEmail
        SearchMemberForm.memberPro = memberPro
        SearchMemberForm.memberPoint = memberPoint
        SearchMemberForm.memberDisenabled = memberDisenabled
        SearchMemberForm.memberLastBuyDay = memberLastBuyDay
        SearchMemberForm.memberLastTotal = memberLastTotal
        SearchMemberForm.memberLastRegi = memberLastRegi
        ' The caller passes no phone value, so the phone field starts empty and is filled only by
        ' a successful number lookup.
        SearchMemberForm.memberPhone = ""
        SearchMemberForm.autoF1 = autoF1

        With SearchMemberForm
            .InputTextBox.Value = initialInputValue
            .InputTextBox.Enabled = True
            .InputTextBox.Focus()
            .InputTextBox.Select()
            ' Forces member-number mode. If RadioButton1 was already checked, no CheckedChanged
            ' event fires, which is why searchFlag is set to 0 above.
            .RadioButton1.Checked = True
            ' A non-empty, nonzero initial value starts a background search at once; otherwise the
            ' member display starts blank.
            If .InputTextBox.Value <> "" AndAlso .InputTextBox.Value <> "0" Then
                .InputTextBox_PressEnter()
            Else
                .MemberLabel.Text = ""
            End If
            .Label1.Text = ""

            ' The member-info edit button exists only when the point-edit setting is above 0. F10
            ' and the button's click handler test the same setting again.
            If Config.GetPointEdit > 0 Then
                .MemberInfoEditButtonLabel.Enabled = True
                .MemberInfoEditButtonLabel.Visible = True
            Else
                .MemberInfoEditButtonLabel.Enabled = False
                .MemberInfoEditButtonLabel.Visible = False
            End If

            ' The point-log button is offered only when these two configured addresses are equal.
            ' F11 checks the button's Enabled state instead of re-reading Config.
            If Config.GetPointConnectAddress = Config.GetWaitAddress Then
                .PointLogButtonLabel.Enabled = True
                .PointLogButtonLabel.Visible = True
            Else
                .PointLogButtonLabel.Enabled = False
                .PointLogButtonLabel.Visible = False
            End If

            ' When the caller is the register, the confirm and temporary-member buttons get
            ' captions. Otherwise their captions are empty, and F2Button, F3Button and F4Button
            ' treat an empty caption as disabled.
            If ownerRegFlag Then
                .OKButtonLabel.LText = "確定（レジ続行）"
                .F2ButtonLabel.LText = "仮会員扱い"
                ' The mail and trade-member temporary choices are offered only when mail
                ' membership is configured on.
                If Config.GetMailMemberUse Then
                    .F3ButtonLabel.LText = "仮メール会員扱い"
                    .F4ButtonLabel.LText = "仮業務店会員扱い"
                Else
                    .F3ButtonLabel.LText = ""
                    .F4ButtonLabel.LText = ""
                End If
                .BuyLogButtonLabel.LText = "レジ買物履歴..."
            Else
                .OKButtonLabel.LText = ""
                .F2ButtonLabel.LText = ""
                .F3ButtonLabel.LText = ""
                .F4ButtonLabel.LText = ""
                .BuyLogButtonLabel.LText = "買物履歴..."
            End If

            ' The touch layout enlarges the form and stacks the buttons at 59 pixels each. Each
            ' Top is the previous button's Top plus its height plus 6. For example, if
            ' OKButtonLabel.Top is T, then F2 is at T+65 and F3 at T+130.
            If touchKey Then
                'タッチキーを追加する
                .ClientSize = New System.Drawing.Size(759, 685)
                .TenKeyButtonLabel1.Visible = True

                .OKButtonLabel.Height = 59 * width

                .F2ButtonLabel.Height = (.OKButtonLabel.Height)
                .F2ButtonLabel.Top = (.OKButtonLabel.Top) + (.OKButtonLabel.Height) + (2 * width) + 4

                .F3ButtonLabel.Height = (.OKButtonLabel.Height)
                .F3ButtonLabel.Top = (.F2ButtonLabel.Top) + (.F2ButtonLabel.Height) + (2 * width) + 4

                .F4ButtonLabel.Height = (.OKButtonLabel.Height)
                .F4ButtonLabel.Top = (.F3ButtonLabel.Top) + (.F3ButtonLabel.Height) + (2 * width) + 4

                .WritePointButtonLabel.Height = (.OKButtonLabel.Height)
                .WritePointButtonLabel.Top = (.F4ButtonLabel.Top) + (.F4ButtonLabel.Height) + (2 * width) + 4

                .F6ButtonLabel.Height = (.OKButtonLabel.Height)
                .F6ButtonLabel.Top = (.WritePointButtonLabel.Top) + (.WritePointButtonLabel.Height) + (2 * width) + 4

                .NameSearchButtonLabel.Height = (.OKButtonLabel.Height)

                .EditButtonLabel.Height = (.OKButtonLabel.Height)
                ' A second stack (Edit, BuyLog, MemberInfoEdit, PointLog, Close) also starts 65
                ' pixels below OKButtonLabel's top.
                .EditButtonLabel.Top = (.OKButtonLabel.Top) + (.OKButtonLabel.Height) + (2 * width) + 4

                .BuyLogButtonLabel.Height = (.OKButtonLabel.Height)
                .BuyLogButtonLabel.Top = (.EditButtonLabel.Top) + (.EditButtonLabel.Height) + (2 * width) + 4

                .MemberInfoEditButtonLabel.Height = (.OKButtonLabel.Height)
                .MemberInfoEditButtonLabel.Top = (.BuyLogButtonLabel.Top) + (.BuyLogButtonLabel.Height) + (2 * width) + 4

                .PointLogButtonLabel.Height = (.OKButtonLabel.Height)
                .PointLogButtonLabel.Top = (.MemberInfoEditButtonLabel.Top) + (.MemberInfoEditButtonLabel.Height) + (2 * width) + 4

                .CloseButtonLabel.Height = (.OKButtonLabel.Height)
                .CloseButtonLabel.Top = (.PointLogButtonLabel.Top) + (.PointLogButtonLabel.Height) + (2 * width) + 4

                ' ButtonLabel1 continues the first stack, below F6ButtonLabel.
                .ButtonLabel1.Top = (.F6ButtonLabel.Top + .F6ButtonLabel.Height) + (2 * width) + 4
                .ButtonLabel1.Height = (.OKButtonLabel.Height)
            Else
                'タッチキーを追加しない
                .ClientSize = New System.Drawing.Size(468, 475 * width)
                .TenKeyButtonLabel1.Visible = False
            End If

            ' Blocks until the dialog closes. All the member fields below reflect what the user
            ' last confirmed or searched.
            .ShowDialog(owner)
        End With

        ' A zero memberCode counts as no selection even when okFlag is 1. Negative temporary codes
        ' pass and are returned with return value 0.
        If SearchMemberForm.okFlag = 1 AndAlso SearchMemberForm.memberCode <> 0 Then
            memberCode = SearchMemberForm.memberCode
            memberName = SearchMemberForm.memberName
            memberEmail = SearchMemberForm.memberEmail
            memberPro = SearchMemberForm.memberPro
            memberPoint = SearchMemberForm.memberPoint
            memberDisenabled = SearchMemberForm.memberDisenabled
            memberLastBuyDay = SearchMemberForm.memberLastBuyDay
            memberLastTotal = SearchMemberForm.memberLastTotal
            memberLastRegi = SearchMemberForm.memberLastRegi

            ShowForm = 0
        Else
            ShowForm = 1
        End If
    End Function

    ''' <summary>
    ''' Delegate types used with Invoke, so the background search thread can change these controls
    ''' on the UI thread.
    ''' </summary>
    Private Delegate Sub SetInputTextBoxEnabledInvoker(ByVal val As Boolean)
    Private Delegate Sub SetLabel1TextInvoker(ByVal text As String)


    ''' <summary>
    ''' Handles both radio buttons. The selected mode is bold, and the other mode's caption carries
    ''' the arrow-key hint that KeyUpDown toggles. The mode also changes which characters the input
    ''' accepts and sets searchFlag.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        ScreenControl.SetNonTouchTime(0)

        If RadioButton1.Checked Then
            RadioButton1.Text = "会員番号"
            RadioButton1.Font = New Font(RadioButton1.Font, FontStyle.Bold)
            RadioButton2.Text = "電話番号(↑↓)"
            RadioButton2.Font = New Font(RadioButton2.Font, FontStyle.Regular)
            InputTextBox.AllowString = "0123456789"
            InputTextBox.Format = "#"
            searchFlag = 0
        Else
            RadioButton1.Text = "会員番号(↑↓)"
            RadioButton1.Font = New Font(RadioButton1.Font, FontStyle.Regular)
            RadioButton2.Text = "電話番号"
            RadioButton2.Font = New Font(RadioButton2.Font, FontStyle.Bold)
            ' Phone mode also accepts '-' and '*'. Search later drops the '-' characters and keeps
            ' the '*'.
            InputTextBox.AllowString = "0123456789-*"
            InputTextBox.Format = "0-"
            searchFlag = 1
        End If

        InputTextBox.Select()
    End Sub

    ''' <summary>
    ''' Enter, Tab and the period key all start a search for the current input.
    ''' </summary>
    Private Sub InputTextBox_PressEnter() Handles InputTextBox.PressEnter, InputTextBox.PressTab, InputTextBox.PressPeriod
        SearchStart()
    End Sub

    ''' <summary>
    ''' Each search gets its own background thread so the UI stays responsive. IsBackground stops a
    ''' running search from keeping the process alive when the application exits.
    ''' </summary>
    Public Sub SearchStart()
        Dim th As New System.Threading.Thread(AddressOf Search)
        th.Name = "Search"
        th.IsBackground = True
        th.Start()
    End Sub


    ''' <summary>
    ''' When called from the search thread, it re-invokes itself on the UI thread with the same
    ''' argument; the else branch then does the actual update.
    ''' </summary>
    Private Sub SetInputTextBoxEnabled(ByVal val As Boolean)
        If InputTextBox.InvokeRequired Then
            InputTextBox.Invoke(New SetInputTextBoxEnabledInvoker(AddressOf SetInputTextBoxEnabled), New Object() {val})
        Else
            Try
                InputTextBox.Enabled = val
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub SetLabel1Text(ByVal text As String)
        If Label1.InvokeRequired Then
            Label1.Invoke(New SetLabel1TextInvoker(AddressOf SetLabel1Text), New Object() {text})
        Else
            Label1.Text = text
        End If
    End Sub

    ''' <summary>
    ''' Disables input while a search runs. OKButton checks InputTextBox.Enabled, so the dialog
    ''' cannot be confirmed mid-search. The "検索中" text is also what RegetMemberInfo polls for.
    ''' </summary>
    Private Sub SearchOn()
        SetInputTextBoxEnabled(False)
        SetLabel1Text("検索中")
    End Sub


    ''' <summary>
    ''' Called from the search thread and re-invoked on the UI thread, because it can open
    ''' SelectMemberForm and must change controls.
    ''' </summary>
    Private Sub SearchOK()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf SearchOK))
        Else
            ' Number and repeat searches show the result directly. A phone search first needs the
            ' user to pick a candidate in SelectMemberForm, which writes into the member fields.
            ' RegetMemberInfo must then fetch that member's full record. If either step returns
            ' nonzero, the old MemberLabel text stays.
            If searchFlag = 0 OrElse searchFlag = -1 OrElse _
                (searchFlag = 1 AndAlso SelectMemberForm.ShowForm(Me, searchMemberCode, searchMemberName, searchMemberPoint, searchMemberDisenabled, memberCode, memberName, memberPoint, memberDisenabled) = 0 AndAlso RegetMemberInfo() = 0) Then


                ' The last line is shown only when a last-purchase date exists, as the date
                ' followed by the total. For example, a total of 12345 shows as "12,345円".
                MemberLabel.Text = _
                    "会員番号：" & memberCode & _
                        CStr(IIf(memberDisenabled, "（登録抹消）", "")) & vbCrLf & _
                    "会 員 名：" & memberName & vbCrLf & _
                    "Ｅメール：" & memberEmail & vbCrLf & _
                    "ポイント：" & memberPoint.ToString & "ポイント" & IIf(memberPro, "[業務店]", "").ToString & vbCrLf & _
                    IIf(memberLastBuyDay <> Nothing, memberLastBuyDay.ToString("yyyy/MM/dd HH:mm ") & "合計" & memberLastTotal.ToString("#,0円"), "").ToString

            End If
            InputTextBox.Enabled = True
            InputTextBox.Select()
            InputTextBox.Focus()
            ' Label1 moves from "検索中" to "検索完了" here. That change ends the polling loop in
            ' RegetMemberInfo.
            Label1.Text = "検索完了"
            ' This code already runs on the UI thread, so OKButton is called directly. OKButton
            ' still refuses to close unless the caller is the register and the member is valid and
            ' not disabled.
            If autoF1 Then
                If Me.InvokeRequired Then
                    Me.Invoke(New MethodInvoker(AddressOf OKButton))
                Else
                    OKButton()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marshals to the UI thread like SearchOK. It re-enables input and sets Label1 to "検索失敗",
    ''' which RegetMemberInfo reads as a failed re-fetch.
    ''' </summary>
    Private Sub SearchNG()
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf SearchNG))
        Else
            InputTextBox.Enabled = True
            InputTextBox.Select()
            InputTextBox.Focus()
            Label1.Text = "検索失敗"
            MemberLabel.Text = "会員名：該当なし"
        End If
    End Sub

    ''' <summary>
    ''' Runs on the background thread started by SearchStart. Every path ends in SearchOK or
    ''' SearchNG, which move Label1 out of the searching text.
    ''' </summary>
    Private Sub Search()
        SearchOn()

        If searchFlag = 0 OrElse searchFlag = -1 Then
            If searchFlag = 0 Then
                ' Empty, "0" or non-numeric input leaves memberCode at 0.
                ' SetMemberInfoByMemberCode then skips the query and reports failure.
                If InputTextBox.Value = "" OrElse InputTextBox.Value = "0" Then
                    memberCode = 0
                ElseIf Not Double.TryParse(InputTextBox.Value, memberCode) Then
                    memberCode = 0
                End If
            End If

            SetMemberInfoByMemberCode()
        ElseIf searchFlag = 1 Then
            ' Keeps only digits and '*'. For example, "12-34*5" becomes "1234*5". Input made only
            ' of hyphens leaves an empty code, which is treated as a failed search.
            Dim temp As String = InputTextBox.Value
            Dim code As String = ""
            If temp.Length > 0 Then
                For i As Integer = 0 To temp.Length - 1
                    If "1234567890*".IndexOf(temp.Substring(i, 1)) >= 0 Then
                        code = code & temp.Substring(i, 1)
                    End If
                Next i
            End If

            SetMemberInfoByPhoneCode(code)
        End If

        ScreenControl.SetNonTouchTime(0)
    End Sub

    ''' <summary>
    ''' Queries only for a positive memberCode and fills the shared member fields through ByRef
    ''' arguments. A zero result counts as success. Any other outcome clears every member field, so
    ''' later actions see no member.
    ''' </summary>
    Private Sub SetMemberInfoByMemberCode()
        If memberCode > 0 AndAlso SendComMember.GetMemberInfoByMemberCode(memberCode, storeCode, trainingMode, memberName, memberEmail, memberPoint, memberDisenabled, _
            memberLastBuyDay, _
            memberLastTotal, _
            memberLastRegi, _
            memberPhone, _
            memberPro) = 0 Then

            SearchOK()
        Else
            memberCode = 0
            memberName = ""
            memberEmail = ""
            memberPro = False
            memberPoint = 0
            memberDisenabled = False
            memberLastBuyDay = Nothing
            memberLastTotal = 0
            memberLastRegi = 0
            memberPhone = ""

            SearchNG()
        End If
    End Sub
    ''' <summary>
    ''' Looks up every member matching the phone digits into the candidate arrays. The actual member
    ''' fields are cleared only on failure; on success they change only after the user picks a
    ''' candidate in SearchOK.
    ''' </summary>
    Private Sub SetMemberInfoByPhoneCode(ByVal phoneNumber As String)
        searchMemberCode = Nothing
        searchMemberName = Nothing
        searchMemberEmail = Nothing
        searchMemberPro = Nothing
        searchMemberPoint = Nothing
        searchMemberDisenabled = Nothing
        If phoneNumber IsNot Nothing AndAlso phoneNumber.Length > 0 AndAlso _
            SendComMember.GetMemberInfoByPhoneCode(phoneNumber, searchMemberCode, searchMemberName, searchMemberEmail, searchMemberPro, searchMemberPoint, searchMemberDisenabled) = 0 Then

            SearchOK()
        Else
            memberCode = 0
            memberName = ""
            memberEmail = ""
            memberPro = False
            memberPoint = 0
            memberDisenabled = False
            memberLastBuyDay = Nothing
            memberLastTotal = 0
            memberLastRegi = 0
            memberPhone = ""

            SearchNG()
        End If
    End Sub

    Protected Overrides Sub F1Button_Click()
        OKButton()
    End Sub
    Protected Overrides Sub F2Button_Click()
        F2Button()
    End Sub
    Protected Overrides Sub F3Button_Click()
        F3Button()
    End Sub
    ''' <summary>
    ''' The arrow keys flip between the two search modes and select the input text for retyping.
    ''' keyCheck is set to True after the toggle.
    ''' </summary>
    Protected Overrides Sub KeyUpDown(ByRef keyCheck As Boolean)
        If RadioButton1.Checked Then
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
        End If
        InputTextBox.SelectAll()
        InputTextBox.Select()
        keyCheck = True
    End Sub
    Protected Overrides Sub F4Button_Click()
        F4Button()
    End Sub
    Protected Overrides Sub F5Button_Click()
        WriteReceiptPoint()
    End Sub
    Protected Overrides Sub F6Button_Click()
        MemberSalesData()
    End Sub
    Protected Overrides Sub F7Button_Click()
        SearchMemberFromName()
    End Sub
    Protected Overrides Sub F8Button_Click()
        EditMemberPoint()
    End Sub
    Protected Overrides Sub F9Button_Click()
        MemberBuyLog()
    End Sub
    ''' <summary>
    ''' F10 re-checks the point-edit setting because the key works even when the button is hidden.
    ''' </summary>
    Protected Overrides Sub F10Button_Click()
        If Config.GetPointEdit > 0 Then
            EditMemberInfoButtonLabel()
        End If
    End Sub
    ''' <summary>
    ''' F11 follows the button's Enabled state, which ShowForm set from the address comparison.
    ''' </summary>
    Protected Overrides Sub F11Button_Click()
        If PointLogButtonLabel.Enabled Then
            MemberPointLogForm.ShowForm(Me, 0)
        End If
    End Sub
    Protected Overrides Sub F12Button_Click()
        CloseButton()
    End Sub
    Protected Overrides Sub EscapeKeyPress()
        CloseButton()
    End Sub

    Private Sub OKButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButtonLabel.Click
        OKButton()
    End Sub
    Private Sub F2ButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F2ButtonLabel.Click
        F2Button()
    End Sub
    Private Sub F3ButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F3ButtonLabel.Click
        F3Button()
    End Sub
    Private Sub F4ButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F4ButtonLabel.Click
        F4Button()
    End Sub
    Private Sub WritePointButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WritePointButtonLabel.Click
        WriteReceiptPoint()
    End Sub
    Private Sub F6ButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6ButtonLabel.Click
        MemberSalesData()
    End Sub
    Private Sub F7ButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NameSearchButtonLabel.Click
        SearchMemberFromName()
    End Sub
    Private Sub EditButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButtonLabel.Click
        EditMemberPoint()
    End Sub
    Private Sub BuyLogButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuyLogButtonLabel.Click
        MemberBuyLog()
    End Sub
    Private Sub PointLogButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PointLogButtonLabel.Click
        MemberPointLogForm.ShowForm(Me, 0)
    End Sub
    Private Sub MemberInfoEditButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MemberInfoEditButtonLabel.Click
        If Config.GetPointEdit > 0 Then
            EditMemberInfoButtonLabel()
        End If
    End Sub
    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        CloseButton()
    End Sub
    ''' <summary>
    ''' Focus that lands on a radio button goes straight back to the input box, so typing always
    ''' goes into the search field.
    ''' </summary>
    Private Sub RadioButton_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Enter, RadioButton2.Enter
        InputTextBox.Select()
        InputTextBox.Focus()
    End Sub


    Private Sub OKButton()
        ' Confirms only from the register, only when no search is running, and only for a real,
        ' non-disabled member. Otherwise the dialog stays open.
        If ownerRegFlag AndAlso InputTextBox.Enabled AndAlso memberCode > 0 AndAlso Not memberDisenabled Then
            okFlag = 1
            Me.Close()
        End If
        ScreenControl.SetNonTouchTime(0)
    End Sub
    Private Sub F2Button()
        ' An empty caption means ShowForm disabled this choice, because the caller is not the
        ' register.
        If F2ButtonLabel.LText.Length > 0 Then
            ' Continues only when the message box returns 2, the value tested here for its second
            ' button. It then replaces any member with temporary code -1.
            If MsgBoxForm.ShowBox(Me, "会員", "仮会員として処理を続けますか？", "いいえ", "はい", 0, 0) = 2 Then
                memberCode = -1
                memberName = "仮会員"
                memberEmail = ""
                memberPro = False
                memberPoint = 0
                memberDisenabled = False
                memberLastBuyDay = Nothing
                memberLastTotal = 0
                memberLastRegi = 0
                memberPhone = ""

                okFlag = 1
                Me.Close()
            End If
        End If
    End Sub
    Private Sub F3Button()
        If F3ButtonLabel.LText.Length > 0 Then
            If MsgBoxForm.ShowBox(Me, "会員", "仮メール会員として処理を続けますか？", "いいえ", "はい", 0, 0) = 2 Then
                ' Mail temporary status keeps an existing real member and only overrides the
                ' email. A temporary member with code -2 is set up only when no positive code is
                ' held.
                If memberCode <= 0 Then
                    memberCode = -2
                    memberName = "仮メール会員"
                    memberPro = False
                    memberPoint = 0
                    memberDisenabled = False
                    memberLastBuyDay = Nothing
                    memberLastTotal = 0
                    memberLastRegi = 0
                    memberPhone = ""
                End If
                ' A fixed placeholder email is set in both cases, so the caller sees a mail
                ' member.
                memberEmail = "x@x"
                okFlag = 1
                Me.Close()
            End If
        End If
    End Sub
    Private Sub F4Button()
        If F4ButtonLabel.LText.Length > 0 Then
            If MsgBoxForm.ShowBox(Me, "会員", "仮業務会員として処理を続けますか？", "いいえ", "はい", 0, 0) = 2 Then
                ' As in F3Button, an existing positive member is kept. Otherwise a temporary trade
                ' member with code -3 and the pro flag is set up.
                If memberCode <= 0 Then
                    memberCode = -3
                    memberName = "仮業務会員"
                    memberEmail = ""
                    memberPro = True
                    memberPoint = 0
                    memberDisenabled = False
                    memberLastBuyDay = Nothing
                    memberLastTotal = 0
                    memberLastRegi = 0
                    memberPhone = ""
                End If

                okFlag = 1
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Closes without setting okFlag, so ShowForm returns 1 and leaves the caller's values
    ''' unchanged.
    ''' </summary>
    Private Sub CloseButton()
        Me.Close()
        ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub MemberSalesData()
        MemberSalesDataForm.ShowForm(Me, trainingMode, memberCode, memberName, memberPhone)
    End Sub

    Private Sub EditMemberPoint()
        If memberCode > 0 Then
            ' Passes on whether the touch layout is in use, so the edit form can match it.
            Dim touchKey As Boolean = TenKeyButtonLabel1.Visible
            MemberPointEditForm.ShowForm(Me, trainingMode, memberCode, memberName, memberPoint, touchKey)

            ' Re-fetches after editing so the displayed points reflect the change.
            RegetMemberInfo()
        Else
            MsgBoxForm.ShowBox(Me, "ポイント編集", "会員番号が入力されておりません！", "了解", 0, 0)
        End If
        InputTextBox.Select()

        ScreenControl.SetNonTouchTime(0)
    End Sub

    ''' <summary>
    ''' Re-runs a member-number search for the current memberCode, then restores the user's input
    ''' and search mode. It returns 1 when the re-fetch fails, otherwise 0.
    ''' </summary>
    Private Function RegetMemberInfo() As Integer
        ' 0 means success or nothing to do. Only a re-fetch whose search ends with "検索失敗" returns
        ' 1.
        Dim result As Integer = 0
        If memberCode > 0 Then
            Dim temp As String
            ' Remembers the mode (1 for number, 2 for phone) and the typed text, so both can be
            ' put back after the internal search.
            Dim selectSearchFlg As Integer = 0
            If RadioButton1.Checked Then
                selectSearchFlg = 1
            ElseIf RadioButton2.Checked Then
                selectSearchFlg = 2
            End If

            temp = InputTextBox.Value

            If selectSearchFlg = 2 Then
                searchFlag = -1
            End If
            searchFlag = -1

            ' Searches for the held number in number mode. If this check change moves the mode
            ' from phone to number, CheckedChanged resets searchFlag to 0, and the search then
            ' parses this same number from the box.
            InputTextBox.Value = memberCode.ToString
            RadioButton1.Checked = True
            ' Sets Label1 to "検索中" before the thread starts, so the loop below cannot see an older
            ' result text and stop too early.
            SearchOn()
            InputTextBox_PressEnter()
            ' Polls every 500 ms. DoEvents lets the UI thread process the search thread's Invoke
            ' calls; without it, SearchOK or SearchNG could never run and the loop would not end.
            Do While Label1.Text = "検索中"
                System.Threading.Thread.Sleep(500)
                Application.DoEvents()
            Loop
            If Label1.Text = "検索失敗" Then
                result = 1
            End If
            ' Re-checking the radio button can fire CheckedChanged, so searchFlag is set
            ' explicitly afterwards to match the restored mode.
            If selectSearchFlg = 1 Then
                InputTextBox.Value = temp
                RadioButton1.Checked = True
                searchFlag = 0
            ElseIf selectSearchFlg = 2 Then
                InputTextBox.Value = temp
                RadioButton2.Checked = True
                searchFlag = 1
            End If
        End If

        Return result
    End Function

    Private Sub EditMemberInfoButtonLabel()
        If memberCode > 0 Then
            ' Re-fetches after the member editor closes so the display and fields match the saved
            ' record.
            MemberEditForm.ShowForm(Me, memberCode, memberName, memberPoint)

            RegetMemberInfo()
        End If
        InputTextBox.Select()

        ScreenControl.SetNonTouchTime(0)
    End Sub


    Private Sub WriteReceiptPoint()
        If memberCode > 0 Then
            Dim errorMsg As String

            ' Builds a three-line header (time, store and terminal, staff) and a three-line body
            ' (number, name, points), each body line padded to 42 characters.
            Dim ReceiptHeader() As String = New String(2) {}
            ReceiptHeader(0) = Now.ToString("yyyy/MM/dd HH:mm") & "  " & Config.GetStoreNo & "-" & Config.GetTerminalNo
            ReceiptHeader(1) = "担当：" & User.GetCurrentUserNameForReceipt & "（" & User.GetCurrentUserId & "）"
            ReceiptHeader(2) = "===============ポイント表示==============="

            Dim ReceiptDetail() As String = New String(2) {}
            ReceiptDetail(0) = MyString.PadRight(memberCode.ToString(""), 42)
            ReceiptDetail(1) = MyString.PadRight(memberName, 42)
            ' Points are printed without decimals and right-aligned. For example, 1234 becomes
            ' "1234" preceded by 38 spaces.
            ReceiptDetail(2) = MyString.PadLeft(memberPoint.ToString("0"), 42)

            errorMsg = Nothing
            ' A nonzero return is treated as a printer failure, and the message it reports is
            ' shown to the user.
            If OposIF.WriteReceiptDetail(1, ReceiptHeader, ReceiptDetail, Nothing, Nothing, Nothing, errorMsg) <> 0 Then
                MsgBoxForm.ShowBox(Me, "レシートプリンタエラー", errorMsg, "了解", 1, 0)
            End If
        End If
    End Sub

    Private Sub SearchMemberFromName()
        ' The name-search form writes the chosen member into the shared fields. The re-fetch then
        ' loads that member's full details and refreshes MemberLabel.
        If SelectMemberFromNameSearchForm.ShowForm(Me, memberCode, memberName, memberEmail, memberPro, memberPoint, memberDisenabled) = 0 Then
            RegetMemberInfo()
        End If
    End Sub

    Private Sub MemberBuyLog()
        If memberCode > 0 Then
            ' From the register, history comes from receipts filtered by training mode. Otherwise
            ' the summed lookup is used and ignores training mode. Each path passes its own mode
            ' value to ReprintReceiptForm.
            If ownerRegFlag Then
                Dim slipCode() As ReprintReceiptForm.CodeStructure = Nothing

                If DB.GetReceiptSlipCodeFromMemberCode(trainingMode, memberCode, slipCode) = 0 Then
                    ' A successful query that returns no slips is reported as no history, not as a
                    ' failure.
                    If slipCode IsNot Nothing AndAlso slipCode.Length > 0 Then
                        ReprintReceiptForm.ShowForm(Me, trainingMode, slipCode.Length, 0, 1, slipCode, False)
                    Else
                        MsgBoxForm.ShowBox(Me, "履歴", "履歴はございません", "了解", 0, 0)
                    End If
                Else
                    MsgBoxForm.ShowBox(Me, "履歴", "検索に失敗しました", "了解", 0, 0)
                End If
            Else
                Dim slipCode() As ReprintReceiptForm.CodeStructure = Nothing

                If DB.GetReceiptSlipCodeSumFromMemberCode(memberCode, slipCode) = 0 Then
                    If slipCode IsNot Nothing AndAlso slipCode.Length > 0 Then
                        ReprintReceiptForm.ShowForm(Me, trainingMode, slipCode.Length, 0, 2, slipCode, False)
                    Else
                        MsgBoxForm.ShowBox(Me, "履歴", "履歴はございません", "了解", 0, 0)
                    End If
                Else
                    MsgBoxForm.ShowBox(Me, "履歴", "検索に失敗しました", "了解", 0, 0)
                End If
            End If
        Else
            MsgBoxForm.ShowBox(Me, "履歴", "会員検索に失敗しました", "了解", 0, 0)
        End If
    End Sub

    Private Sub ButtonLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel1.Click
        '会員カードファイルを開く処理

        Dim filename As String = Config.GetMemberCardPrintPath
        ' Opens the configured member-card file only if the path is non-empty and the file exists;
        ' otherwise it shows a "file not found" message.
        If filename IsNot Nothing AndAlso filename.Length > 0 AndAlso My.Computer.FileSystem.FileExists(filename) = True Then
            StartFile(filename)
        Else
            MsgBoxForm.ShowBox(Me, "会員カード印刷", "ファイルがありません", "了解", 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' 関連付けされたアプリケーションでファイルを開く
    ''' </summary>
    ''' <param name="path">開くファイルのパス</param>
    Private Sub StartFile(ByVal path As String)
        ' Opens the file with its associated application and blocks the UI thread until that
        ' process exits. Process.Start returns Nothing when no new process is started, and the
        ' method then returns without waiting.
        Dim process As System.Diagnostics.Process = Nothing
        Try
            ' StartFile checks the path itself, so it is safe to call from elsewhere without
            ' ButtonLabel1_Click's checks.
            If path IsNot Nothing AndAlso path.Length > 0 AndAlso IO.File.Exists(path) Then
                'ファイルを開く
                process = System.Diagnostics.Process.Start(path)

                'プロセスが終わるまで待つ
                If process IsNot Nothing Then
                    process.WaitForExit()
                End If
            End If
        Catch ex As Exception
            ' Any failure to start or wait on the process is shown as a message, and the dialog
            ' stays open.
            MsgBoxForm.ShowBox(Me, "会員カード印刷", ex.Message, "了解", 1, 0)
        Finally
            ' Runs whether or not an exception occurred, releasing the process handle once waiting
            ' ends.
            If process IsNot Nothing Then
                'プロセスを閉じる
                process.Close()
                process.Dispose()
                process = Nothing
            End If
        End Try
    End Sub

End Class
