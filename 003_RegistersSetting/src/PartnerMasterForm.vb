' Edits a single customer or supplier master record, with the kind set by the codeType passed to
' ShowForm: 1 means customer, any other value means supplier. Typing a code in CodeBox and
' pressing Tab, period or Enter loads that record, or proposes the lowest free code. F10, or Enter
' on the last field, saves it through PutPartner. LoadInit requests an edit lock for the matching
' table version type, and the form stays read-only with saving disabled unless that lock is
' granted. Unload releases the lock for the same type. Enter and Shift+Enter move focus through
' the fields in a fixed chain inside InputBox_KeyPress.
Imports IMEComp

Public Class PartnerMasterForm
    ''' <summary>
    ''' Table version types 4 and 5 are used both for the edit lock and for the version stamp
    ''' written after a save. Every lock, unlock and stamp call picks one of them with the same
    ''' partnerCodeType = 1 test.
    ''' </summary>
    Private Shared ReadOnly versionType1 As Integer = 4     'table:CustomerInfo
    Private Shared ReadOnly versionType2 As Integer = 5     'table:SupplierInfo
    ''' <summary>
    ''' These are Shared, so every instance of this form uses the same two values. They are passed
    ''' to SetEditOnStoreCodeRegCode and shown in the read-only status text.
    ''' </summary>
    Private Shared editStoreCode As Integer = 0
    Private Shared editRegCode As Integer = 0
    Private partnerCodeType As Integer = 0
    ''' <summary>
    ''' Set only when both the version read and the lock request return 0. Enter on the last field
    ''' saves only while this is True.
    ''' </summary>
    Private isEditMode As Boolean = False

    ''' <summary>
    ''' Created once, on NameBox, in ShowForm. Its Converted event feeds KanaBox.
    ''' </summary>
    Private WithEvents clsTextBoxFuri As Furigana

    Public Shadows Sub ShowForm(ByVal mainForm As Form, ByVal codeType As Integer, _
                                Optional ByVal storeCode As Integer = 0, _
                                Optional ByRef code As Double = 0.0, _
                                Optional ByRef codeName As String = "")

        PutCloseNotify(True)
        WriteStatusBar(" ", Color.Black, 1)
        WriteStatusBar(" ", Color.Black, 2)

        ' Most branches test only for 1, so any value other than 1 is handled as a supplier.
        ' PutPartner is the exception: it checks 1 and 2 explicitly.
        partnerCodeType = codeType  '1:customer 2:supplier
        If partnerCodeType = 1 Then
            Title = "得意先登録画面"
            SetStore()
            If storeCode > 0 AndAlso StoreCodeBox.Enabled Then
                ' storeCode is used directly as a list index, not looked up. Item 0 is the blank
                ' entry that SetStore adds, so index 1 is the first store row. Setting the index
                ' raises SelectedIndexChanged, which reloads the record if CodeBox already holds a
                ' positive code.
                StoreCodeBox.SelectedIndex = storeCode
            End If
            Label2.Visible = True
            CodeLabel.Text = "得意先コード"
            NameLabel.Text = "得意先名称"
        Else
            Title = "仕入先登録画面"
            StoreCodeBox.Enabled = False
            StoreCodeBox.Visible = False
            Label2.Visible = False
            CodeLabel.Text = "仕入先コード"
            NameLabel.Text = "仕入先名称"
        End If
        If code > 0.0 Then
            CodeBox.Value = code.ToString()
            ' Loads the record for the given code before the form is shown, so the dialog opens
            ' already filled in.
            CodeBox_PressTab()
        Else
            StoreCodeBox.SelectedIndex = -1
            CodeBox.Value = ""
            NameBox.Text = ""
            KanaBox.Text = ""
            PostBox.Value = ""
            AddressBox1.Text = ""
            AddressBox2.Text = ""
            AddressBox3.Text = ""
            PhoneBox.Value = ""
            FaxBox.Value = ""
            EmailBox.Text = ""
            PayDayBox.Value = ""
            RoundingBox.SelectedIndex = -1
            TaxCalcBox.SelectedIndex = -1
            TaxConfigBox.SelectedIndex = -1
        End If
        ' The guard keeps a repeated ShowForm call on the same instance from attaching a second
        ' Furigana to NameBox.
        If clsTextBoxFuri Is Nothing Then clsTextBoxFuri = New Furigana(NameBox)
        ' With a code, the form runs modally and focus starts on the name. Without one, it opens
        ' modeless and focus starts on the store list (customers) or the code box (suppliers).
        If code > 0.0 Then
            NameBox.Select()
            NameBox.Focus()
            Me.ActiveControl = NameBox
            ShowDialog()
        Else
            If partnerCodeType = 1 Then
                StoreCodeBox.Select()
                StoreCodeBox.Focus()
                Me.ActiveControl = StoreCodeBox
            Else
                CodeBox.Select()
                Me.ActiveControl = CodeBox
            End If
            ' Show returns at once. In this branch, the code and name written back below are the
            ' values present when the form opened, not values entered later.
            Show()
        End If

        ' Hands the current code and name back through the ByRef parameters. If the code text does
        ' not parse, TryParse leaves code at 0.
        If CodeBox.Value IsNot Nothing AndAlso CodeBox.Value.Length > 0 Then
            Double.TryParse(CodeBox.Value, code)
            codeName = NameBox.Text
        Else
            code = 0.0
            codeName = ""
        End If
    End Sub

    ''' <summary>
    ''' Sets up the function keys, then tries to get the edit lock. Any exception closes the form
    ''' after the Try block.
    ''' </summary>
    Protected Overrides Sub LoadInit()
        Dim errorFlg As Integer = 0

        Try
            SetInitial(False)

            If partnerCodeType = 1 Then
                PutF2Text("得意先選択...")
            Else
                PutF2Text("仕入先選択...")
            End If
            PutF2Enabled(True)

            ' F4, which forces edit mode, is offered only when the configured connect address
            ' equals the wait address. Otherwise it keeps whatever state SetInitial left.
            If Config.GetConnectAddress = Config.GetWaitAddress Then
                PutF4Text("編集モード移行")
                PutF4Enabled(True)
            End If

            PutF7Text("残設定")
            PutF7Enabled(True)

            PutF10Text("登録")
            PutF10Enabled(True)

            PutF12Text("閉じる")

            '編集モード
            Dim vType As Integer = IIf(partnerCodeType = 1, versionType1, versionType2)
            Dim version As Double = 0.0
            Dim retVersion As Integer = -10
            retVersion = DB.GetVersion(vType, version)
            Dim retSetEdit As Integer = -10
            If retVersion = 0 Then
                retSetEdit = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(vType, version, Config.GetStoreNo, Config.GetTerminalNo, editStoreCode, editRegCode)
            End If
            ' The form is editable only when the version read and the lock request both return 0.
            ' Any other combination disables F10 and shows the read-only notice.
            If retVersion = 0 AndAlso retSetEdit = 0 Then
                WriteStatusBar("編集モード", Color.Black, 2)
                TitleColor = SystemColors.ControlText
                PutF10Enabled(True)     'within set initial
                isEditMode = True
            Else
                WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & _
                                "(" & retVersion & "," & retSetEdit & ")", Color.Red, 2)
                TitleColor = Color.Red
                PutF10Enabled(False)     'within set initial
                isEditMode = False
                MsgBoxForm.ShowBox(Me, "読み取りモード", "参照などの読み取りはできますが" & vbCrLf & "登録などの更新作業はできません。" & _
                                    vbCrLf & vbCrLf & "＊サーバにて「編集モード移行 F4」で解除できます。", "了解", 1, 0)
            End If

        Catch ex As Exception
            errorFlg = 1
        End Try

        If errorFlg <> 0 Then
            CloseForm()
        End If
    End Sub

    ''' <summary>
    ''' Releases the edit lock for the same table type, store number and terminal number that
    ''' LoadInit used. The return value has no effect.
    ''' </summary>
    Protected Overrides Sub Unload()
        Dim codeType As Integer = IIf(partnerCodeType = 1, versionType1, versionType2)
        Dim retReset As Integer = SendComEditStoreCodeRegCode.SetEditOffStoreCodeRegCode(codeType, Config.GetStoreNo, Config.GetTerminalNo)
        If retReset = 0 Then

        End If

    End Sub

    ''' <summary>
    ''' The F1, F3, F5, F6, F8, F9 and F11 overrides have empty bodies, so those keys run no code on
    ''' this form.
    ''' </summary>
    Protected Overrides Sub F1Button_Click()
    End Sub

    Protected Overrides Sub F2Button_Click()
        ' Only customers are filtered by store. Suppliers pass store 0 to the selection dialog.
        Dim storeCode As Integer = GetStoreCodeFromComboBox()
        Dim ret As Integer = 0
        Dim selectCode As Integer = 0
        If partnerCodeType = 1 Then
            ret = SelectPartnerForm.ShowForm(Me, storeCode, 1, selectCode, 0)
        Else
            ret = SelectPartnerForm.ShowForm(Me, 0, 2, selectCode, 0)
        End If
        ' A chosen code is written into CodeBox and sent through the Enter path. That path loads
        ' the record and then moves focus to NameBox, unless ShiftKey is set.
        If ret = 0 AndAlso selectCode > 0 Then
            CodeBox.Value = selectCode.ToString()
            CodeBox_PressEnter()
        End If
    End Sub

    Protected Overrides Sub F3Button_Click()
    End Sub

    ''' <summary>
    ''' Lets the user take the edit lock again without closing the form. F4 is disabled while this
    ''' runs and re-enabled at the end, whatever the outcome.
    ''' </summary>
    Protected Overrides Sub F4Button_Click()
        Dim vType As Integer = IIf(partnerCodeType = 1, versionType1, versionType2)
        PutF4Enabled(False)
        Dim resModeMsg As Integer = MsgBoxForm.ShowBox(Me, "編集モード", "編集モードへ移行しますか？", "移行", "取消", 0, 0)
        If resModeMsg = 1 Then
            ' Passes 0.0 and 0 to PutEditStoreCodeRegCode for this table type before the version
            ' is read and the lock is requested again.
            Call DB.PutEditStoreCodeRegCode(vType, 0.0, 0)
            Dim version As Double = 0.0
            Dim retVersion As Integer = -10
            retVersion = DB.GetVersion(vType, version)
            Dim retSetEdit As Integer = -10
            If retVersion = 0 Then
                retSetEdit = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(vType, version, Config.GetStoreNo, Config.GetTerminalNo, editStoreCode, editRegCode)
            End If
            If retVersion = 0 AndAlso retSetEdit = 0 Then
                WriteStatusBar("編集モード", Color.Black, 2)
                TitleColor = SystemColors.ControlText
                PutF10Enabled(True)     'within set initial
                isEditMode = True
            Else
                WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & _
                                "(" & retVersion & "," & retSetEdit & ")", Color.Red, 2)
                TitleColor = Color.Red
                PutF10Enabled(False)     'within set initial
                isEditMode = False
            End If
            ' This message appears after any confirmed attempt, including one that leaves the form
            ' read-only. The status bar and title colour show the actual result.
            MsgBoxForm.ShowBox(Me, "編集モード", "完了しました", "了解", 0, 0)
        End If
        PutF4Enabled(True)
    End Sub

    Protected Overrides Sub F5Button_Click()
    End Sub

    Protected Overrides Sub F6Button_Click()
    End Sub

    ''' <summary>
    ''' Opens SetPreForm only for a positive code that parses. It always passes this terminal's own
    ''' store number, not the store chosen in the list.
    ''' </summary>
    Protected Overrides Sub F7Button_Click()
        Dim code As Double = 0.0
        Double.TryParse(CodeBox.Value, code)
        If code > 0.0 Then
            If partnerCodeType = 1 Then
                SetPreForm.ShowForm(Me, Config.GetStoreNo, 1, code)
            Else
                SetPreForm.ShowForm(Me, Config.GetStoreNo, 2, code)
            End If
        End If
    End Sub

    Protected Overrides Sub F8Button_Click()
    End Sub

    Protected Overrides Sub F9Button_Click()
    End Sub

    Protected Overrides Sub F10Button_Click()
        PutPartner()
    End Sub

    Protected Overrides Sub F11Button_Click()
    End Sub

    ''' <summary>
    ''' Closes only after the user answers the first button (return value 1) in the confirmation
    ''' box.
    ''' </summary>
    Protected Overrides Sub F12Button_Click()
        Dim resCloseMsg As Integer = MsgBoxForm.ShowBox(Me, "登録", "閉じますか？", "はい", "いいえ", 0, 0)
        If resCloseMsg = 1 Then
            CloseForm()
        End If
    End Sub

