Imports Microsoft.Office.Interop

''' <summary>
''' Maintains the user master list: the user rows are read from DB into a shared DataRow array,
''' listed in ListBox1, edited in memory through the detail fields, and written back as a whole by
''' F10. LoadInit reads the version for versionType and then tries to take the edit lock through
''' SendComEditStoreCodeRegCode. When either step fails, the form runs read-only with registering
''' disabled. Unload releases that lock. Changes made with Enter on the last field, the OK label or
''' F6 stay only in userDR until Register sends the array with PutUserInfo and stamps a new version.
''' </summary>
Public Class UserMasterForm

    ''' <summary>
    ''' Working copy of the user rows, shared by all instances of the form. LoadInit and Register
    ''' set it to Nothing and rebuild it, UpdateData and DeleteData change it, and its order must
    ''' match the ListBox1 rows and listIndex.
    ''' </summary>
    Private Shared userDR() As DataRow = Nothing
    ''' <summary>
    ''' Key passed unchanged to GetVersion, PutVersion, PutEditStoreCodeRegCode and both edit-lock
    ''' calls, so taking and releasing the lock refer to the same target.
    ''' </summary>
    Private Shared ReadOnly versionType As Integer = 7
    ''' <summary>
    ''' Passed with editRegCode to SetEditOnStoreCodeRegCode and shown in the read-only status text;
    ''' this form assigns neither value anywhere else.
    ''' </summary>
    Private Shared editStoreCode As Integer = 0
    Private Shared editRegCode As Integer = 0

    Public Sub ShowForm(ByVal mainForm As Form)
        Me.PutCloseNotify(True)
        Me.WriteStatusBar(" ", Color.Black, 1)
        Me.WriteStatusBar(" ", Color.Black, 2)
        Me.ActiveControl = Me.ListBox1
        ' Binds the furigana helper to TextBox1 before the form is shown, so clsFurigana_Converted
        ' can receive readings of the name as it is typed.
        Me.clsTextBoxFuri = New IMEComp.Furigana(TextBox1)
        Me.Show()
    End Sub

    Protected Overrides Sub LoadInit()
        Dim Result As Integer = 0
        Try
            Me.SetInitial(False)
            ' F4 (switch to edit mode) is offered only when the connect address equals the wait
            ' address; otherwise it keeps whatever state SetInitial gave it.
            If (Config.GetConnectAddress() = Config.GetWaitAddress()) Then
                Me.PutF4Text("編集モード移行")
                Me.PutF4Enabled(True)
            End If

            Me.PutF6Text("削除")
            Me.PutF6Enabled(True)
            Me.PutF10Text("登録")
            Me.PutF10Enabled(True)
            Me.PutF12Text("閉じる")

            Dim version As Double = 0
            Dim GetVersionResult As Integer = -10
            ' The edit lock is requested only when the version read returns 0, so SetEditResult
            ' stays at -10 when the version read fails.
            GetVersionResult = DB.GetVersion(versionType, version)
            Dim SetEditResult As Integer = -10
            If (GetVersionResult = 0) Then
                SetEditResult = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, _
                                                                                   version, _
                                                                                   Config.GetStoreNo(), _
                                                                                   Config.GetTerminalNo(), _
                                                                                   editStoreCode, _
                                                                                   editRegCode)
            End If
            ' Edit mode needs both calls to return 0; any other pair falls through to read-only
            ' mode.
            If (GetVersionResult = 0 AndAlso SetEditResult = 0) Then
                Me.WriteStatusBar("編集モード", Color.Black, 2)
                Me.TitleColor = System.Drawing.SystemColors.ControlText
                Me.PutF10Enabled(True)
            Else
                ' The status text carries both result codes for diagnosis, e.g. codes 3 and 2 with
                ' results 0 and 5 give "読取モード - 3-2(0,5)".
                Me.WriteStatusBar("読取モード - " & _
                                  editStoreCode & "-" & editRegCode & _
                                  "(" & _
                                      GetVersionResult & "," & _
                                      SetEditResult & _
                                  ")", _
                                  Color.Red, 2)
                Me.TitleColor = System.Drawing.Color.Red
                Me.PutF10Enabled(False)
                MsgBoxForm.ShowBox(Me, "読み取りモード", _
                                   "参照などの読み取りはできますが" & vbCrLf & _
                                   "登録などの更新作業はできません。" & vbCrLf & vbCrLf & _
                                   "＊サーバにて「編集モード移行 F4」で解除できます。", "了解", 1, 0)
            End If

            Me.ListBox1.Enabled = True

            ' 係員一覧を取得
            userDR = Nothing
            Dim InfoDR() As DataRow = Nothing
            ' Each row is created by GetUserInfoNewDR and then given the fetched row's values
            ' through ItemArray, so later edits touch these rows and not the ones InfoDR holds. On
            ' a failed or empty read, userDR stays Nothing and the list comes up empty.
            If (DB.GetUserInfo(InfoDR) = 0) AndAlso (Not InfoDR Is Nothing) AndAlso (InfoDR.Length > 0) Then
                ReDim userDR(0 To InfoDR.Length - 1)
                Dim Index As Integer
                For Index = 0 To InfoDR.Length - 1
                    DB.GetUserInfoNewDR(userDR(Index))
                    userDR(Index).ItemArray = InfoDR(Index).ItemArray
                Next
            End If

            Me.UpdateListBoxFromDataRow(0)

        Catch ex As Exception
            ' Any exception during initialisation closes the form instead of leaving it half set
            ' up.
            Result = 1
        End Try
        If (Result <> 0) Then
            Me.CloseForm()
        End If
    End Sub
    Protected Overrides Sub Unload()
        ' Releases the edit lock taken in LoadInit or F4 when the form unloads; the result is not
        ' acted on.
        If (SendComEditStoreCodeRegCode.SetEditOffStoreCodeRegCode(versionType, Config.GetStoreNo(), Config.GetTerminalNo()) = 0) Then
        End If
    End Sub
    Protected Overrides Sub F1Button_Click()
    End Sub
    Protected Overrides Sub F2Button_Click()
    End Sub
    Protected Overrides Sub F3Button_Click()
    End Sub
    Protected Overrides Sub F4Button_Click()
        ' F4 is disabled while the confirmation and lock attempt run, which blocks repeat presses,
        ' and re-enabled at the end whatever the outcome.
        Me.PutF4Enabled(False)

        If (MsgBoxForm.ShowBox(Me, "編集モード", "編集モードへ移行しますか？", "移行", "取消", 0, 0) = 1) Then
            ' Clears the recorded holder by writing 0,0 for versionType before the lock is
            ' requested again, which lets this terminal take over.
            DB.PutEditStoreCodeRegCode(versionType, 0, 0)
            Dim version As Double = 0
            Dim GetVersionResult As Integer = -10
            GetVersionResult = DB.GetVersion(versionType, version)
            Dim SetEditResult As Integer = -10
            If (GetVersionResult = 0) Then
                SetEditResult = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, _
                                                                                   version, _
                                                                                   Config.GetStoreNo(), _
                                                                                   Config.GetTerminalNo(), _
                                                                                   editStoreCode, _
                                                                                   editRegCode)
            End If
            If (GetVersionResult = 0 AndAlso SetEditResult = 0) Then
                Me.WriteStatusBar("編集モード", Color.Black, 2)
                Me.TitleColor = System.Drawing.SystemColors.ControlText
                Me.PutF10Enabled(True)
            Else
                Me.WriteStatusBar("読取モード - " & _
                                  editStoreCode & "-" & editRegCode & _
                                  "(" & _
                                      GetVersionResult & "," & _
                                      SetEditResult & _
                                  ")", _
                                  Color.Red, 2)
                Me.TitleColor = System.Drawing.Color.Red
                Me.PutF10Enabled(False)
            End If
            ' The "completed" box appears after both a successful switch and a read-only fallback;
            ' the status bar and F10 state show which one happened.
            MsgBoxForm.ShowBox(Me, "編集モード", "完了しました", "了解", 0, 0)
        End If


        Me.PutF4Enabled(True)
    End Sub
    Protected Overrides Sub F5Button_Click()
    End Sub
    Protected Overrides Sub F6Button_Click()
        ' The buttons are "いいえ","はい", so result 2 is the "はい" choice. The deletion affects only
        ' userDR until F10 registers it.
        If (MsgBoxForm.ShowBox(Me, "削除確認", "削除しますか？", "いいえ", "はい", 0, 0) = 2) Then
            Me.DeleteData()
        End If
    End Sub
    Protected Overrides Sub F7Button_Click()
    End Sub
    Protected Overrides Sub F8Button_Click()
    End Sub
    Protected Overrides Sub F9Button_Click()
    End Sub
    Protected Overrides Sub F10Button_Click()
        ' Registering is skipped silently when the in-memory list is empty.
        If (Not userDR Is Nothing) AndAlso (userDR.Length > 0) Then
            If (MsgBoxForm.ShowBox(Me, "登録", "登録しますか？", "取消", "登録", 1, 0) = 2) Then
                Me.Register()
            End If
        End If
    End Sub
    Protected Overrides Sub F11Button_Click()
    End Sub
    Protected Overrides Sub F12Button_Click()
        ' Result 1 is the first button, "はい", which closes the form.
        If (MsgBoxForm.ShowBox(Me, "係員登録", "閉じますか？", "はい", "いいえ", 0, 0) = 1) Then
            CloseForm()
        End If
    End Sub
    Public Function Register() As Integer
        ' The whole array is written in one call; the version is stamped only after that write
        ' returns 0.
        If (DB.PutUserInfo(userDR) = 0) Then
            ' The version is a timestamp in yyyyMMddHHmmss form, e.g. 2:05:09 PM on a given day
            ' becomes that day's yyyyMMdd followed by 140509.
            DB.PutVersion(versionType, Now.ToString("yyyyMMddHHmmss"))
            Me.WriteStatusBar("登録完了", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "登録", "完了しました", "了解", 0, 0)

            ' Refreshes the user data held by User after the write, then reloads userDR from DB so
            ' the list shows what was stored.
            Call User.SetUserInfo()

            ' 係員一覧を取得
            userDR = Nothing
            Dim InfoDR() As DataRow = Nothing
            If (DB.GetUserInfo(InfoDR) = 0) AndAlso (Not InfoDR Is Nothing) AndAlso (InfoDR.Length > 0) Then
                ReDim userDR(0 To InfoDR.Length - 1)
                Dim Index As Integer
                For Index = 0 To InfoDR.Length - 1
                    DB.GetUserInfoNewDR(userDR(Index))
                    userDR(Index).ItemArray = InfoDR(Index).ItemArray
                Next
            End If

            ' Reselects the first entry after the reload.
            Me.UpdateListBoxFromDataRow(0)
        Else
            Me.WriteStatusBar("登録失敗", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "登録", "失敗しました", "了解", 0, 0)
        End If

    End Function
    ''' <summary>
    ''' Digits typed into ListBox1 in quick succession, used to jump to a user code.
    ''' </summary>
    Private listKey As String = Nothing
    ''' <summary>
    ''' Numeric user code for each ListBox1 row, filled in UpdateListBoxFromDataRow in the same
    ''' order as userDR; rows whose code does not parse hold 0.
    ''' </summary>
    Private Shared listIndex() As Double = Nothing

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' A row is read only while listIndex is filled; the selected index is used as the index
        ' into both listIndex and userDR.
        If (ListBox1.SelectedIndex >= 0) AndAlso (Not listIndex Is Nothing) AndAlso (listIndex.Length > 0) AndAlso (ListBox1.SelectedIndex <= listIndex.Length) Then
            Dim Index As Integer = ListBox1.SelectedIndex
            Me.DigitTextBox1.Value = listIndex(Index).ToString
            ' The list text is the code padded to 10 characters plus " | " (13 characters), so
            ' Substring(13) leaves the padded name and TrimEnd removes the padding.
            Me.TextBox1.Text = ListBox1.Items(ListBox1.SelectedIndex).ToString.Substring(13).TrimEnd()

            Me.DigitTextBox2.Value = userDR(Index)("PasswordText").ToString
            Me.TextBox2.Text = userDR(Index)("NameKana").ToString
            Me.DigitTextBox3.Value = userDR(Index)("Rank").ToString
            ' A DBNull date leaves the picker unchecked; UpdateData turns an unchecked picker back
            ' into DBNull.
            If userDR(Index)("RegisteredDay") Is DBNull.Value Then
                Me.DateTimePicker1.Checked = False
            Else
                Me.DateTimePicker1.Checked = True
                Me.DateTimePicker1.Value = userDR(Index)("RegisteredDay")
            End If
            If userDR(Index)("DeleteDay") Is DBNull.Value Then
                Me.DateTimePicker2.Checked = False
            Else
                Me.DateTimePicker2.Checked = True
                Me.DateTimePicker2.Value = userDR(Index)("DeleteDay")
            End If
            Me.TextBox3.Text = userDR(Index)("NameReceipt").ToString
            Me.TextBox4.Text = userDR(Index)("Notes1").ToString
        End If
        Me.WriteStatusBar(" ", Color.Black, 1)

    End Sub

    ''' <summary>
    ''' Measures the gap between digit keys for type-ahead. It starts when the form is created, and
    ''' Reset stops it at 0, so the next digit after a Reset always appends to an emptied listKey.
    ''' </summary>
    Private sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew

    Private Sub ListBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        ' Any non-digit key ends the type-ahead and goes to field handling as position 1, so Enter
        ' moves focus to DigitTextBox1.
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) Then
            ' 半角数字以外なら
            sw.Reset()
            listKey = ""
            InputBox_KeyPress(1, e)
        Else
            ' 半角数字なら
            If (sw.ElapsedMilliseconds < 2000) Then   '計測時間が2秒以内なら
                listKey = listKey & e.KeyChar
            Else
                listKey = e.KeyChar   '文字列変数を初期化し、新しい入力を設定する
            End If
            Dim CodeNumeric As Integer = -1
            ' A key that does not parse, or that parses to 0 (e.g. a leading "0"), clears the
            ' buffer; a valid code with no matching row keeps the buffer and leaves the selection
            ' unchanged.
            If (Integer.TryParse(listKey, CodeNumeric)) AndAlso (0 < CodeNumeric) AndAlso (Not listIndex Is Nothing) AndAlso (listIndex.Length > 0) Then
                Dim Index As Integer
                For Index = 0 To listIndex.Length - 1
                    If (listIndex(Index) = CodeNumeric) Then
                        ListBox1.SelectedIndex = Index
                        Exit For
                    End If
                Next
            Else
                listKey = "" ' 一致するコードがない
            End If
            ' The timer restarts after every digit, so the 2-second window is measured from the
            ' last key.
            sw.Reset()
            sw.Start()    '計測スタート
        End If
        Me.WriteStatusBar(" ", Color.Black, 1)

    End Sub
    ''' <summary>
    ''' Entering or leaving the list clears any partial type-ahead code.
    ''' </summary>
    Private Sub ListBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Enter
        sw.Reset()
        listKey = ""
        Me.WriteStatusBar(" ", Color.Black, 1)
    End Sub

    Private Sub ListBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Leave
        sw.Reset()
        listKey = ""
        Me.WriteStatusBar(" ", Color.Black, 1)
    End Sub

    ''' <summary>
    ''' Each field handler passes its position in the Enter order (2 to 10 here, with the list as 1)
    ''' to InputBox_KeyPress.
    ''' </summary>
    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter
        Me.InputBox_KeyPress(2)
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Me.InputBox_KeyPress(3, e)
    End Sub
    Private Sub DigitTextBox2_PressEnter() Handles DigitTextBox2.PressEnter
        Me.InputBox_KeyPress(4)
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Me.InputBox_KeyPress(5, e)
    End Sub
    Private Sub DigitTextBox3_PressEnter() Handles DigitTextBox3.PressEnter
        Me.InputBox_KeyPress(6)
    End Sub
    Private Sub DateTimePicker1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        Me.InputBox_KeyPress(7, e)
    End Sub
    Private Sub DateTimePicker2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker2.KeyPress
        Me.InputBox_KeyPress(8, e)
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Me.InputBox_KeyPress(9, e)
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Me.InputBox_KeyPress(10, e)
    End Sub
    ''' <summary>
    ''' Enter and Esc are both swallowed so the control does not act on them, and only Enter moves
    ''' on. Other keys pass through untouched.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Me.WriteStatusBar(" ", Color.Black, 1)
        If (e.KeyChar = ControlChars.Cr) OrElse (e.KeyChar = ChrW(27)) Then
            e.Handled = True
            If (e.KeyChar = ControlChars.Cr) Then
                InputBox_KeyPress(type)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Moves focus by field position: without Shift to the next field, with Shift to the previous
    ''' one. For position 1, Shift does nothing. For position 10, moving forward commits the fields
    ''' through UpdateData instead of moving focus.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)
        Me.WriteStatusBar(" ", Color.Black, 1)

        If (type = 1) Then
            If (Me.ShiftKey = False) Then
                Me.DigitTextBox1.Select()
                Me.DigitTextBox1.Focus()
            End If
        ElseIf (type = 2) Then
            If (Me.ShiftKey = False) Then
                Me.TextBox1.Select()
                Me.TextBox1.Focus()
            Else
                Me.ListBox1.Select()
                Me.ListBox1.Focus()
            End If
        ElseIf (type = 3) Then
            If (Me.ShiftKey = False) Then
                Me.DigitTextBox2.Select()
                Me.DigitTextBox2.Focus()
            Else
                Me.DigitTextBox1.Select()
                Me.DigitTextBox1.Focus()
            End If
        ElseIf (type = 4) Then
            If (Me.ShiftKey = False) Then
                Me.TextBox2.Select()
                Me.TextBox2.Focus()
            Else
                Me.TextBox1.Select()
                Me.TextBox1.Focus()
            End If
        ElseIf (type = 5) Then
            If (Me.ShiftKey = False) Then
                Me.DigitTextBox3.Select()
                Me.DigitTextBox3.Focus()
            Else
                Me.DigitTextBox2.Select()
                Me.DigitTextBox2.Focus()
            End If
        ElseIf (type = 6) Then
            If (Me.ShiftKey = False) Then
                Me.DateTimePicker1.Select()
                Me.DateTimePicker1.Focus()
            Else
                Me.TextBox2.Select()
                Me.TextBox2.Focus()
            End If
        ElseIf (type = 7) Then
            If (Me.ShiftKey = False) Then
                Me.DateTimePicker2.Select()
                Me.DateTimePicker2.Focus()
            Else
                Me.DigitTextBox3.Select()
                Me.DigitTextBox3.Focus()
            End If
        ElseIf (type = 8) Then
            If (Me.ShiftKey = False) Then
                Me.TextBox3.Select()
                Me.TextBox3.Focus()
            Else
                Me.DateTimePicker1.Select()
                Me.DateTimePicker1.Focus()
            End If
        ElseIf (type = 9) Then
            If (Me.ShiftKey = False) Then
                Me.TextBox4.Select()
                Me.TextBox4.Focus()
            Else
                Me.DateTimePicker2.Select()
                Me.DateTimePicker2.Focus()
            End If
        ElseIf (type = 10) Then
            If (Me.ShiftKey = False) Then
                Me.UpdateData()
            Else
                Me.TextBox3.Select()
                Me.TextBox3.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds ListBox1 and listIndex from userDR and then selects idx. Index 0, -1 or an
    ''' out-of-range value selects the first row, e.g. idx 3 with 5 rows selects row 3, and idx 7
    ''' selects row 0.
    ''' </summary>
    Private Sub UpdateListBoxFromDataRow(ByVal idx As Integer)
        Me.ListBox1.Items.Clear()
        listIndex = Nothing
        If (userDR Is Nothing) OrElse (userDR.Length <= 0) Then
            Exit Sub
        End If

        ReDim listIndex(0 To userDR.Length - 1)

        Dim Index As Integer
        For Index = 0 To userDR.Length - 1
            ' Each row is the code right-aligned in 10 characters, " | ", then the name padded to
            ' 20 by MyString.PadRight, e.g. code 12 becomes eight spaces, "12 | " and the padded
            ' name.
            Me.ListBox1.Items.Add(userDR(Index)("UserCode").ToString.PadLeft(10) & " | " & _
                                  MyString.PadRight(userDR(Index)("UserName").ToString, 20))
            Double.TryParse(userDR(Index)("UserCode").ToString, listIndex(Index))
        Next
        Me.ListBox1.Select()
        If (Me.ListBox1.Items.Count > 0) Then
            If (0 < idx) AndAlso (idx < Me.ListBox1.Items.Count) Then
                Me.ListBox1.SelectedIndex = idx
            Else
                Me.ListBox1.SelectedIndex = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies the detail fields to userDR only, and only when DigitTextBox1 holds a number greater
    ''' than 0. A matching code overwrites that row, and any other code appends a new row.
    ''' </summary>
    Private Sub UpdateData()
        Dim UserCodeNumeric As Double = 0
        If (Double.TryParse(Me.DigitTextBox1.Value, UserCodeNumeric)) AndAlso (UserCodeNumeric > 0) Then
            Dim RankValue As Byte = 0
            ' Rank must parse as a Byte, so anything outside 0 to 255 or non-numeric stops the
            ' update with a red status message.
            If (Not Byte.TryParse(Me.DigitTextBox3.Value, RankValue)) Then
                Me.WriteStatusBar("ランクは0～255で入力してください", Color.Red, 1)
                Exit Sub
            End If
            Dim Found As Boolean = False
            If (Not userDR Is Nothing) AndAlso (userDR.Length > 0) Then
                Dim DR As DataRow
                For Each DR In userDR
                    ' Compares as Double, so a code stored as "0012" still matches an entry of 12.
                    If (CDbl(DR("UserCode")) = UserCodeNumeric) Then
                        DR("UserName") = Me.TextBox1.Text
                        DR("PasswordText") = Me.DigitTextBox2.Value
                        DR("NameKana") = Me.TextBox2.Text
                        DR("Rank") = RankValue
                        If (Me.DateTimePicker1.Checked) Then
                            DR("RegisteredDay") = Me.DateTimePicker1.Value.Date
                        Else
                            DR("RegisteredDay") = DBNull.Value
                        End If
                        If (Me.DateTimePicker2.Checked) Then
                            DR("DeleteDay") = Me.DateTimePicker2.Value.Date
                        Else
                            DR("DeleteDay") = DBNull.Value
                        End If
                        DR("NameReceipt") = Me.TextBox3.Text
                        DR("Notes1") = Me.TextBox4.Text
                        Found = True
                        Exit For
                    End If
                Next
            End If
            If (Found = False) Then
                Dim DR As DataRow = Nothing
                If (DB.GetUserInfoNewDR(DR) = 0) AndAlso (Not DR Is Nothing) Then
                    ' A new row takes the code text exactly as entered, while matching elsewhere
                    ' uses its numeric value.
                    DR("UserCode") = Me.DigitTextBox1.Value
                    DR("UserName") = Me.TextBox1.Text
                    DR("PasswordText") = Me.DigitTextBox2.Value
                    DR("NameKana") = Me.TextBox2.Text
                    DR("Rank") = RankValue
                    If (Me.DateTimePicker1.Checked) Then
                        DR("RegisteredDay") = Me.DateTimePicker1.Value.Date
                    Else
                        DR("RegisteredDay") = DBNull.Value
                    End If
                    If (Me.DateTimePicker2.Checked) Then
                        DR("DeleteDay") = Me.DateTimePicker2.Value.Date
                    Else
                        DR("DeleteDay") = DBNull.Value
                    End If
                    DR("NameReceipt") = Me.TextBox3.Text
                    DR("Notes1") = Me.TextBox4.Text
                    If (Not userDR Is Nothing) AndAlso (userDR.Length > 0) Then
                        ' Grows the array by one slot, keeping existing rows, and puts the new row
                        ' last, so it appears at the end of the list.
                        ReDim Preserve userDR(0 To userDR.Length)
                        userDR(userDR.Length - 1) = DR
                    Else
                        ReDim userDR(0 To 0)
                        userDR(0) = DR
                    End If
                End If
            End If
            ' SelectedIndex is read before the list is cleared, so the previously selected
            ' position is reselected when it is still in range.
            Me.UpdateListBoxFromDataRow(Me.ListBox1.SelectedIndex)
        End If
    End Sub
    Private Sub DeleteData()
        Dim UserCodeNumeric As Double = 0
        If (Double.TryParse(Me.DigitTextBox1.Value, UserCodeNumeric)) AndAlso (UserCodeNumeric > 0) Then
            If (Not userDR Is Nothing) AndAlso (userDR.Length > 0) Then
                Dim Index As Integer
                For Index = 0 To userDR.Length - 1
                    ' Only the first row with a matching code is removed by MyArray.ArrayRemove;
                    ' the list is then rebuilt whether or not a match was found.
                    If (userDR(Index)("UserCode") = UserCodeNumeric) Then
                        MyArray.ArrayRemove(userDR, Index)
                        Exit For
                    End If
                Next
            End If
            Me.UpdateListBoxFromDataRow(Me.ListBox1.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' The receipt name follows the name as it is typed; clearing the name also clears the kana and
    ''' receipt fields.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If (Len(TextBox1.Text) = 0) Then
            TextBox2.Text = ""
            TextBox3.Text = ""
        Else
            TextBox3.Text = TextBox1.Text
        End If
    End Sub

    '**************************************************
    'ふりがな処理　クラスに委譲
    '**************************************************
    Private WithEvents clsTextBoxFuri As IMEComp.Furigana

    '**************************************************
    'ふりがな処理　ふりがな変換時のイベントハンドラ
    '**************************************************
    Private Sub clsFurigana_Converted(ByVal sender As Object, ByVal e As IMEComp.ConvertedEventArgs) Handles clsTextBoxFuri.Converted
        ' Furigana readings are appended to the kana field only when every character is narrow, so
        ' wide readings are dropped.
        If (IsNarrow(e.FuriganaString)) Then
            '半角文字なら追加
            TextBox2.Text += e.FuriganaString
        End If
    End Sub

    ''' <summary>
    ''' Returns False as soon as any character's Asc code falls outside 0 to 255; an empty string
    ''' returns True.
    ''' </summary>
    Private Function IsNarrow(ByVal s As String) As Boolean
        Dim blnResult As Boolean = True
        Dim i As Integer
        Dim intCodeNum As Integer

        For i = 1 To Len(s)
            '文字コードに変換
            intCodeNum = Asc(Mid$(s, i, 1))
            If 0 > intCodeNum Or intCodeNum > 255 Then
                blnResult = False
                Exit For
            End If
        Next
        Return blnResult
    End Function


    ''' <summary>
    ''' Clicking the OK label commits the fields the same way as Enter on the last field.
    ''' </summary>
    Private Sub OKButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButtonLabel.Click
        Me.UpdateData()
    End Sub

    Private Sub TextBox4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Enter
        ' Shows the Enter hint on the OK label only while the last field has focus, where Enter
        ' commits.
        Me.OKButtonLabel.RText = "Enter"
    End Sub

    Private Sub TextBox4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Leave
        Me.OKButtonLabel.RText = ""
    End Sub

End Class
