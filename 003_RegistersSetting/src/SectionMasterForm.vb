' Maintains two code tables: sections with a name, point multiplier and tax setting on the first
' tab, and liquor sections with a name only on the second. Edits change shared in-memory row
' arrays, which reach the database only when F10 registers them. LoadInit loads both arrays and
' asks for the edit lock through DB.GetVersion and SendComEditStoreCodeRegCode, enabling F10 only
' when both return 0; Unload releases the lock. Each list box is rebuilt from its array alongside
' a parallel array of section codes, which the selection, type-ahead and delete handlers use to
' map a list position back to a row.
Imports System.Data.SqlClient
Public Class SectionMasterForm
    Inherits BaseFButtonForm1

    ''' <summary>
    ''' Working copy of the section rows, edited in place by the input and delete handlers and sent
    ''' whole to DB.PutSectionInfo on register. Nothing means no rows; every handler checks for that
    ''' before indexing.
    ''' </summary>
    Private Shared sectionDR() As DataRow = Nothing
    ''' <summary>
    ''' Working copy of the liquor section rows, kept the same way as sectionDR but holding only
    ''' code and name.
    ''' </summary>
    Private Shared liquorSectionDR() As DataRow = Nothing


    ''' <summary>
    ''' Passed to every version and edit-lock call so that this screen's version and lock are kept
    ''' apart from those used by other screens.
    ''' </summary>
    Private Shared ReadOnly versionType As Integer = 7
    ''' <summary>
    ''' Passed with editRegCode to SetEditOnStoreCodeRegCode and shown in the read-mode status text
    ''' next to the two result codes.
    ''' </summary>
    Private Shared editStoreCode As Integer = 0
    Private Shared editRegCode As Integer = 0

    ''' <summary>
    ''' Clears status bar sections 1 and 2 before showing, so no text from an earlier use remains;
    ''' initial focus goes to the section list.
    ''' </summary>
    Public Sub ShowForm(ByVal mainForm As Form)

        PutCloseNotify(True)

        Me.WriteStatusBar(" ", Color.Black, 1)
        Me.WriteStatusBar(" ", Color.Black, 2)

        Me.ActiveControl = Me.ListBox1
        Me.Show()

    End Sub

    ''' <summary>
    ''' Owner-draws each tab header, which LoadInit enables by setting OwnerDrawFixed: the selected
    ''' tab is blue with gold text and the others use system colours. As a side effect, focus moves
    ''' to the list box of whichever tab header is being drawn.
    ''' </summary>
    Private Sub TabControl1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabControl1.DrawItem
        Dim drawBrush As Brush
        Dim txtBrush As Brush
        Dim bounds As RectangleF
        Dim stringFormat As StringFormat
        '描画するTabPageのテキストを取得
        Dim tabPage1 As String = DirectCast(sender, TabControl).TabPages(e.Index).Text

        If e.Index = 0 Then
            ListBox1.Select()
            ListBox1.Focus()
        ElseIf e.Index = 1 Then
            ListBox2.Select()
            ListBox2.Focus()
        End If


        '選択されているか調べ、色を決定する
        drawBrush = New SolidBrush(SystemColors.Control)
        txtBrush = New SolidBrush(SystemColors.ControlText)
        drawBrush.Dispose()
        txtBrush.Dispose()

        ' DrawItemState is a flag set, so the Selected bit is masked out rather than compared to
        ' the whole state.
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            drawBrush = New SolidBrush(Color.Blue)
            txtBrush = New SolidBrush(Color.Gold)
        Else
            drawBrush = New SolidBrush(SystemColors.Control)
            txtBrush = New SolidBrush(SystemColors.ControlText)
        End If

        '背景の塗りつぶし
        e.Graphics.FillRectangle(drawBrush, e.Bounds)
        drawBrush.Dispose()

        'テキストの描画
        bounds = New RectangleF(e.Bounds.X, e.Bounds.Y + 3, e.Bounds.Width, e.Bounds.Height)
        stringFormat = New StringFormat
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center
        e.Graphics.DrawString(tabPage1, e.Font, txtBrush, bounds, stringFormat)
        txtBrush.Dispose()
        stringFormat.Dispose()
    End Sub

    ''' <summary>
    ''' Runs once when the form loads. The order matters: the lock is requested before the data is
    ''' read, so the read-mode warning appears first; both arrays are filled before their lists are
    ''' built, and focus is chosen only after the lists exist. Any exception sets conclusion to 1
    ''' and closes the form.
    ''' </summary>
    Protected Overrides Sub LoadInit()
        Dim conclusion As Integer = 0
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            'コントロール初期化
            DigitTextBox1.Value = ""
            DigitTextBox3.Value = ""
            DigitTextBox2.Value = ""
            DigitTextBox4.Value = ""

            TabControl1.DrawMode = TabDrawMode.OwnerDrawFixed
            For Each tab As TabPage In Me.TabControl1.TabPages
                tab.Text = tab.Text & "　"
            Next

            SetInitial(False)

            ' The F4 edit-mode takeover is offered only when the connect address equals the wait
            ' address.
            If Config.GetConnectAddress() = Config.GetWaitAddress Then
                PutF4Text("編集モード移行")
                PutF4Enabled(True)
            End If
            PutF7Text("全体変更(外税)")
            PutF7Enabled(True)


            PutF10Text("登録")
            PutF10Enabled(True)
            PutF12Text("閉じる")


            Dim wVersion As Double = 0
            Dim version As Integer = -10
            ' The lock is requested only when GetVersion returns 0. Otherwise tranStartConclusion
            ' keeps -10, so the read-mode text shows which of the two steps failed, for example
            ' "(0,-10)" would not occur but "(-1,-10)" would.
            version = DB.GetVersion(versionType, wVersion)

            Dim tranStartConclusion As Integer = -10

            If version = 0 Then
                tranStartConclusion = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, wVersion, Config.GetStoreNo(), Config.GetTerminalNo(), editStoreCode, editRegCode)
            End If

            ' Edit mode needs both results to be 0. In read mode F10 stays disabled, so changes
            ' can still be made in memory but cannot be registered.
            If version = 0 AndAlso tranStartConclusion = 0 Then
                Me.WriteStatusBar("編集モード", Color.Black, 2)
                Me.TitleColor = SystemColors.ControlText
                PutF10Enabled(True)
            Else
                Me.WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & "(" & version & "," & tranStartConclusion & ")", Color.Red, 2)
                Me.TitleColor = Color.Red
                PutF10Enabled(False)
                MsgBoxForm.ShowBox(Me, "読み取りモード", "参照などの読み取りはできますが" & vbNewLine _
                & "登録などの更新作業はできません。" & vbNewLine & vbNewLine _
                & "＊サーバにて「編集モード移行 F4」で解除できます。", "了解", 1, 0)

            End If


            sectionDR = Nothing
            Dim dr() As DataRow = Nothing
            ' When the query fails or returns no rows, sectionDR stays Nothing and the list is
            ' left empty. Each loaded row's values are copied into a new row from
            ' DB.GetSectionInfoNewDR instead of keeping the returned row.
            If DB.GetSectionInfo(dr) = 0 AndAlso Not dr Is Nothing AndAlso dr.Length > 0 Then
                ReDim sectionDR(dr.Length - 1)
                Dim i As Integer
                For i = 0 To dr.Length - 1
                    DB.GetSectionInfoNewDR(sectionDR(i))
                    sectionDR(i).ItemArray = dr(i).ItemArray
                Next
            End If
            UpdateListBoxFromDataRow1(0)


            liquorSectionDR = Nothing
            ' The same dr variable is reused for the liquor query, and the same rule applies: on
            ' failure or zero rows, liquorSectionDR stays Nothing.
            If DB.GetLiquorSectionInfo(dr) = 0 AndAlso Not dr Is Nothing AndAlso dr.Length > 0 Then
                ReDim liquorSectionDR(dr.Length - 1)
                ReDim listIndex2(liquorSectionDR.Length - 1)
                Dim i As Integer
                For i = 0 To dr.Length - 1
                    DB.GetLiquorSectionInfoNewDR(liquorSectionDR(i))
                    liquorSectionDR(i).ItemArray = dr(i).ItemArray
                Next
            End If
            UpdateListBoxFromDataRow2(0)

            If Me.ListBox1.Items.Count > 0 Then
                Me.ActiveControl = Me.ListBox1
            Else
                Me.ActiveControl = Me.DigitTextBox1
            End If

            Me.Cursor = System.Windows.Forms.Cursors.Default


        Catch ex As Exception
            conclusion = 1
        End Try

        If Not conclusion = 0 Then
            CloseForm()
        End If
    End Sub
    ''' <summary>
    ''' Releases the edit lock taken in LoadInit or F4 when the form unloads. The result is not
    ''' acted on.
    ''' </summary>
    Protected Overrides Sub Unload()
        If SendComEditStoreCodeRegCode.SetEditOffStoreCodeRegCode(versionType, Config.GetStoreNo(), Config.GetTerminalNo()) = 0 Then

        End If

    End Sub

    Protected Overrides Sub F1Button_Click()

    End Sub
    Protected Overrides Sub F2Button_Click()

    End Sub
    Protected Overrides Sub F3Button_Click()

    End Sub
    ''' <summary>
    ''' F4 is disabled while it runs, so a second press cannot start another takeover. On
    ''' confirmation it calls DB.PutEditStoreCodeRegCode with 0 and 0, then repeats LoadInit's
    ''' version check and edit-on request and sets edit or read mode from the two results.
    ''' </summary>
    Protected Overrides Sub F4Button_Click()
        PutF4Enabled(False)

        ' ShowBox returns the position of the pressed button, so 1 here is the first label, as in
        ' the other dialogs on this form.
        Dim result As Integer = MsgBoxForm.ShowBox(Me, "編集モード", "編集モードへ移行しますか？", "移行", "取消", 0, 0)
        If result = 1 Then

            DB.PutEditStoreCodeRegCode(versionType, 0, 0)

            Dim wVersion As Double = 0
            Dim version As Integer = -10
            version = DB.GetVersion(versionType, wVersion)

            Dim tranStartConclusion As Integer = -10
            If version = 0 Then
                tranStartConclusion = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, wVersion, Config.GetStoreNo(), Config.GetTerminalNo(), editStoreCode, editRegCode)
            End If

            If version = 0 AndAlso tranStartConclusion = 0 Then
                Me.WriteStatusBar("編集モード", Color.Black, 2)
                Me.TitleColor = SystemColors.ControlText
                PutF10Enabled(True)
            Else
                Me.WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & "(" & version & "," & tranStartConclusion & ")", Color.Red, 2)
                Me.TitleColor = Color.Red
                PutF10Enabled(False)
            End If


            MsgBoxForm.ShowBox(Me, "編集モード", "完了しました", "了解", 0, 0)

        End If


        PutF4Enabled(True)

    End Sub
    Protected Overrides Sub F5Button_Click()

    End Sub
    Protected Overrides Sub F6Button_Click()

    End Sub
    ''' <summary>
    ''' Sets every section's TaxConfig to 1, the value listed as 外税, in memory only. Nothing is
    ''' stored until F10 registers it. Result 2 is the second label, so the first label cancels.
    ''' </summary>
    Protected Overrides Sub F7Button_Click()
        Dim result As Integer = MsgBoxForm.ShowBox(Me, "全体変更", "全部を外税に変更しますか？", "取り消し", "変更する", 0, 0)

        If result = 2 Then
            If Not sectionDR Is Nothing AndAlso sectionDR.Length > 0 Then
                Dim i As Integer
                For i = 0 To sectionDR.Length - 1
                    sectionDR(i)("TaxConfig") = 1
                Next
            End If

            ' Rebuilding with 0 puts the selection back on the first row and reloads the editor
            ' fields from it.
            UpdateListBoxFromDataRow1(0)
        End If

    End Sub
    Protected Overrides Sub F8Button_Click()

    End Sub
    Protected Overrides Sub F9Button_Click()

    End Sub
    ''' <summary>
    ''' Registering is offered only when at least one of the two arrays has rows.
    ''' </summary>
    Protected Overrides Sub F10Button_Click()
        If (Not sectionDR Is Nothing AndAlso sectionDR.Length > 0) OrElse _
            (Not liquorSectionDR Is Nothing AndAlso liquorSectionDR.Length > 0) Then
            Dim resultPut As Integer = MsgBoxForm.ShowBox(Me, "登録", "登録しますか？", "取消", "登録", 1, 0)

            If resultPut = 2 Then
                Register()
            End If
        End If
    End Sub
    Protected Overrides Sub F11Button_Click()

    End Sub
    Protected Overrides Sub F12Button_Click()
        Dim result As Integer = MsgBoxForm.ShowBox(Me, "部門登録", "閉じますか？", "はい", "いいえ", 0, 0)

        If result = 1 Then
            'クローズ
            CloseForm()
        End If
    End Sub

    ''' <summary>
    ''' The liquor write runs only if the section write returned 0, because AndAlso stops at the
    ''' first failure. Only when both succeed is the version stamped with the local time as a
    ''' 14-digit yyyyMMddHHmmss number, after which both arrays are reloaded from the database so
    ''' that the lists show what was stored.
    ''' </summary>
    Public Function Register() As Integer

        '登録
        If DB.PutSectionInfo(sectionDR) = 0 AndAlso DB.PutLiquorSectionInfo(liquorSectionDR) = 0 Then

            'バージョンアップ
            DB.PutVersion(versionType, CDbl(Now.ToString("yyyyMMddHHmmss")))

            Me.WriteStatusBar("登録完了", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "登録", "完了しました", "了解", 0, 0)

            '再読込
            sectionDR = Nothing
            Dim dr() As DataRow = Nothing
            ' The reload repeats LoadInit's copy into rows from DB.GetSectionInfoNewDR. An empty
            ' or failed read leaves the array as Nothing.
            If DB.GetSectionInfo(dr) = 0 AndAlso Not dr Is Nothing AndAlso dr.Length > 0 Then
                ReDim sectionDR(dr.Length - 1)
                Dim i As Integer
                For i = 0 To dr.Length - 1
                    DB.GetSectionInfoNewDR(sectionDR(i))
                    sectionDR(i).ItemArray = dr(i).ItemArray
                Next
            End If
            UpdateListBoxFromDataRow1(0)


            liquorSectionDR = Nothing
            If DB.GetLiquorSectionInfo(dr) = 0 AndAlso Not dr Is Nothing AndAlso dr.Length > 0 Then
                ReDim liquorSectionDR(dr.Length - 1)
                ReDim listIndex2(liquorSectionDR.Length - 1)
                Dim i As Integer
                For i = 0 To dr.Length - 1
                    DB.GetLiquorSectionInfoNewDR(liquorSectionDR(i))
                    liquorSectionDR(i).ItemArray = dr(i).ItemArray
                Next
            End If
            UpdateListBoxFromDataRow2(0)


        Else
            ' On failure the in-memory arrays are kept unchanged, so the user can retry F10
            ' without retyping.
            Me.WriteStatusBar("登録失敗", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "登録", "失敗しました", "了解", 0, 0)
        End If


    End Function