#Region " InputBox Events "
    '店舗コード検索
    Private Sub StoreCodeBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles StoreCodeBox.KeyPress
        ' Each handler passes a fixed index that selects a branch of the focus chain in
        ' InputBox_KeyPress(Integer). The numbers run in the field order from the store list (0)
        ' to the initial tax box (14).
        InputBox_KeyPress(0, e)
    End Sub

    ''' <summary>
    ''' CodeBox, PostBox, PhoneBox, FaxBox and PayDayBox raise their own PressEnter event, so they
    ''' call the one-argument overload directly and skip the key filter.
    ''' </summary>
    Private Sub CodeBox_PressEnter() Handles CodeBox.PressEnter
        InputBox_KeyPress(1)
    End Sub

    '名称
    Private Sub NameBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NameBox.KeyPress
        InputBox_KeyPress(2, e)
    End Sub

    Private Sub KanaBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles KanaBox.KeyPress
        InputBox_KeyPress(3, e)
    End Sub

    '郵便番号
    Private Sub PostBox_PressEnter() Handles PostBox.PressEnter
        InputBox_KeyPress(4)
    End Sub

    Private Sub AddressBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AddressBox1.KeyPress
        InputBox_KeyPress(5, e)
    End Sub

    Private Sub AddressBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AddressBox2.KeyPress
        InputBox_KeyPress(6, e)
    End Sub

    Private Sub AddressBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AddressBox3.KeyPress
        InputBox_KeyPress(7, e)
    End Sub

    Private Sub PhoneBox_PressEnter() Handles PhoneBox.PressEnter
        InputBox_KeyPress(8)
    End Sub

    Private Sub FaxBox_PressEnter() Handles FaxBox.PressEnter
        InputBox_KeyPress(9)
    End Sub

    Private Sub EmailBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles EmailBox.KeyPress
        InputBox_KeyPress(10, e)
    End Sub

    Private Sub PayDayBox_PressEnter() Handles PayDayBox.PressEnter
        InputBox_KeyPress(11)
    End Sub

    Private Sub RoundingBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RoundingBox.KeyPress
        InputBox_KeyPress(12, e)
    End Sub

    Private Sub TaxCalcBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TaxCalcBox.KeyPress
        InputBox_KeyPress(13, e)
    End Sub

    Private Sub TaxConfigBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TaxConfigBox.KeyPress
        InputBox_KeyPress(14, e)
    End Sub

    ''' <summary>
    ''' Marks Enter and Escape as handled so the control does not process them. Only Enter advances
    ''' focus; Escape is just swallowed.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Enter) OrElse e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            If e.KeyChar = ChrW(Keys.Enter) Then
                InputBox_KeyPress(type)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Without ShiftKey, each branch moves focus to the next field; with it, to the previous one.
    ''' Indices that match no branch do nothing.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)
        If type = 0 Then    '店舗コード検索
            If ShiftKey = False Then
                CodeBox.Select()
                CodeBox.Focus()
            End If
        ElseIf type = 1 Then    '得意先コード検索
            If ShiftKey = False Then
                ' Enter on the code box first reloads the record for the typed code, then moves on
                ' to the name.
                CodeBox_PressTab()

                NameBox.Select()
                NameBox.Focus()
            Else
                StoreCodeBox.Select()
                StoreCodeBox.Focus()
            End If
        ElseIf type = 2 Then    '名称
            If ShiftKey = False Then
                KanaBox.Select()
                KanaBox.Focus()
            Else
                CodeBox.Select()
                CodeBox.Focus()
            End If
        ElseIf type = 3 Then    'カナ
            If ShiftKey = False Then
                PostBox.Select()
                PostBox.Focus()
            Else
                NameBox.Select()
                NameBox.Focus()
            End If
        ElseIf type = 4 Then    '郵便番号
            If ShiftKey = False Then
                AddressBox1.Select()
                AddressBox1.Focus()
            Else
                KanaBox.Select()
                KanaBox.Focus()
            End If
        ElseIf type = 5 Then    '住所1
            If ShiftKey = False Then
                AddressBox2.Select()
                AddressBox2.Focus()
            Else
                PostBox.Select()
                PostBox.Focus()
            End If
        ElseIf type = 6 Then    '住所2
            If ShiftKey = False Then
                PhoneBox.Select()
                PhoneBox.Focus()
            Else
                AddressBox1.Select()
                AddressBox1.Focus()
            End If
        ElseIf type = 7 Then    '住所3
            If ShiftKey = False Then
                PhoneBox.Select()
                PhoneBox.Focus()
            Else
                AddressBox2.Select()
                AddressBox2.Focus()
            End If
        ElseIf type = 8 Then    '電話番号
            If ShiftKey = False Then
                FaxBox.Select()
                FaxBox.Focus()
            Else
                AddressBox2.Select()
                AddressBox2.Focus()
            End If
        ElseIf type = 9 Then    'FAX
            If ShiftKey = False Then
                EmailBox.Select()
                EmailBox.Focus()
            Else
                PhoneBox.Select()
                PhoneBox.Focus()
            End If
        ElseIf type = 10 Then   'EMAIL
            If ShiftKey = False Then
                PayDayBox.Select()
                PayDayBox.Focus()
            Else
                FaxBox.Select()
                FaxBox.Focus()
            End If
        ElseIf type = 11 Then   '締日タイプ
            If ShiftKey = False Then
                RoundingBox.Select()
                RoundingBox.Focus()
            Else
                EmailBox.Select()
                EmailBox.Focus()
            End If
        ElseIf type = 12 Then   '端数処理
            If ShiftKey = False Then
                TaxCalcBox.Select()
                TaxCalcBox.Focus()
            Else
                PayDayBox.Select()
                PayDayBox.Focus()
            End If
        ElseIf type = 13 Then   '税計算方法
            If ShiftKey = False Then
                TaxConfigBox.Select()
                TaxConfigBox.Focus()
            Else
                RoundingBox.Select()
                RoundingBox.Focus()
            End If
        ElseIf type = 14 Then   '初期税種
            If ShiftKey = False Then
                ' Enter on the last field saves the record, but only while the edit lock is held.
                ' In read-only mode it does nothing.
                If isEditMode Then PutPartner()
            Else
                TaxCalcBox.Select()
                TaxCalcBox.Focus()
            End If
        End If
    End Sub
#End Region

#Region " CodeBox control "
    ''' <summary>
    ''' Clears every detail field, then handles the code in one of three ways. A "+" anywhere asks
    ''' for the lowest free code. A positive code loads that record. Anything else also asks for the
    ''' lowest free code.
    ''' </summary>
    Private Sub CodeBox_PressTab() Handles CodeBox.PressPeriod, CodeBox.PressTab
        WriteStatusBar("コード検索", Color.Black, 1)

        'clear
        NameBox.Text = ""
        KanaBox.Text = ""
        PostBox.Value = ""
        AddressBox1.Text = ""
        AddressBox2.Text = ""
        AddressBox3.Text = ""
        PhoneBox.Value = ""
        FaxBox.Value = ""
        EmailBox.Text = ""
        PayDayBox.Value = ""
        RoundingBox.SelectedIndex = -1
        TaxCalcBox.SelectedIndex = -1
        TaxConfigBox.SelectedIndex = -1

        Dim code As Double = 0.0
        Double.TryParse(CodeBox.Value, code)
        ' The "+" is removed and the rest is parsed as the starting value for the free-code
        ' search. Since a failed TryParse resets code to 0, "120+" starts from 120, while a bare
        ' "+" starts from 0 rather than 1.0.
        If CodeBox.Value.IndexOf("+") >= 0 Then
            code = 1.0
            CodeBox.Value = CodeBox.Value.Replace("+", "")
            Double.TryParse(CodeBox.Value, code)
            If partnerCodeType = 1 Then
                ' Customer codes are searched within the store selected in the list, and supplier
                ' codes across the whole supplier table. Whatever code holds after the call is
                ' written back into CodeBox.
                DB.GetEmptyMinCustomerCode(GetStoreCodeFromComboBox(), code)
            Else
                DB.GetEmptyMinSupplierCode(code)
            End If
            CodeBox.Value = code.ToString()
        ElseIf code > 0.0 Then
            Dim dRow As DataRow = Nothing
            Dim dbRes As Integer = 0
            Dim targetStoreCode As Integer = GetStoreCodeFromComboBox()
            If partnerCodeType = 1 Then
                dbRes = DB.GetCustomerInfo(targetStoreCode, code, dRow)
            Else
                dbRes = DB.GetSupplierInfo(code, dRow)
            End If
            If dbRes = 0 Then
                ' If the row is missing or its Name is null, every field stays blank, yet the
                ' status still reports the lookup as complete. Each other column is copied only
                ' when it is not null.
                If dRow IsNot Nothing AndAlso dRow("Name") IsNot DBNull.Value Then
                    NameBox.Text = dRow("Name").ToString()
                    If dRow("NameKana") IsNot DBNull.Value Then KanaBox.Text = dRow("NameKana").ToString()
                    If dRow("Post") IsNot DBNull.Value Then PostBox.Value = dRow("Post").ToString()
                    If dRow("Address") IsNot DBNull.Value Then AddressBox1.Text = dRow("Address").ToString()
                    If dRow("Address2") IsNot DBNull.Value Then AddressBox2.Text = dRow("Address2").ToString()
                    If dRow("PhoneNumber") IsNot DBNull.Value Then PhoneBox.Value = dRow("PhoneNumber").ToString()
                    If dRow("Fax") IsNot DBNull.Value Then FaxBox.Value = dRow("Fax").ToString()
                    If dRow("Email") IsNot DBNull.Value Then EmailBox.Text = dRow("Email").ToString()
                    If dRow("PayDay1") IsNot DBNull.Value Then PayDayBox.Value = dRow("PayDay1").ToString()
                    Dim setInt As Integer = 0
                    If dRow("Rounding") IsNot DBNull.Value Then Integer.TryParse(dRow("Rounding").ToString(), setInt)
                    ' A stored rounding value maps to a list position. 1 selects index 1, 9
                    ' selects index 2, and anything else, including a null or 0, selects index 0.
                    Select Case setInt
                        Case 1 : RoundingBox.SelectedIndex = 1
                        Case 9 : RoundingBox.SelectedIndex = 2
                        Case Else : RoundingBox.SelectedIndex = 0
                    End Select
                    setInt = 0
                    If dRow("TaxCalc") IsNot DBNull.Value Then Integer.TryParse(dRow("TaxCalc").ToString(), setInt)
                    ' The tax calculation value is used directly as the index when it is 0 or 1.
                    ' Any other value, or a null, selects index 0.
                    If setInt < 0 OrElse setInt > 1 Then
                        TaxCalcBox.SelectedIndex = 0
                    Else
                        TaxCalcBox.SelectedIndex = setInt
                    End If
                    ' setInt starts at -1 here, so a null TaxConfig leaves the box with no
                    ' selection. Values 0 to 2 become the index; anything else also clears the
                    ' selection.
                    setInt = -1
                    If dRow("TaxConfig") IsNot DBNull.Value Then Integer.TryParse(dRow("TaxConfig").ToString(), setInt)
                    If setInt < 0 OrElse setInt > 2 Then
                        TaxConfigBox.SelectedIndex = -1
                    Else
                        TaxConfigBox.SelectedIndex = setInt
                    End If
                End If
                WriteStatusBar("コード検索完了", Color.Black, 1)
            Else
                WriteStatusBar("コード検索失敗", Color.Black, 1)
            End If
        Else
            'must get empty min code
            code = 1.0
            If partnerCodeType = 1 Then
                DB.GetEmptyMinCustomerCode(GetStoreCodeFromComboBox(), code)
            Else
                DB.GetEmptyMinSupplierCode(code)
            End If
            CodeBox.Value = code.ToString()
        End If
        ' Focus goes back to the code box. When this runs from Enter, InputBox_KeyPress then moves
        ' focus on to the name.
        CodeBox.Select()
        CodeBox.Focus()
    End Sub

    ''' <summary>
    ''' Saves the form fields as a customer or supplier record. The list boxes' SelectedIndex values
    ''' are passed as the rounding, tax calculation and tax configuration types, so -1 is sent when
    ''' nothing is selected.
    ''' </summary>
    Private Sub PutPartner()
        Dim code As Double = 0.0
        Dim partnerName As String = NameBox.Text
        Dim nameKana As String = KanaBox.Text
        Dim post As String = PostBox.Value
        Dim address1 As String = AddressBox1.Text
        Dim address2 As String = AddressBox2.Text
        Dim address3 As String = AddressBox3.Text
        Dim phoneNumber As String = PhoneBox.Value
        Dim fax As String = FaxBox.Value
        Dim email As String = EmailBox.Text
        Dim payDay As Integer = 0
        ' A pay day that is blank or not numeric is saved as 0.
        Integer.TryParse(PayDayBox.Value, payDay)
        Dim postName As Integer = 0
        Dim printPost As Integer = 0
        Dim roundingType As Integer = RoundingBox.SelectedIndex
        Dim taxCalcType As Integer = TaxCalcBox.SelectedIndex
        Dim taxConfigType As Integer = TaxConfigBox.SelectedIndex

        ' Only a code that parses reaches the database. Any other text just shows a request to
        ' enter a code.
        If Double.TryParse(CodeBox.Value, code) Then
            ' The existence check takes only the code, with no store, even for customers. New
            ' codes are saved without a prompt, while existing codes need overwrite confirmation.
            If partnerCodeType = 1 AndAlso DB.ExistsCustomerInfo(code) = False Then
            ElseIf partnerCodeType = 2 AndAlso DB.ExistsSupplierInfo(code) = False Then
            Else
                Dim resDupMsg As Integer = MsgBoxForm.ShowBox(Me, "登録", "上書きしますか？", "はい", "いいえ", 0, 0)
                If resDupMsg <> 1 Then Return   'msg no, out.
            End If

            Dim res As Integer = 0
            If partnerCodeType = 1 Then
                ' postName and printPost are always 0 here, and the three string arguments after
                ' them are always empty.
                res = DB.PutCustomerInfo(GetStoreCodeFromComboBox(), code, partnerName, nameKana, post, address1, address2, address3, _
                                              phoneNumber, fax, email, payDay, postName, printPost, "", "", "", taxConfigType, _
                                              roundingType, taxCalcType)
            Else
                res = DB.PutSupplierInfo(code, partnerName, nameKana, post, address1, address2, address3, _
                                              phoneNumber, fax, email, payDay, postName, printPost, "", "", "", taxConfigType, _
                                              roundingType, taxCalcType)
            End If
            If res = 0 Then
                Dim vType As Integer = IIf(partnerCodeType = 1, versionType1, versionType2)
                ' After a successful save, the version for this table type is stamped with the
                ' current local time as yyyyMMddHHmmss. This is the same version that LoadInit and
                ' F4 read before requesting the edit lock.
                Call DB.PutVersion(vType, Now.ToString("yyyyMMddHHmmss"))
                WriteStatusBar("登録完了", Color.Black, 1)
                MsgBoxForm.ShowBox(Me, "登録", "登録完了", "了解", 0, 0)
            Else
                WriteStatusBar("登録失敗", Color.Black, 1)
                MsgBoxForm.ShowBox(Me, "登録", "登録失敗", "了解", 0, 0)
            End If
        Else
            WriteStatusBar("コードを入力してください", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "登録", "コードを入力してください", "了解", 0, 0)
        End If
    End Sub