#Region "リスト"
    ''' <summary>
    ''' Loads the editor fields from the row at the selected position. listIndex1 and sectionDR are
    ''' built in the same order by UpdateListBoxFromDataRow1, so one index serves both.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim idx As Integer
        If ListBox1.SelectedIndex >= 0 AndAlso Not listIndex1 Is Nothing AndAlso listIndex1.Length > 0 AndAlso ListBox1.SelectedIndex <= listIndex1.Length Then
            idx = ListBox1.SelectedIndex

            DigitTextBox1.Value = listIndex1(idx).ToString
            ' List items start with the code padded to 10 characters and " | ", which is 13
            ' characters, so Substring(13) starts at the name. The next line then replaces this
            ' text with the row's SectionName.
            TextBox1.Text = ListBox1.Items(ListBox1.SelectedIndex).ToString.Substring(13).TrimEnd()

            TextBox1.Text = sectionDR(idx)("SectionName").ToString
            DigitTextBox3.Value = sectionDR(idx)("Point").ToString

            Dim tax As Integer = 2
            ' A TaxConfig that is DBNull, not an integer or outside 0 to 2 is written back into
            ' the row as 2, so the combo box index always matches the stored value.
            If Not sectionDR(idx)("TaxConfig") Is System.DBNull.Value AndAlso Integer.TryParse(sectionDR(idx)("TaxConfig").ToString, tax) AndAlso tax >= 0 AndAlso tax <= 2 Then
                ComboBox1.SelectedIndex = tax
            Else
                sectionDR(idx)("TaxConfig") = 2
                ComboBox1.SelectedIndex = 2
            End If

        End If

    End Sub
    ''' <summary>
    ''' Type-ahead buffer of digits for ListBox1. sw1 measures the time since the last digit.
    ''' </summary>
    Dim listKey1 As String = Nothing
    Dim sw1 As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()


    ''' <summary>
    ''' Digits typed less than 2000 ms apart build one section code, and the first row with that
    ''' code is selected. For example, "1" then "2" within 2 seconds looks up 12, but "3" typed
    ''' after a 3-second pause looks up 3. Any other key clears the buffer and goes to
    ''' InputBox_KeyPress, so Enter moves on to the code field.
    ''' </summary>
    Private Sub ListBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress

        If e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
            sw1.Reset()
            listKey1 = ""
            InputBox_KeyPress(1, e)
        Else

            ' After Reset the stopwatch reads 0 and is stopped, so the first digit after a
            ' non-digit key or focus change always appends. This is harmless because the buffer
            ' was emptied at the same time.
            If sw1.ElapsedMilliseconds < 2000 Then
                listKey1 = listKey1 & e.KeyChar

            Else
                listKey1 = e.KeyChar
            End If


            Dim listKeyInt As Integer = -1
            ' A value of 0 or one that cannot be parsed, such as "0" or a buffer too long for
            ' Integer, empties the buffer. A code that is simply not in the list keeps the buffer,
            ' so more digits can still extend it.
            If Integer.TryParse(listKey1, listKeyInt) AndAlso listKeyInt > 0 AndAlso Not listIndex1 Is Nothing AndAlso listIndex1.Length > 0 Then

                Dim findIdx As Integer
                For findIdx = 0 To listIndex1.Length - 1
                    If listIndex1(findIdx) = listKeyInt Then
                        ListBox1.SelectedIndex = findIdx
                        Exit For
                    End If
                Next
            Else
                listKey1 = ""
            End If

            ' The stopwatch is restarted after every digit, so the 2000 ms limit applies between
            ' keys, not from the first key.
            sw1.Reset()
            sw1.Start()
        End If
    End Sub


    ''' <summary>
    ''' Entering or leaving the list clears the type-ahead state, so digits typed earlier never join
    ''' a new search.
    ''' </summary>
    Private Sub ListBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Enter
        Me.Cursor = System.Windows.Forms.Cursors.Hand

        sw1.Reset()
        listKey1 = ""
    End Sub

    Private Sub ListBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Leave
        sw1.Reset()
        listKey1 = ""
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub


    ''' <summary>
    ''' The liquor list has no other columns, so the name is read back from the item text: for a
    ''' code of 5 the item is "         5 | " plus the name padded to 20, and Substring(13) with
    ''' TrimEnd returns just the name.
    ''' </summary>
    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged
        Dim idx As Integer
        If ListBox2.SelectedIndex >= 0 AndAlso Not listIndex2 Is Nothing AndAlso listIndex2.Length > 0 AndAlso ListBox2.SelectedIndex <= listIndex2.Length Then
            idx = ListBox2.SelectedIndex

            DigitTextBox2.Value = listIndex2(idx).ToString
            TextBox2.Text = ListBox2.Items(idx).ToString.Substring(13).TrimEnd()

        End If

    End Sub
    Dim listKey2 As String = Nothing
    Dim sw2 As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()


    ''' <summary>
    ''' Works the same way as the section list's type-ahead, using listKey2, sw2 and listIndex2.
    ''' Non-digit keys are routed as type 6.
    ''' </summary>
    Private Sub ListBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox2.KeyPress

        If e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
            sw2.Reset()
            listKey2 = ""
            InputBox_KeyPress(6, e)
        Else

            If sw2.ElapsedMilliseconds < 2000 Then
                listKey2 = listKey2 & e.KeyChar

            Else
                listKey2 = e.KeyChar
            End If


            Dim listKeyInt As Integer = -1
            If Integer.TryParse(listKey2, listKeyInt) AndAlso listKeyInt > 0 AndAlso Not listIndex2 Is Nothing AndAlso listIndex2.Length > 0 Then

                Dim findIdx As Integer
                For findIdx = 0 To listIndex2.Length - 1
                    If listIndex2(findIdx) = listKeyInt Then
                        ListBox2.SelectedIndex = findIdx
                        Exit For
                    End If
                Next
            Else
                listKey2 = ""
            End If

            sw2.Reset()
            sw2.Start()
        End If
    End Sub


    Private Sub ListBox2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.Enter
        Me.Cursor = System.Windows.Forms.Cursors.Hand

        sw2.Reset()
        listKey2 = ""
    End Sub

    Private Sub ListBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.Leave
        sw2.Reset()
        listKey2 = ""
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

#End Region


#Region "入力"

    ''' <summary>
    ''' Each editor passes its own step number to InputBox_KeyPress, which decides where focus goes
    ''' next. Types 1 to 5 belong to the section tab and 6 to 8 to the liquor tab.
    ''' </summary>
    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter
        InputBox_KeyPress(2)
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        InputBox_KeyPress(3, e)
    End Sub
    Private Sub DigitTextBox3_PressEnter() Handles DigitTextBox3.PressEnter
        InputBox_KeyPress(4)
    End Sub
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        InputBox_KeyPress(5, e)
    End Sub


    Private Sub DigitTextBox2_PressEnter() Handles DigitTextBox2.PressEnter
        InputBox_KeyPress(7)
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        InputBox_KeyPress(8, e)
    End Sub

    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Shift AndAlso e.KeyCode = Keys.Up Then
        ElseIf e.Shift AndAlso e.KeyCode = Keys.Down Then
        End If
    End Sub

    '続ける
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter and Escape are both marked handled, so the control does not process them itself,
        ' but only Enter moves to the next step. Escape is just swallowed.
        If e.KeyChar = ChrW(Keys.Enter) OrElse e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True

            If e.KeyChar = ChrW(Keys.Enter) Then
                InputBox_KeyPress(type)
            End If
        End If
    End Sub

    '続ける
    Private Sub InputBox_KeyPress(ByVal type As Integer)
        ' Without ShiftKey, focus moves forward along ListBox1, DigitTextBox1, TextBox1,
        ' DigitTextBox3 and ComboBox1, and Enter on the combo box commits. With ShiftKey it moves
        ' one step back; going back from ListBox1 jumps to ListBox2.
        If type = 1 Then
            If ShiftKey = False Then
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
            Else
                ListBox2.Select()
                ListBox2.Focus()
            End If
        ElseIf type = 2 Then
            If ShiftKey = False Then
                TextBox1.Select()
                TextBox1.Focus()
            Else
                ListBox1.Select()
                ListBox1.Focus()
            End If

        ElseIf type = 3 Then
            If ShiftKey = False Then
                DigitTextBox3.Select()
                DigitTextBox3.Focus()
            Else
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
            End If

        ElseIf type = 4 Then
            If ShiftKey = False Then
                ComboBox1.Select()
                ComboBox1.Focus()
            Else
                TextBox1.Select()
                TextBox1.Focus()
            End If

        ElseIf type = 5 Then
            If ShiftKey = False Then

                Dim sectionCode As Double = 0
                ' A commit needs a code above 0. An empty or non-numeric code, or 0, does nothing
                ' at all, not even a focus change.
                If Double.TryParse(DigitTextBox1.Value, sectionCode) AndAlso sectionCode > 0 Then

                    Dim modified As Boolean = False

                    If Not sectionDR Is Nothing AndAlso sectionDR.Length > 0 Then
                        For Each dr As DataRow In sectionDR
                            ' Codes are compared as numbers, so "012" typed in the code box
                            ' matches a stored 12. Only the first match is updated.
                            If CDbl(dr("SectionCode")) = sectionCode Then
                                dr("SectionName") = TextBox1.Text
                                ' An existing row receives the raw Point text, whereas a new row
                                ' below gets the parsed number, which is 0 when the text is not
                                ' numeric.
                                dr("Point") = DigitTextBox3.Value
                                dr("TaxConfig") = GetTaxConfigFromComboBox()
                                modified = True
                                Exit For
                            End If
                        Next

                    End If

                    Dim point As Double = 0
                    Double.TryParse(DigitTextBox3.Value, point)

                    If modified = False Then
                        Dim dr As System.Data.DataRow = Nothing
                        If DB.GetSectionInfoNewDR(dr) = 0 AndAlso Not dr Is Nothing Then

                            dr("SectionCode") = DigitTextBox1.Value
                            dr("SectionName") = TextBox1.Text
                            dr("Point") = point
                            dr("TaxConfig") = GetTaxConfigFromComboBox()

                            If Not sectionDR Is Nothing AndAlso sectionDR.Length > 0 Then
                                ' ReDim Preserve with the old length adds exactly one slot at the
                                ' end. For example, 3 rows become 4 and the new row goes to index
                                ' 3.
                                ReDim Preserve sectionDR(sectionDR.Length)
                                sectionDR(sectionDR.Length - 1) = dr
                            Else
                                ReDim sectionDR(0)
                                sectionDR(0) = dr
                            End If
                        End If
                    End If


                    ' The list is rebuilt at the previously selected position, not at the added
                    ' row, and that row's values are reloaded into the editor fields.
                    UpdateListBoxFromDataRow1(Me.ListBox1.SelectedIndex)
                End If
            Else
                DigitTextBox3.Select()
                DigitTextBox3.Focus()
            End If

        ElseIf type = 6 Then
            ' Tab 2 chain: ListBox2, DigitTextBox2, TextBox2, then commit. With ShiftKey, ListBox2
            ' goes back to ListBox1.
            If ShiftKey = False Then
                DigitTextBox2.Select()
                DigitTextBox2.Focus()
            Else
                ListBox1.Select()
                ListBox1.Focus()
            End If

        ElseIf type = 7 Then
            If ShiftKey = False Then
                TextBox2.Select()
                TextBox2.Focus()
            Else
                ListBox2.Select()
                ListBox2.Focus()
            End If
        ElseIf type = 8 Then
            If ShiftKey = False Then

                Dim sectionCode As Double = 0
                ' Same add-or-update rule as type 5, but only SectionName is changed on an
                ' existing liquor row.
                If Double.TryParse(DigitTextBox2.Value, sectionCode) AndAlso sectionCode > 0 Then

                    Dim modified As Boolean = False

                    If Not liquorSectionDR Is Nothing AndAlso liquorSectionDR.Length > 0 Then
                        For Each dr As DataRow In liquorSectionDR
                            If CDbl(dr("SectionCode")) = sectionCode Then
                                dr("SectionName") = TextBox2.Text
                                modified = True
                                Exit For
                            End If
                        Next

                    End If

                    If modified = False Then
                        Dim dr As System.Data.DataRow = Nothing
                        If DB.GetLiquorSectionInfoNewDR(dr) = 0 AndAlso Not dr Is Nothing Then

                            dr("SectionCode") = DigitTextBox2.Value
                            dr("SectionName") = TextBox2.Text

                            If Not liquorSectionDR Is Nothing AndAlso liquorSectionDR.Length > 0 Then
                                ReDim Preserve liquorSectionDR(liquorSectionDR.Length)
                                liquorSectionDR(liquorSectionDR.Length - 1) = dr
                            Else
                                ReDim liquorSectionDR(0)
                                liquorSectionDR(0) = dr
                            End If
                        End If
                    End If


                    UpdateListBoxFromDataRow2(Me.ListBox2.SelectedIndex)
                End If
            Else
                DigitTextBox2.Select()
                DigitTextBox2.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Section code of each ListBox1 item, in list order. It is rebuilt together with the list, so
    ''' positions in both always line up with sectionDR.
    ''' </summary>
    Private Shared listIndex1() As Double = Nothing
    ''' <summary>
    ''' Clears and refills ListBox1 and listIndex1 from sectionDR, then selects idx. An idx of 0 or
    ''' less, or one past the end, falls back to the first row. Because Clear leaves no selection,
    ''' setting SelectedIndex always raises SelectedIndexChanged, which reloads the editor fields.
    ''' The list also takes focus on every rebuild.
    ''' </summary>
    Private Sub UpdateListBoxFromDataRow1(ByVal idx As Integer)
        ListBox1.Items.Clear()
        listIndex1 = Nothing
        If Not sectionDR Is Nothing AndAlso sectionDR.Length > 0 Then
            ReDim listIndex1(sectionDR.Length - 1)
            Dim tax As Integer = 0
            Dim taxConfig As String = ""
            Dim i As Integer
            For i = 0 To sectionDR.Length - 1
                tax = 0

                ' A DBNull keeps tax at 0, and text that does not parse also gives 0 because
                ' TryParse sets its result to 0 on failure, so both show as 非課税.
                If Not sectionDR(i)("TaxConfig") Is System.DBNull.Value Then
                    Integer.TryParse(sectionDR(i)("TaxConfig").ToString, tax)
                End If

                If tax = 0 Then
                    taxConfig = "非課税"
                ElseIf tax = 1 Then
                    taxConfig = "外税"
                ElseIf tax = 2 Then
                    taxConfig = "内税"
                Else
                    ' Values outside 0 to 2 are shown as 内税 and also written back to the row as 2,
                    ' which changes the data that F10 registers.
                    taxConfig = "内税"
                    sectionDR(i)("TaxConfig") = 2
                End If

                ' Each row is formatted as the code right-aligned in 10 characters, the name
                ' padded through MyString to 40, and the point padded to 3 followed by 倍 and the
                ' tax label.
                ListBox1.Items.Add(sectionDR(i)("SectionCode").ToString.PadLeft(10) & " | " & MyString.PadRight(sectionDR(i)("SectionName").ToString, 40) & " | " & MyString.PadLeft(sectionDR(i)("Point").ToString, 3) & "倍 | " & taxConfig)
                ' If the code does not parse, TryParse stores 0 in that slot, and 0 never matches
                ' the above-0 codes that type-ahead searches for.
                Double.TryParse(sectionDR(i)("SectionCode").ToString, listIndex1(i))
            Next
            ListBox1.Select()
            If ListBox1.Items.Count > 0 Then
                If idx > 0 AndAlso idx < ListBox1.Items.Count Then
                    ListBox1.SelectedIndex = idx
                Else
                    ListBox1.SelectedIndex = 0
                End If
            End If
        End If

    End Sub

    Private Shared listIndex2() As Double = Nothing
    ''' <summary>
    ''' Same rebuild as UpdateListBoxFromDataRow1 for liquor sections, with no tax column and names
    ''' padded to 20.
    ''' </summary>
    Private Sub UpdateListBoxFromDataRow2(ByVal idx As Integer)
        ListBox2.Items.Clear()
        listIndex2 = Nothing
        If Not liquorSectionDR Is Nothing AndAlso liquorSectionDR.Length > 0 Then
            ReDim listIndex2(liquorSectionDR.Length - 1)

            Dim i As Integer
            For i = 0 To liquorSectionDR.Length - 1
                ListBox2.Items.Add(liquorSectionDR(i)("SectionCode").ToString.PadLeft(10) & " | " & MyString.PadRight(liquorSectionDR(i)("SectionName").ToString, 20))
                Double.TryParse(liquorSectionDR(i)("SectionCode").ToString, listIndex2(i))
            Next
            ListBox2.Select()
            If ListBox2.Items.Count > 0 Then
                If idx > 0 AndAlso idx < ListBox2.Items.Count Then
                    ListBox2.SelectedIndex = idx
                Else
                    ListBox2.SelectedIndex = 0
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Maps the combo box text to the stored value: 0, 1 or 2. Any other text resets the combo box
    ''' to index 2 and returns 2, so an unrecognised entry is stored as 内税.
    ''' </summary>
    Private Function GetTaxConfigFromComboBox() As Integer
        Dim tax As Integer = 2
        Select Case ComboBox1.Text
            Case "非課税"
                tax = 0
            Case "外税"
                tax = 1
            Case "内税"
                tax = 2
            Case Else
                ComboBox1.SelectedIndex = 2
        End Select
        Return tax

    End Function

#End Region

    ''' <summary>
    ''' Deletes the selected section only if the code box still holds that row's code, so the row
    ''' being removed matches the fields on screen. The change is in memory until F10 registers it.
    ''' </summary>
    Private Sub ButtonDeleteLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDeleteLabel1.Click
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim idx As Integer
        idx = ListBox1.SelectedIndex
        If ListBox1.SelectedIndex >= 0 AndAlso Not listIndex1 Is Nothing AndAlso listIndex1.Length > 0 AndAlso ListBox1.SelectedIndex <= listIndex1.Length Then

            Dim keyCode As Double = 0
            If Double.TryParse(DigitTextBox1.Value, keyCode) AndAlso keyCode = listIndex1(idx) AndAlso Not sectionDR Is Nothing AndAlso sectionDR.Length > 0 Then
                Dim result As Integer = MsgBoxForm.ShowBox(Me, "削除確認", "削除しますか？", "いいえ", "はい", 0, 0)

                If result = 2 Then
                    ' Removing the last remaining row sets the array to Nothing rather than
                    ' leaving an empty array, matching how an empty load is represented.
                    If sectionDR.Length = 1 Then
                        sectionDR = Nothing
                        UpdateListBoxFromDataRow1(0)
                    Else
                        Dim addCount As Integer = 0
                        ' The new array is one shorter, and the rows that are kept have their
                        ' values copied into new rows from DB.GetSectionInfoNewDR.
                        Dim newSectionDR(sectionDR.Length - 2) As DataRow
                        Dim oldIdx As Integer
                        For oldIdx = 0 To sectionDR.Length - 1
                            If oldIdx <> idx Then
                                DB.GetSectionInfoNewDR(newSectionDR(addCount))
                                newSectionDR(addCount).ItemArray = sectionDR(oldIdx).ItemArray
                                addCount = addCount + 1
                            End If
                        Next
                        sectionDR = newSectionDR
                        ' The selection stays at the same position unless the last row was
                        ' removed. For example, deleting index 4 of 5 rows leaves 4 rows and
                        ' selects index 3.
                        If idx < newSectionDR.Length Then
                            UpdateListBoxFromDataRow1(idx)
                        Else
                            UpdateListBoxFromDataRow1(idx - 1)
                        End If
                    End If
                End If
            End If
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Same checked delete for liquor sections, using the code in DigitTextBox2 and listIndex2.
    ''' </summary>
    Private Sub ButtonDeleteLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDeleteLabel2.Click
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim idx As Integer
        idx = ListBox2.SelectedIndex
        If ListBox2.SelectedIndex >= 0 AndAlso Not listIndex2 Is Nothing AndAlso listIndex2.Length > 0 AndAlso ListBox2.SelectedIndex <= listIndex2.Length Then

            Dim keyCode As Double = 0
            If Double.TryParse(DigitTextBox2.Value, keyCode) AndAlso keyCode = listIndex2(idx) AndAlso Not liquorSectionDR Is Nothing AndAlso liquorSectionDR.Length > 0 Then
                Dim result As Integer = MsgBoxForm.ShowBox(Me, "削除確認", "削除しますか？", "いいえ", "はい", 0, 0)

                If result = 2 Then
                    If liquorSectionDR.Length = 1 Then
                        liquorSectionDR = Nothing
                        UpdateListBoxFromDataRow2(0)
                    Else
                        Dim addCount As Integer = 0
                        Dim newSectionDR(liquorSectionDR.Length - 2) As DataRow
                        Dim oldIdx As Integer
                        For oldIdx = 0 To liquorSectionDR.Length - 1
                            If oldIdx <> idx Then
                                DB.GetLiquorSectionInfoNewDR(newSectionDR(addCount))
                                newSectionDR(addCount).ItemArray = liquorSectionDR(oldIdx).ItemArray
                                addCount = addCount + 1
                            End If
                        Next
                        liquorSectionDR = newSectionDR
                        If idx < newSectionDR.Length Then
                            UpdateListBoxFromDataRow2(idx)
                        Else
                            UpdateListBoxFromDataRow2(idx - 1)
                        End If
                    End If
                End If
            End If
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' The combo box is highlighted while it has focus, because its normal colours make it hard to
    ''' tell apart from the other fields.
    ''' </summary>
    Private Sub ComboBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Enter
        ComboBox1.BackColor = Color.RoyalBlue
        ComboBox1.ForeColor = Color.White
    End Sub
    Private Sub ComboBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Leave
        ComboBox1.BackColor = SystemColors.Window
        ComboBox1.ForeColor = SystemColors.WindowText
    End Sub

End Class