#End Region

#Region " ComboBox StoreCode "
    ''' <summary>
    ''' Fills the store list for customers. It is left enabled and empty if the query fails, and
    ''' disabled and empty if it returns one row or none.
    ''' </summary>
    Private Sub SetStore()
        StoreCodeBox.Enabled = True
        StoreCodeBox.Visible = True
        StoreCodeBox.Items.Clear()
        Dim drs() As DataRow = Nothing
        Dim intResult As Integer = DB.GetStoreName(drs)
        If intResult = 0 Then
            StoreCodeBox.Enabled = False
            If drs IsNot Nothing AndAlso drs.Length > 1 Then
                StoreCodeBox.Enabled = True
                ' A blank first item shifts every store down by one position. ShowForm's storeCode
                ' index and ComboBox2_Enter both rely on this.
                StoreCodeBox.Items.Add("")
                For i As Integer = 0 To drs.Length - 1
                    StoreCodeBox.Items.Add(drs(i)("StoreName"))
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-reads the store table on every call and matches the list's displayed text against
    ''' StoreName, taking the first match. If nothing matches, it falls back to this terminal's
    ''' store number.
    ''' </summary>
    Private Function GetStoreCodeFromComboBox() As Integer
        Dim retStoreCode As Integer = 0
        Dim drs() As DataRow = Nothing
        Dim intResult As Integer = DB.GetStoreName(drs)
        If intResult = 0 AndAlso drs IsNot Nothing AndAlso drs.Length > 0 Then
            For i As Integer = 0 To drs.Length - 1
                If drs(i)("StoreName").ToString() = StoreCodeBox.Text Then
                    retStoreCode = CInt(drs(i)("StoreCode"))
                    Exit For
                End If
            Next
        End If
        ' The fallback also covers a blank or hidden list (suppliers), a failed query, and a
        ' matched row whose StoreCode is 0.
        If retStoreCode = 0 Then retStoreCode = Config.GetStoreNo()
        Return retStoreCode
    End Function

    ''' <summary>
    ''' Changing the store reloads the record, so the same code is looked up again under the new
    ''' store. Nothing is reloaded when the code is not positive.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StoreCodeBox.SelectedIndexChanged
        Dim code As Double = 0.0
        Double.TryParse(CodeBox.Value, code)
        Dim drPC() As DataRow = Nothing
        If code > 0.0 Then CodeBox_PressTab()

    End Sub

    ''' <summary>
    ''' On entering the list with nothing selected, selects the blank item at index 0. This in turn
    ''' raises SelectedIndexChanged.
    ''' </summary>
    Private Sub ComboBox2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles StoreCodeBox.Enter
        If StoreCodeBox.Enabled AndAlso StoreCodeBox.Items.Count > 0 AndAlso StoreCodeBox.SelectedIndex = -1 Then
            StoreCodeBox.SelectedIndex = 0
        End If
    End Sub
#End Region

#Region " Furigana "
    ''' <summary>
    ''' Clearing the name also clears the reading, so the next converted readings are not appended
    ''' to stale text.
    ''' </summary>
    Private Sub NameBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NameBox.TextChanged
        If Len(NameBox.Text) = 0 Then
            KanaBox.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Each converted reading from NameBox is appended to KanaBox, and only when every character is
    ''' narrow. Other readings are dropped.
    ''' </summary>
    Private Sub clsFurigana_Converted(ByVal sender As Object, ByVal e As ConvertedEventArgs) Handles clsTextBoxFuri.Converted
        If IsNarrow(e.FuriganaString) Then
            KanaBox.Text += e.FuriganaString
        End If
    End Sub

    ''' <summary>
    ''' Returns True for an empty string. Otherwise it returns False at the first character whose
    ''' Asc code falls outside 0 to 255.
    ''' </summary>
    Private Function IsNarrow(ByVal s As String) As Boolean
        IsNarrow = True

        Dim i As Integer
        Dim c As Integer
        For i = 1 To Len(s)
            c = Asc(Mid$(s, i, 1))
            If c < 0 Or c > 255 Then
                IsNarrow = False
                Exit For
            End If
        Next i

    End Function
#End Region

End Class
