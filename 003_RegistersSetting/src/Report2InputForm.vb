' Collects report conditions (output type, date, section range, capacity range and option check
' boxes) and turns them into a goods listing for preview or printing, or hands a goods list to
' InputStockMasterForm for stock-take entry. ShowForm loads the section combo boxes and defaults.
' The F-key handlers confirm the date and call PrintOut with a flag of 0, 1 or -1. PrintOut
' queries goods section by section, builds parallel row arrays and passes them to a VP880 or
' Printer2 object. Enter and Tab move focus through the inputs in a fixed order, and digits typed
' into either section combo box jump to the matching section code.
Imports Utility

Public Class Report2InputForm

    ''' <summary>
    ''' Type-ahead buffer and timer for ComboBox1. Digits typed less than 2000 ms apart are joined
    ''' in listKey1, and sw1 measures the gap since the last digit. listKey2 and sw2 play the same
    ''' role for ComboBox3.
    ''' </summary>
    Dim listKey1 As String = Nothing
    Dim sw1 As Stopwatch = Stopwatch.StartNew()
    Dim listKey2 As String = Nothing
    Dim sw2 As Stopwatch = Stopwatch.StartNew()

    ''' <summary>フォームを表示する</summary>
    Public Sub ShowForm(ByVal mainForm As Form)
        ' Prepares and shows the form. The section lists must be loaded before focus is set,
        ' because the combo boxes and listIndex arrays are empty until SetSection runs.
        Me.PutCloseNotify(True)
        Me.WriteStatusBar(" ", Color.Black, 1)
        Me.WriteStatusBar(" ", Color.Black, 2)
        Me.Title = "商品一覧"

        ' SetSection fills ComboBox1, ComboBox3 and the shared listIndex arrays that the
        ' type-ahead handlers search.
        Call Me.SetSection()

        ' When Config.GetTorrenia() returns 1, the date defaults to February 28 of the current
        ' year and CheckBox2 starts checked.
        If Config.GetTorrenia() = 1 Then
            DateTimePicker1.Value = New DateTime(Now.Year, 2, 28)
        End If

        If Config.GetTorrenia() = 1 Then
            CheckBox2.Checked = True
        End If

        'フォーカス設定
        Me.ComboBox2.Select()
        Me.ActiveControl = Me.ComboBox2

        ' Assigning DateTimePicker1.Value above raises ValueChanged, which sets dayChanged.
        ' Clearing it here means only a date the user picks counts as changed, so the F9, F10 and
        ' F11 prompts still ask the user to check the default date.
        dayChanged = False

        'フォームの表示
        Me.Show()

    End Sub

    ''' <summary>
    ''' Initialises the base form and labels the function keys. F8 clears printing, F9 opens
    ''' stock-take input, F10 previews, F11 prints and F12 closes.
    ''' </summary>
    Protected Overrides Sub LoadInit()

        Dim errFlag As Short = 0

        Try

            Call Me.SetInitial(False)

            Me.PutF8Text("印刷クリア")
            Me.PutF8Enabled(True)
            Me.PutF9Text("棚卸入力")
            Me.PutF9Enabled(True)
            Me.PutF10Text("プレビュー")
            Me.PutF10Enabled(True)
            Me.PutF11Text("印刷")
            Me.PutF11Enabled(True)
            Me.PutF12Text("閉じる")

        Catch ex As Exception
            errFlag = 1
        End Try

        ' Any exception during setup leaves errFlag at 1, and the form is closed instead of being
        ' left half-initialised.
        If errFlag <> 0 Then
            '処理中に失敗した場合、フォームを閉じる
            Call Me.CloseForm()
            Exit Sub
        End If

    End Sub

    Protected Overrides Sub F1Button_Click()

    End Sub

    Protected Overrides Sub F2Button_Click()

    End Sub

    Protected Overrides Sub F3Button_Click()

    End Sub

    Protected Overrides Sub F4Button_Click()

    End Sub

    Protected Overrides Sub F5Button_Click()

    End Sub

    Protected Overrides Sub F6Button_Click()

    End Sub

    Protected Overrides Sub F7Button_Click()

    End Sub

    Protected Overrides Sub F8Button_Click()


        ' Passes the form and the configured slip printer to PrinterSub.PrnCanSub.
        Call PrinterSub.PrnCanSub(Me, Config.GetOutSaleSlipPrinter())

    End Sub

    Protected Overrides Sub F9Button_Click()

        ' Stock-take input is offered only when RadioButton4 is the selected output type. Any
        ' other selection shows a prompt to choose an output target.
        If RadioButton4.Checked = True Then
            Dim nowDate As Date = DateTimePicker1.Value.Date
            If dayChanged = True Then
                ' ShowBox returns 2 when the second button, labelled with the action, is chosen.
                ' The longer message that asks the user to check the date is shown only while
                ' dayChanged is False. PrintOut(-1) goes to the InputStockMasterForm path because
                ' printMode is 4 here.
                If MsgBoxForm.ShowBox(Me, "棚卸入力", nowDate.ToString("yyyy/MM/dd(ddd)") & vbCrLf & "実行しますか？", "取消", "棚卸入力", 1, 0) = 2 Then
                    Call Me.PrintOut(-1)
                End If
            Else
                If MsgBoxForm.ShowBox(Me, "棚卸入力", "日付はよろしいですか？" & vbCrLf & nowDate.ToString("yyyy/MM/dd(ddd)") & vbCrLf & vbCrLf & "実行しますか？", "取消", "棚卸入力", 1, 0) = 2 Then
                    Call Me.PrintOut(-1)
                End If
            End If
        Else
            Call MsgBoxForm.ShowBox(Me, "棚卸入力", "出力対象を選択してください！", "了解", 1, 0)
            Exit Sub
        End If

    End Sub

    Private Sub F9Closed(ByVal sender As Object, ByVal e As EventArgs)
        ' Runs when InputStockMasterForm raises ClosedForm after PrintOut hid this form.
        Me.Cursor = Cursors.Hand

        ' Removing the handler keeps later stock-take sessions from stacking extra subscriptions,
        ' each of which would run this method again.
        RemoveHandler InputStockMasterForm.ClosedForm, AddressOf F9Closed
        Me.PutF9Enabled(True)
        Me.Visible = True
        Me.Focus()

    End Sub

    Protected Overrides Sub F10Button_Click()

        ' Preview accepts only RadioButton1, RadioButton2 and RadioButton3. Once confirmed, it
        ' calls PrintOut with printFlag 0, which is passed through to the printer object's Start3.
        If RadioButton1.Checked = True OrElse RadioButton2.Checked = True OrElse RadioButton3.Checked = True Then
            Dim nowDate As Date = DateTimePicker1.Value.Date
            If dayChanged = True Then
                If MsgBoxForm.ShowBox(Me, "プレビュー", nowDate.ToString("yyyy/MM/dd(ddd)") & vbCrLf & "実行しますか？", "取消", "プレビュー", 0, 0) = 2 Then
                    Call Me.PrintOut(0)
                End If
            Else
                If MsgBoxForm.ShowBox(Me, "プレビュー", "日付はよろしいですか？" & vbCrLf & nowDate.ToString("yyyy/MM/dd(ddd)") & vbCrLf & vbCrLf & "実行しますか？", "取消", "プレビュー", 1, 0) = 2 Then
                    Call Me.PrintOut(0)
                End If
            End If

        Else
            Call MsgBoxForm.ShowBox(Me, "プレビュー", "出力対象を選択してください！", "了解", 1, 0)
            Exit Sub
        End If

    End Sub

    Protected Overrides Sub F11Button_Click()

        ' Print uses the same checks and prompts as preview, but calls PrintOut with printFlag 1.
        If RadioButton1.Checked = True OrElse RadioButton2.Checked = True OrElse RadioButton3.Checked = True Then
            Dim nowDate As Date = DateTimePicker1.Value.Date
            If dayChanged = True Then
                If MsgBoxForm.ShowBox(Me, "印刷", nowDate.ToString("yyyy/MM/dd(ddd)") & vbCrLf & "実行しますか？", "取消", "印刷", 0, 0) = 2 Then
                    Call Me.PrintOut(1)
                End If
                Exit Sub
            Else
                If MsgBoxForm.ShowBox(Me, "印刷", "日付はよろしいですか？" & vbCrLf & nowDate.ToString("yyyy/MM/dd(ddd)") & vbCrLf & vbCrLf & "実行しますか？", "取消", "印刷", 1, 0) = 2 Then
                    Call Me.PrintOut(1)
                End If
            End If
        Else
            Call MsgBoxForm.ShowBox(Me, "印刷", "出力対象を選択してください！", "了解", 1, 0)
            Exit Sub
        End If

    End Sub

    Protected Overrides Sub F12Button_Click()

        ' ShowBox returns 1 for the first button, so any other answer keeps the form open.
        If MsgBoxForm.ShowBox(Me, "確認", "閉じますか？", "はい", "いいえ", 0, 0) <> 1 Then
            Exit Sub
        End If

        Call Me.CloseForm()

    End Sub

    '画面イベント処理 =================================================================

    Private Sub ReportInputForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Clears the second status-bar panel whenever the form is reactivated, for example after
        ' returning from InputStockMasterForm.
        Call Me.WriteStatusBar(" ", Color.Black, 2)
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        ' Each input control passes its position code (1 to 7) to InputBox_KeyPress, which decides
        ' where Enter moves focus.
        Call Me.InputBox_KeyPress(1, e)
    End Sub

    Private Sub RadioButton_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress, RadioButton2.KeyPress, RadioButton3.KeyPress
        Call Me.InputBox_KeyPress(2, e)
    End Sub

    Private Sub DateTimePicker1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        Call Me.InputBox_KeyPress(3, e)
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress

        Call Me.InputBox_KeyPress(4, e)

        ' Enter and Escape were already handled by InputBox_KeyPress. Every other key feeds the
        ' type-ahead search and is then marked handled, so the combo box's own character search
        ' never runs.
        If e.KeyChar = ChrW(Keys.Enter) Then
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
        Else
            ' A non-digit clears the buffer, so a following digit starts a new code.
            If e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
                sw1.Reset()
                listKey1 = ""
            Else
                ' For example, typing 1 and then 2 within two seconds gives "12" and selects the
                ' entry whose section code is 12. Typing 3 after a longer pause starts again from
                ' "3". The timer is started by StartNew, so the first digit after a long idle
                ' period also starts fresh.
                If sw1.ElapsedMilliseconds < 2000 Then
                    listKey1 = listKey1 & e.KeyChar
                Else
                    listKey1 = e.KeyChar
                End If

                Dim typedCode As Integer = -1
                ' A code that does not parse, for example more than ten digits, or that is zero,
                ' clears the buffer. The search selects the first index whose listIndex1 value
                ' equals the code. When there is no match, the selection and the buffer stay as
                ' they are.
                If Integer.TryParse(listKey1, typedCode) AndAlso typedCode > 0 AndAlso listIndex1 IsNot Nothing AndAlso listIndex1.Length > 0 Then
                    For i As Integer = 0 To listIndex1.Length - 1

                        If listIndex1(i) = typedCode Then
                            ComboBox1.SelectedIndex = i
                            Exit For
                        End If
                    Next
                Else
                    listKey1 = ""
                End If

                ' Restarting the timer after each digit measures the two-second window from the
                ' latest keystroke, not from the first one.
                sw1.Reset()
                sw1.Start()
            End If

            e.Handled = True
        End If

    End Sub

    Private Sub ComboBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Enter

        ' Entering the box always starts with an empty buffer, so digits typed earlier in another
        ' visit are not joined with new ones.
        Cursor = Cursors.Hand
        sw1.Reset()
        listKey1 = ""

    End Sub
    Private Sub ComboBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Leave

        ' Leaving the box clears the buffer and restores the default cursor that ComboBox1_Enter
        ' changed.
        sw1.Reset()
        listKey1 = ""
        Cursor = Cursors.Default

    End Sub

    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress

        ' Same type-ahead logic as ComboBox1_KeyPress, using listKey2, sw2 and listIndex2 to
        ' select in ComboBox3.
        Call Me.InputBox_KeyPress(5, e)

        If e.KeyChar = ChrW(Keys.Enter) Then
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
        Else
            If e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
                sw2.Reset()
                listKey2 = ""
            Else
                If sw2.ElapsedMilliseconds < 2000 Then
                    listKey2 = listKey2 & e.KeyChar
                Else
                    listKey2 = e.KeyChar
                End If

                Dim typedCode As Integer = -1
                If Integer.TryParse(listKey2, typedCode) AndAlso typedCode > 0 AndAlso listIndex2 IsNot Nothing AndAlso listIndex2.Length > 0 Then
                    For i As Integer = 0 To listIndex2.Length - 1

                        If listIndex2(i) = typedCode Then
                            ComboBox3.SelectedIndex = i
                            Exit For
                        End If
                    Next
                Else
                    listKey2 = ""
                End If

                sw2.Reset()
                sw2.Start()
            End If

            e.Handled = True
        End If

    End Sub

    Private Sub ComboBox3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.Enter

        Cursor = Cursors.Hand
        sw2.Reset()
        listKey2 = ""

    End Sub
    Private Sub ComboBox3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.Leave

        sw2.Reset()
        listKey2 = ""
        Cursor = Cursors.Default

    End Sub

    Private Sub DigitTextBox4_PressEnter() Handles DigitTextBox4.PressEnter, DigitTextBox4.PressTab
        ' The digit text boxes raise their own Enter and Tab events, so they call the navigation
        ' method directly with codes 6 and 7.
        Call Me.InputBox_KeyPress(6)
    End Sub
    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter, DigitTextBox1.PressTab
        Call Me.InputBox_KeyPress(7)
    End Sub


    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Escape is swallowed without moving focus. Enter is swallowed, so the control does not
        ' process it, and then moves focus.
        If e.KeyChar = ChrW(Keys.Enter) OrElse e.KeyChar = ChrW(Keys.Escape) Then

            e.Handled = True

            If e.KeyChar = ChrW(Keys.Enter) Then
                Call Me.InputBox_KeyPress(type)
            End If

        End If

    End Sub
    Private Sub InputBox_KeyPress(ByVal type As Integer)

        ' When ShiftKey is False, focus moves forward in this order: ComboBox2, the checked radio
        ' button, DateTimePicker1, ComboBox1, ComboBox3, DigitTextBox4, DigitTextBox1, then a
        ' preview request. When ShiftKey is True, most steps move back one place. Code 1 has no
        ' backward step.
        If type = 1 Then
            If Me.ShiftKey = False Then
                ' Focus goes to whichever radio button is checked, falling back to RadioButton1,
                ' so Enter does not change the chosen output type.
                If Me.RadioButton3.Checked = True Then
                    Me.RadioButton3.Focus()
                    Me.RadioButton3.Select()
                ElseIf Me.RadioButton2.Checked = True Then
                    Me.RadioButton2.Focus()
                    Me.RadioButton2.Select()
                Else
                    Me.RadioButton1.Focus()
                    Me.RadioButton1.Select()
                End If
            End If

        ElseIf type = 2 Then
            If Me.ShiftKey = False Then
                Me.DateTimePicker1.Focus()
                Me.DateTimePicker1.Select()
            ElseIf ComboBox2.Visible = True Then
                Me.ComboBox2.Focus()
                Me.ComboBox2.Select()
            End If

        ElseIf type = 3 Then
            If Me.ShiftKey = False Then
                Me.ComboBox1.Focus()
                Me.ComboBox1.Select()
            Else
                If Me.RadioButton3.Checked = True Then
                    Me.RadioButton3.Focus()
                    Me.RadioButton3.Select()
                ElseIf Me.RadioButton2.Checked = True Then
                    Me.RadioButton2.Focus()
                    Me.RadioButton2.Select()
                Else
                    Me.RadioButton1.Focus()
                    Me.RadioButton1.Select()
                End If
            End If

        ElseIf type = 4 Then
            If Me.ShiftKey = False Then
                Me.ComboBox3.Focus()
                Me.ComboBox3.Select()
            Else
                Me.DateTimePicker1.Focus()
                Me.DateTimePicker1.Select()
            End If

        ElseIf type = 5 Then
            If Me.ShiftKey = False Then
                Me.DigitTextBox4.Focus()
                Me.DigitTextBox4.Select()
            Else
                Me.ComboBox1.Focus()
                Me.ComboBox1.Select()
            End If

        ElseIf type = 6 Then
            If Me.ShiftKey = False Then
                Me.DigitTextBox1.Focus()
                Me.DigitTextBox1.Select()
            Else
                Me.ComboBox3.Focus()
                Me.ComboBox3.Select()
            End If
        ElseIf type = 7 Then
            ' Enter in the last box triggers preview through F10Button_Click, which still shows
            ' its checks and confirmation prompt.
            If Me.ShiftKey = False Then
                F10Button_Click()
            Else
                Me.DigitTextBox4.Focus()
                Me.DigitTextBox4.Select()
            End If
        End If

    End Sub

    Private Sub SetStore()

        ' Loads store names into ComboBox2. A nonzero return from DB.GetStoreName leaves the combo
        ' box exactly as it was.
        Dim dr() As DataRow = Nothing

        Dim rtn As Integer = DB.GetStoreName(dr)

        If rtn <> 0 Then
            'DBエラーの場合
            Exit Sub
        End If

        ' After a successful query the list is cleared and disabled. It stays that way when there
        ' are fewer than two stores.
        Call ComboBox2.Items.Clear()
        ComboBox2.Enabled = False

        If dr Is Nothing OrElse dr.Length <= 1 Then
            Exit Sub
        End If

        ComboBox2.Enabled = True
        ' The fixed first entry shifts the stores by one, so store row i appears at combo index i
        ' + 1.
        Call ComboBox2.Items.Add("共通価格")
        For i As Integer = 0 To dr.Length - 1
            Call ComboBox2.Items.Add(dr(i).Item("StoreName"))
        Next

    End Sub
    ''' <summary>
    ''' Parallel to the items of ComboBox1 and ComboBox3: listIndex1(i) is the numeric section code
    ''' shown at index i. These are Shared, so they hold the values from the most recent SetSection
    ''' call of any instance.
    ''' </summary>
    Private Shared listIndex1() As Double = Nothing
    Private Shared listIndex2() As Double = Nothing
    Private Sub SetSection()

        ' The arrays are cleared before querying, so a failed or empty query leaves them Nothing,
        ' and the type-ahead handlers then never match a code.
        listIndex1 = Nothing
        listIndex2 = Nothing

        Dim dr() As DataRow = Nothing

        Dim rtn As Integer = DB.GetSectionInfo(dr)

        If rtn <> 0 Then
            'DBエラーの場合
            Exit Sub
        End If

        If dr Is Nothing OrElse dr.Length <= 0 Then
            Exit Sub
        End If

        ' Both arrays get one slot per section row, matching the combo items added below in the
        ' same order.
        ReDim listIndex1(dr.Length - 1)
        ReDim listIndex2(dr.Length - 1)

        For i As Integer = 0 To dr.Length - 1
            ' Each item shows the section code padded on the left to 10 characters, then " | " and
            ' the name passed through MyString.PadRight with 20.
            Me.ComboBox1.Items.Add(dr(i).Item("SectionCode").ToString.PadLeft(10) & " | " & MyString.PadRight(dr(i).Item("SectionName").ToString, 20))
            Me.ComboBox3.Items.Add(dr(i).Item("SectionCode").ToString.PadLeft(10) & " | " & MyString.PadRight(dr(i).Item("SectionName").ToString, 20))
            ' A code that is not numeric stays 0 in the array. Typed codes must be above 0, so
            ' that entry can never be selected by typing.
            Double.TryParse(dr(i).Item("SectionCode").ToString, listIndex1(i))
            Double.TryParse(dr(i).Item("SectionCode").ToString, listIndex2(i))
        Next

    End Sub

    ''' <summary>
    ''' Set by DateTimePicker1_ValueChanged and cleared by ShowForm. It decides whether the F9, F10
    ''' and F11 prompts ask the user to confirm the date.
    ''' </summary>
    Private Shared dayChanged As Boolean = False

    Private Sub PrintOut(ByVal printFlag As Integer)

        ' Builds the chosen output. printFlag is -1 from F9, 0 from F10 and 1 from F11, and is
        ' only passed on to Start3.
        Dim storeNo As Integer = Config.GetStoreNo()

        Dim printMode As Integer = 0

        ' printMode follows the checked radio button: 1 stock-take sheet, 2 stock value list, 3
        ' section summary, 4 stock-take input, 5 RadioButton5.
        If RadioButton1.Checked = True Then
            printMode = 1
        ElseIf RadioButton2.Checked = True Then
            printMode = 2
        ElseIf RadioButton3.Checked = True Then
            printMode = 3
        ElseIf RadioButton4.Checked = True Then
            printMode = 4
        ElseIf RadioButton5.Checked = True Then
            printMode = 5
        Else
            Call MsgBoxForm.ShowBox(Me, "出力対象", "出力対象を選択してください", "了解", 1, 0)
            Exit Sub
        End If

        If printMode = 0 Then
            Exit Sub
        End If

        Dim beforCapacity As Double
        Dim afterCapacity As Double

        Dim capa As Double
        Dim caseAmount As Integer
        Dim isSet As Integer
        Dim costPrice As Double
        Dim taxKubun3 As Integer
        Dim nowDate As Date = Me.DateTimePicker1.Value
        Dim srchDate As Date = nowDate.Date

        Dim sectionIndex1 As Integer = Me.ComboBox1.SelectedIndex
        Dim sectionIndex2 As Integer = Me.ComboBox3.SelectedIndex

        ' With one side of the range chosen, both ends use it, giving a single section. With
        ' neither chosen, the range covers every item in ComboBox3.
        If sectionIndex1 >= 0 Then
            If sectionIndex2 < 0 Then
                sectionIndex2 = sectionIndex1
            End If
        ElseIf sectionIndex2 >= 0 Then
            sectionIndex1 = sectionIndex2
        Else
            sectionIndex1 = 0
            sectionIndex2 = Me.ComboBox3.Items.Count - 1
        End If

        Dim sectionCode() As Integer = Nothing
        Dim idx1 As Integer = 0
        Dim idx2 As Integer = 0

        Dim drSection() As DataRow = Nothing
        ' drSection is indexed by combo positions, so this relies on DB.GetSectionInfo returning
        ' rows in the same order SetSection used to fill the combo boxes.
        If DB.GetSectionInfo(drSection) = 0 AndAlso drSection IsNot Nothing AndAlso drSection.Length > 0 Then
            If ComboBox1.SelectedIndex >= 0 Then
                Integer.TryParse(drSection(ComboBox1.SelectedIndex).Item("SectionCode").ToString, idx1)
            End If
            If ComboBox3.SelectedIndex >= 0 Then
                Integer.TryParse(drSection(ComboBox3.SelectedIndex).Item("SectionCode").ToString, idx2)
            End If
            ' A forward range keeps combo order. A reversed range is stored from sectionIndex1
            ' down to sectionIndex2: for example, indices 5 and 2 give four codes ordered 5, 4, 3,
            ' 2. Equal indices give a one-element array.
            If sectionIndex1 < sectionIndex2 Then
                ReDim sectionCode(sectionIndex2 - sectionIndex1)
                For i As Integer = sectionIndex1 To sectionIndex2
                    Integer.TryParse(drSection(i).Item("SectionCode").ToString, sectionCode(i - sectionIndex1))
                Next
            Else
                ReDim sectionCode(sectionIndex1 - sectionIndex2)
                For i As Integer = sectionIndex2 To sectionIndex1
                    Integer.TryParse(drSection(i).Item("SectionCode").ToString, sectionCode(sectionIndex1 - i))
                Next
            End If
        End If

        ' -1 is passed when a capacity box is empty. Text that fails Double.TryParse sets the
        ' value to 0 instead.
        beforCapacity = -1
        afterCapacity = -1

        If Me.DigitTextBox4.Value.Length > 0 Then
            Double.TryParse(Me.DigitTextBox4.Value, beforCapacity)
        End If
        If Me.DigitTextBox1.Value.Length > 0 Then
            Double.TryParse(Me.DigitTextBox1.Value, afterCapacity)
        End If

        Dim drAllGoods() As DataRow = Nothing
        Dim drStockGoods() As DataRow = Nothing
        Dim drGoodsInfo() As DataRow = Nothing

        Dim goodsCode As Double
        Dim janCode As Double
        Dim subJancode As Double
        Dim setJancode As Double

        Dim zaiko As Double
        Dim sum As Double
        Dim setsum As Double
        Dim nonsum As Double
        Dim sumTotal As Double
        Dim setsumTotal As Double
        Dim nonsumTotal As Double

        Dim startDate As Date

        ' Header fields for Start3: 0 title, 1 search date, 2 run time, 3 section range text, 5
        ' column headings.
        Dim strDate(5) As String

        Dim strList() As String = Nothing
        ' eleSub(-1) is an empty array of length 0, which the row-adding code below treats the
        ' same as Nothing.
        Dim eleSub(-1) As String
        Dim ele() As String = Nothing

        Dim cntList As Integer = 0
        Dim cntSub As Integer = 0

        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' navRate starts at 0.05 before DB.GetTaxRate is called with it and the search date. It is
        ' the rate used in every tax calculation below.
        Dim navRate As Double = 0.05

        Call DB.GetTaxRate(navRate, srchDate)


        ' strList has one slot for each block of 25 rows, so its upper bound is (row count - 1) \
        ' 25. For example, 26 rows need slots 0 and 1.
        Dim maxLine As Integer = 25

        Dim goodsList As New List(Of DataRow)
        Dim createGoodsList As New List(Of DataRow)
        If sectionCode IsNot Nothing AndAlso sectionCode.Length > 0 Then
            Dim cancelFlag As Boolean = False

            ' The progress form is shown for modes 1 to 4, and it provides the cancel flag checked
            ' after every goods row.
            If printMode = 1 OrElse printMode = 2 OrElse printMode = 3 OrElse printMode = 4 Then
                Call CalcForm.ShowForm(Me, "処理中", True)
            End If

            For i1 As Integer = 0 To sectionCode.Length - 1
                ' From and to are the same code, so each call fetches one section's goods within
                ' the capacity range. All fetched rows also go into goodsList.
                If DB.GetGoodsInfoBySectionCodeCapacity(sectionCode(i1), sectionCode(i1), beforCapacity, afterCapacity, drGoodsInfo) = 0 AndAlso drGoodsInfo IsNot Nothing AndAlso drGoodsInfo.Length > 0 Then
                    goodsList.AddRange(drGoodsInfo)

                    ' Mode 4 without CheckBox2 skips all per-row work and sends the whole section
                    ' straight to createGoodsList.
                    If printMode <> 4 OrElse (printMode = 4 AndAlso CheckBox2.Checked = True) Then
                        If printMode = 3 Then
                            ' Mode 3 gives each section exactly one row, at index cntList, filled
                            ' with the section totals after the goods loop.
                            ReDim Preserve eleSub(cntList)
                            ReDim Preserve ele(eleSub.Length - 1)
                            ReDim Preserve strList((eleSub.Length - 1) \ maxLine)

                        End If

                        ' Per-section amounts, by tax class: sum for class 1, setsum for class 2,
                        ' nonsum for all other values.
                        sum = 0
                        setsum = 0
                        nonsum = 0
                        For i As Integer = 0 To drGoodsInfo.Length - 1

                            ' Every field falls back to a default when it is DBNull or does not
                            ' parse: codes, capacity, case amount and SetType fall back to 0, and
                            ' tax configs fall back to 1.
                            If drGoodsInfo(i).Item("GoodsCode") Is System.DBNull.Value OrElse Double.TryParse(drGoodsInfo(i).Item("GoodsCode").ToString, goodsCode) = False Then
                                goodsCode = 0
                            End If
                            janCode = 0

                            If drGoodsInfo(i).Item("JanCode1") IsNot System.DBNull.Value Then
                                Double.TryParse(drGoodsInfo(i).Item("JanCode1").ToString, janCode)
                            End If

                            subJancode = 0
                            If drGoodsInfo(i).Item("JanCode2") IsNot System.DBNull.Value Then
                                Double.TryParse(drGoodsInfo(i).Item("JanCode2").ToString, subJancode)
                            End If

                            setJancode = 0
                            If drGoodsInfo(i).Item("JanCode3") IsNot System.DBNull.Value Then
                                Double.TryParse(drGoodsInfo(i).Item("JanCode3").ToString, setJancode)
                            End If

                            If drGoodsInfo(i).Item("Capacity") Is System.DBNull.Value OrElse Double.TryParse(drGoodsInfo(i).Item("Capacity").ToString, capa) = False Then
                                capa = 0
                            End If
                            If drGoodsInfo(i).Item("caseAmount") Is System.DBNull.Value OrElse Integer.TryParse(drGoodsInfo(i).Item("caseAmount").ToString, caseAmount) = False Then
                                caseAmount = 0
                            End If
                            If drGoodsInfo(i).Item("SetType") Is System.DBNull.Value OrElse Integer.TryParse(drGoodsInfo(i).Item("SetType").ToString, isSet) = False Then
                                isSet = 0
                            End If
                            ' CostPrice2 is used first. A missing, invalid or zero value falls
                            ' back to CostPrice.
                            If drGoodsInfo(i).Item("CostPrice2") Is System.DBNull.Value OrElse Double.TryParse(drGoodsInfo(i).Item("CostPrice2").ToString, costPrice) = False Then
                                costPrice = 0
                            End If
                            If costPrice = 0 Then
                                If drGoodsInfo(i).Item("CostPrice") Is System.DBNull.Value OrElse Double.TryParse(drGoodsInfo(i).Item("CostPrice").ToString, costPrice) = False Then
                                    costPrice = 0
                                End If
                            End If

                            If drGoodsInfo(i).Item("CostPriceTaxConfig") Is System.DBNull.Value OrElse Integer.TryParse(drGoodsInfo(i).Item("CostPriceTaxConfig").ToString, taxKubun3) = False Then
                                taxKubun3 = 1
                            End If

                            Dim price As Double
                            Dim priceTaxKbn As Integer
                            ' With CheckBox3 checked, amounts use the selling Price and its
                            ' TaxConfig. Otherwise they use the cost price and its tax config. The
                            ' mode 2 column heading switches to match.
                            If CheckBox3.Checked = True Then
                                If drGoodsInfo(i).Item("Price") Is System.DBNull.Value OrElse Double.TryParse(drGoodsInfo(i).Item("Price").ToString, price) = False Then
                                    price = 0
                                End If
                                If drGoodsInfo(i).Item("TaxConfig") Is System.DBNull.Value OrElse Integer.TryParse(drGoodsInfo(i).Item("TaxConfig").ToString, priceTaxKbn) = False Then
                                    priceTaxKbn = 1
                                End If
                            Else
                                price = costPrice
                                priceTaxKbn = taxKubun3
                            End If
                            zaiko = 0

                            ' Lets the progress form repaint and register a cancel click while
                            ' this loop runs on the UI thread.
                            System.Windows.Forms.Application.DoEvents()

                            ' Shows the elapsed time and the position, for example "00:01:05" then
                            ' "2/5 - 30/120" for goods 30 of 120 in section 2 of 5.
                            CalcForm.SetText(String.Format("{0:00}:{1:00}:{2:00}", sw.Elapsed.Hours, sw.Elapsed.Minutes, sw.Elapsed.Seconds) & vbNewLine & (i1 + 1).ToString & "/" & sectionCode.Length.ToString & " - " & (i + 1).ToString & "/" & drGoodsInfo.Length)

                            If printMode = 1 OrElse printMode = 2 OrElse printMode = 3 OrElse printMode = 4 Then
                                ' Modes 2 to 4 process only goods whose SetType is below 1 in this
                                ' branch. Mode 1 processes every goods row.
                                If isSet < 1 OrElse printMode = 1 Then

                                    Dim drPartsCodeAndCapacitys() As Double = Nothing
                                    Dim drPartsAmounts() As Integer = Nothing
                                    ' Goods that have parts under GetPartsGoodsBySetGoodsCode are
                                    ' handled here. Among these, mode 1 lists them only while
                                    ' CheckBox2 is unchecked.
                                    If goodsCode <> 0 AndAlso DB.GetPartsGoodsBySetGoodsCode(Config.GetStoreNo, goodsCode, drPartsCodeAndCapacitys, drPartsAmounts) = 0 _
                                        AndAlso (drPartsCodeAndCapacitys IsNot Nothing AndAlso drPartsCodeAndCapacitys.Length > 0 AndAlso _
                                            drPartsAmounts IsNot Nothing AndAlso drPartsAmounts.Length > 0) Then

                                        If printMode = 4 AndAlso CheckBox2.Checked = False Then
                                            createGoodsList.Add(drGoodsInfo(i))
                                        End If

                                        If printMode = 1 AndAlso CheckBox2.Checked = False Then
                                            Dim code1 As String = "             "
                                            Dim code2 As String = "             "
                                            ' Two of the three JAN codes are shown, in this
                                            ' priority: 1 and 2, 1 and 3, 2 and 3. A single code
                                            ' goes into code2. For example, janCode 0 with
                                            ' JanCode2 123 and JanCode3 456 gives code1 123 and
                                            ' code2 456.
                                            If janCode > 0 AndAlso subJancode > 0 Then
                                                code1 = MyString.PadLeft(janCode.ToString("#"), 13)
                                                code2 = MyString.PadLeft(subJancode.ToString("#"), 13)
                                            ElseIf janCode > 0 AndAlso setJancode > 0 Then
                                                code1 = MyString.PadLeft(janCode.ToString("#"), 13)
                                                code2 = MyString.PadLeft(setJancode.ToString("#"), 13)
                                            ElseIf subJancode > 0 AndAlso setJancode > 0 Then
                                                code1 = MyString.PadLeft(subJancode.ToString("#"), 13)
                                                code2 = MyString.PadLeft(setJancode.ToString("#"), 13)
                                            ElseIf janCode > 0 Then
                                                code2 = MyString.PadLeft(janCode.ToString("#"), 13)
                                            ElseIf subJancode > 0 Then
                                                code2 = MyString.PadLeft(subJancode.ToString("#"), 13)
                                            End If

                                            ' Each new row extends eleSub and ele by one slot.
                                            ' strList gains a slot only when the new row starts
                                            ' the next block of 25.
                                            If eleSub IsNot Nothing AndAlso eleSub.Length > 0 Then
                                                ReDim Preserve eleSub(eleSub.Length)
                                                ReDim Preserve ele(eleSub.Length - 1)
                                                If strList.Length <= (eleSub.Length - 1) \ maxLine Then
                                                    ReDim Preserve strList((eleSub.Length - 1) \ maxLine)
                                                End If
                                            Else
                                                ReDim eleSub(0)
                                                ReDim ele(0)
                                                ReDim strList(0)
                                            End If

                                            ' The ele entry begins with the row number padded to
                                            ' 15 digits, for example 7 becomes "000000000000007".
                                            ele(ele.Length - 1) = MyString.PadRight(ele.Length.ToString("000000000000000"), 40) & " " & code1

                                            ' zaiko is still 0 here because mode 1 never reads
                                            ' stock. The row ends with a star for set goods and an
                                            ' empty bracketed field 15 spaces wide.
                                            eleSub(ele.Length - 1) = MyString.PadRight(drGoodsInfo(i).Item("GoodsName").ToString, 40) & " " & code2 & " " & MyString.PadLeft((capa).ToString("#,0"), 10) & " " & MyString.PadLeft((caseAmount).ToString("#,0"), 10) & " " & MyString.PadLeft(zaiko.ToString("#,0"), 10) & " " & MyString.PadLeft(CStr(IIf(isSet = 0, "  ", "★")), 2) & "<" & MyString.PadLeft(" ", 15) & "> "
                                        End If
                                    Else
                                        ' With CheckBox2 checked, mode 4 keeps only goods without
                                        ' parts whose SetType is below 1.
                                        If printMode = 4 AndAlso CheckBox2.Checked = True Then
                                            createGoodsList.Add(drGoodsInfo(i))
                                        End If
                                        If printMode = 1 Then
                                            Dim code1 As String = "             "
                                            Dim code2 As String = "             "
                                            If janCode > 0 AndAlso subJancode > 0 Then
                                                code1 = MyString.PadLeft(janCode.ToString("#"), 13)
                                                code2 = MyString.PadLeft(subJancode.ToString("#"), 13)
                                            ElseIf janCode > 0 AndAlso setJancode > 0 Then
                                                code1 = MyString.PadLeft(janCode.ToString("#"), 13)
                                                code2 = MyString.PadLeft(setJancode.ToString("#"), 13)
                                            ElseIf subJancode > 0 AndAlso setJancode > 0 Then
                                                code1 = MyString.PadLeft(subJancode.ToString("#"), 13)
                                                code2 = MyString.PadLeft(setJancode.ToString("#"), 13)
                                            ElseIf janCode > 0 Then
                                                code2 = MyString.PadLeft(janCode.ToString("#"), 13)
                                            ElseIf subJancode > 0 Then
                                                code2 = MyString.PadLeft(subJancode.ToString("#"), 13)
                                            End If

                                            If eleSub IsNot Nothing AndAlso eleSub.Length > 0 Then
                                                ReDim Preserve eleSub(eleSub.Length)
                                                ReDim Preserve ele(eleSub.Length - 1)
                                                If strList.Length <= (eleSub.Length - 1) \ maxLine Then
                                                    ReDim Preserve strList((eleSub.Length - 1) \ maxLine)
                                                End If
                                            Else
                                                ReDim eleSub(0)
                                                ReDim ele(0)
                                                ReDim strList(0)
                                            End If

                                            ele(ele.Length - 1) = MyString.PadRight(ele.Length.ToString("000000000000000"), 40) & " " & code1

                                            eleSub(ele.Length - 1) = MyString.PadRight(drGoodsInfo(i).Item("GoodsName").ToString, 40) & " " & code2 & " " & MyString.PadLeft((capa).ToString("#,0"), 10) & " " & MyString.PadLeft((caseAmount).ToString("#,0"), 10) & " " & MyString.PadLeft(zaiko.ToString("#,0"), 10) & " " & MyString.PadLeft(CStr(IIf(isSet = 0, "  ", "★")), 2) & "<" & MyString.PadLeft(" ", 15) & "> "
                                        Else
                                            ' For modes 2 to 4, the stock is the goods' own stock
                                            ' at the search date plus the stock of every set that
                                            ' contains it, times the amount in the set. For
                                            ' example, own stock 10 and one set with stock 3 and
                                            ' amount 6 give 10 + 3 × 6 = 28.
                                            DB.GetStock(storeNo, goodsCode, srchDate, zaiko, startDate, 0, Date.MinValue, 0, 0, 1)
                                            Dim setGoodsCodeAndCapacity() As Double = Nothing
                                            Dim setGoodsAmounts() As Integer = Nothing
                                            If goodsCode <> 0 AndAlso DB.GetSetGoodsByPartsGoodsCode(Config.GetStoreNo, goodsCode, setGoodsCodeAndCapacity, setGoodsAmounts) = 0 _
                                                AndAlso (setGoodsCodeAndCapacity IsNot Nothing AndAlso setGoodsCodeAndCapacity.Length > 0 AndAlso _
                                                    setGoodsAmounts IsNot Nothing AndAlso setGoodsAmounts.Length > 0) Then

                                                Dim sumzaiko As Double = 0

                                                For sum2 As Integer = 0 To setGoodsCodeAndCapacity.Length - 1

                                                    DB.GetStock(storeNo, setGoodsCodeAndCapacity(sum2), srchDate, sumzaiko, startDate, 0, Date.MinValue, 0, 0, 1)

                                                    zaiko = zaiko + (sumzaiko * setGoodsAmounts(sum2))
                                                Next

                                            End If
                                        End If

                                        '在庫金額一覧表
                                        If printMode = 2 Then
                                            ' Mode 2 lists only goods with positive stock unless
                                            ' CheckBox1 is checked, which is enabled only for
                                            ' RadioButton2.
                                            If CheckBox1.Checked OrElse zaiko > 0 Then
                                                If eleSub IsNot Nothing AndAlso eleSub.Length > 0 Then
                                                    ReDim Preserve eleSub(eleSub.Length)
                                                    ReDim Preserve ele(eleSub.Length - 1)
                                                    If strList.Length <= (eleSub.Length - 1) \ maxLine Then
                                                        ReDim Preserve strList((eleSub.Length - 1) \ maxLine)
                                                    End If
                                                Else
                                                    ReDim eleSub(0)
                                                    ReDim ele(0)
                                                    ReDim strList(0)
                                                End If

                                                ' The mode 2 ele entry is the 15-digit row number
                                                ' followed by the goods code in parentheses.
                                                ele(ele.Length - 1) = ele.Length.ToString("000000000000000") & "  (" & goodsCode & ")"

                                                ' The tax mark is 外 for class 1, 内 for other
                                                ' positive classes and 非 for 0 or below. The value
                                                ' column is price × stock, and 0 when stock is not
                                                ' positive.
                                                eleSub(eleSub.Length - 1) = MyString.PadRight(drGoodsInfo(i).Item("GoodsName").ToString, 40) & " " & MyString.PadLeft((capa).ToString("#,0"), 10) & " " & MyString.PadLeft((caseAmount).ToString("#,0"), 10) & " " & MyString.PadLeft(zaiko.ToString("#,0"), 10) & " " & MyString.PadLeft(CStr(IIf(isSet = 0, "  ", "★")), 2) & " " & MyString.PadLeft(price.ToString("#,0"), 10) & " " & CStr(IIf(priceTaxKbn > 0, IIf(priceTaxKbn = 1, "外", "内"), "非")) & " " & MyString.PadLeft(CDbl(IIf(zaiko > 0, price * zaiko, 0)).ToString("#,0"), 15)
                                            End If
                                        End If
                                    End If

                                End If

                            Else
                                Dim drPartsArray() As Double = Nothing
                                Dim drSetArray() As Integer = Nothing
                                ' Goods skipped by the SetType filter get their own stock read
                                ' only when they have no parts, or no goods code. Goods with parts
                                ' keep zaiko 0 and add nothing to the totals.
                                If goodsCode = 0 OrElse (DB.GetPartsGoodsBySetGoodsCode(Config.GetStoreNo, goodsCode, drPartsArray, drSetArray) = 0 AndAlso _
                                    drPartsArray IsNot Nothing AndAlso drPartsArray.Length > 0 AndAlso _
                                     drSetArray IsNot Nothing AndAlso drSetArray.Length > 0) = False Then

                                    DB.GetStock(storeNo, goodsCode, srchDate, zaiko, startDate, 0, Date.MinValue, 0, 0, 1)

                                End If
                            End If

                            System.Windows.Forms.Application.DoEvents()

                            ' Cancelling closes the progress form and leaves PrintOut at once, so
                            ' nothing is printed and no stock-take form opens.
                            If CalcForm.GetCancelFlag Then
                                cancelFlag = True
                                CalcForm.CloseForm()
                                Exit Sub
                            End If

                            ' Amounts follow the same stock rule as the mode 2 rows: zero or
                            ' negative stock counts only when CheckBox1 is checked.
                            If CheckBox1.Checked OrElse zaiko > 0 Then
                                If priceTaxKbn = 1 Then
                                    sum = sum + (price * zaiko)
                                ElseIf priceTaxKbn = 2 Then
                                    setsum = setsum + (price * zaiko)
                                Else
                                    nonsum = nonsum + (price * zaiko)
                                End If
                            End If

                        Next

                        ' Grand totals across sections, used for the mode 3 footer.
                        sumTotal = sumTotal + sum
                        setsumTotal = setsumTotal + setsum
                        nonsumTotal = nonsumTotal + nonsum

                        If printMode = 1 OrElse printMode = 2 Then
                            ' cntSub marks where the previous section's strList slots ended. Only
                            ' slots created while this section was processed get its label, so
                            ' each 25-row block is labelled with the section in which it began.
                            cntList = eleSub.Length

                            If strList IsNot Nothing AndAlso strList.Length > 0 Then
                                For i As Integer = cntSub To strList.Length - 1
                                    strList(i) = MyString.PadRight(DB.GetSectionInfo(sectionCode(i1)).ToString, 40)

                                    If printMode = 2 Then
                                        ' The section total adds tax only on class 1 amounts. For
                                        ' example, sum 1000, setsum 540, nonsum 200 and rate 0.08
                                        ' give 1000 + 540 + 80 + 200 = 1820.
                                        strList(i) = strList(i) & MyString.PadLeft(" ", 64) & " " & MyString.PadRight((sum + setsum + (sum * navRate) + nonsum).ToString("#,0"), 40)
                                    End If
                                Next
                                cntSub = strList.Length
                            End If
                        ElseIf printMode = 3 Then

                            ' The tax base takes the tax back out of tax-included amounts. With
                            ' rate 0.1, sum 1000, setsum 1100 and nonsum 0, the base is 1000 +
                            ' 1000 = 2000, the tax is 100 + 100 = 200 and the total is 2200.
                            ele(cntList) = DB.GetSectionInfo(sectionCode(i1)).ToString
                            eleSub(cntList) = MyString.PadLeft(" ", 40) & " " & MyString.PadLeft((sum + (setsum * (1 / (1 + navRate)))).ToString("#,0"), 15) & " " & MyString.PadLeft(((sum * navRate) + (setsum * (navRate / (1 + navRate)))).ToString("#,0"), 15) & " " & MyString.PadLeft(nonsum.ToString("#,0"), 15) & " " & MyString.PadLeft((sum + setsum + (sum * navRate) + nonsum).ToString("#,0"), 15)

                            cntList += 1

                        End If

                    Else
                        'printMode = 4(棚卸入力)でCheckBox2=trueでない場合

                        createGoodsList.AddRange(drGoodsInfo)

                    End If
                End If
            Next


            ' The progress form is closed only after every section is done, matching the modes
            ' that opened it.
            If printMode = 1 OrElse printMode = 2 OrElse printMode = 3 OrElse printMode = 4 Then
                Call CalcForm.CloseForm()

            End If

            ' The title follows printMode. Every mode other than 1 and 2 gets the section summary
            ' title.
            If printMode = 1 Then
                strDate(0) = "　棚　　卸　　用　　"
            ElseIf printMode = 2 Then
                strDate(0) = "在 庫 金 額 一 覧 表　"
            Else
                strDate(0) = "部 門 集 計 一 覧 表　"
            End If
            strDate(1) = srchDate.ToString("yyyy/MM/dd")
            strDate(2) = Now().ToString("(yyyy/MM/dd HH:mm)")
            ' The range text shows both ends when they differ and one end when only one is chosen.
            ' The all-sections label appears when nothing is selected.
            If ComboBox1.Text <> ComboBox3.Text Then
                If ComboBox1.Text <> "" Then
                    strDate(3) = "[" & ComboBox1.Text.Trim & "]"
                    If ComboBox3.Text <> "" Then
                        strDate(3) &= " ～ " & "[" & ComboBox3.Text.Trim & "]"
                    End If
                Else
                    strDate(3) = "[" & ComboBox3.Text.Trim & "]"
                End If
            Else

                If ComboBox1.Text = "" Then
                    strDate(3) = "[全部門]"
                Else
                    strDate(3) = "[" & ComboBox1.Text.Trim & "]"
                End If

            End If

            ' Column headings follow the row layout of each mode, so changing a row's padding here
            ' also means changing the matching row builder above.
            If printMode = 1 Then

                strDate(5) = MyString.PadRight("商品名".ToString, 40) & " " & MyString.PadLeft("PLUコード", 13) & " " & MyString.PadLeft("容量", 10) & " " & MyString.PadLeft("入数", 10) & " " & MyString.PadLeft("理論残", 10)

            ElseIf printMode = 2 Then
                strDate(5) = MyString.PadRight("商品名".ToString, 40) & " " & MyString.PadLeft("容量", 10) & " " & MyString.PadLeft("入数", 10) & " " & MyString.PadLeft("在庫数", 10) & " " & MyString.PadLeft(IIf(CheckBox3.Checked, "販売単価", "仕入単価").ToString, 16) & " " & MyString.PadLeft("現在庫高", 15)
            ElseIf printMode = 3 Then
                strDate(5) = MyString.PadRight(" ".ToString, 40) & " " & MyString.PadLeft("税額対象額", 15) & " " & MyString.PadLeft("税額", 15) & " " & MyString.PadLeft("非課税額", 15) & " " & MyString.PadLeft("在庫高", 15)

                ' The grand totals are appended to strList(0). The slot is created first in case
                ' no section produced rows. For example, sumTotal 2000 at rate 0.1 shows tax 200
                ' and subtotal 2200.
                If strList Is Nothing OrElse strList.Length = 0 Then
                    ReDim strList(0)
                End If
                strList(0) = strList(0) & MyString.PadLeft("合計", 10) & " " & MyString.PadLeft("税別商品", 10) & " " & MyString.PadLeft(sumTotal.ToString("#,0"), 15) & " " & MyString.PadLeft("税額", 10) & " " & MyString.PadLeft((sumTotal * navRate).ToString("#,0"), 15) & " " & MyString.PadLeft("小計", 10) & " " & MyString.PadLeft((sumTotal + (sumTotal * navRate)).ToString("#,0"), 15)

                strList(0) = strList(0) & " " & vbNewLine & MyString.PadLeft("税込商品", 21) & " " & MyString.PadLeft(setsumTotal.ToString("#,0"), 15) & " " & MyString.PadLeft(" ", 21)
                strList(0) = strList(0) & " " & vbNewLine & MyString.PadLeft("非課税商品", 21) & " " & MyString.PadLeft(nonsumTotal.ToString("#,0"), 15) & " " & MyString.PadLeft(" ", 42)

                strList(0) = strList(0) & " " & MyString.PadLeft("合計", 10) & " " & MyString.PadLeft((sumTotal + setsumTotal + (sumTotal * navRate) + nonsumTotal).ToString("#,0"), 15)

            End If

            drAllGoods = goodsList.GetRange(0, goodsList.Count).ToArray
        End If

        Dim pv78 As VP880
        Dim printer As Printer2
        ' Modes 1 to 3 print or preview. With no rows, only a no-results message is shown.
        ' Otherwise the row count goes to the status bar.
        If printMode = 1 OrElse printMode = 2 OrElse printMode = 3 Then
            If eleSub Is Nothing OrElse eleSub.Length = 0 Then
                Call MsgBoxForm.ShowBox(Me, "検索結果", "条件の商品がありません", "了解", 0, 0)
            Else
                Me.WriteStatusBar(eleSub.Length.ToString, Color.Black, 2)

                ' A printer type of "VP880" or "1" selects VP880. Any other type uses Printer2.
                ' Both receive the same arrays and printFlag through Start3.
                If Config.GetOutSaleSlipPrinterType() = "VP880" OrElse Config.GetOutSaleSlipPrinterType() = "1" Then
                    pv78 = New VP880

                    Call pv78.Start3(strDate, strList, eleSub, ele, Me, printFlag)

                Else
                    printer = New Printer2

                    Call printer.Start3(strDate, strList, eleSub, ele, Me, printFlag)

                End If
            End If
        ElseIf printMode = 4 Then

            ' Mode 4 hides this form and opens InputStockMasterForm with the collected goods. F9
            ' stays disabled until F9Closed runs when that form closes.
            drStockGoods = createGoodsList.GetRange(0, createGoodsList.Count).ToArray

            Me.Cursor = Cursors.WaitCursor
            Me.PutF9Enabled(False)
            AddHandler InputStockMasterForm.ClosedForm, AddressOf F9Closed
            InputStockMasterForm.ShowForm(Me, srchDate, drStockGoods, CheckBox2.Checked)
            Me.Visible = False
        End If

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged, RadioButton2.CheckedChanged, RadioButton1.CheckedChanged, RadioButton4.CheckedChanged, RadioButton5.CheckedChanged
        ' CheckBox1, which includes zero stock, is enabled only for RadioButton2. CheckBox2 is
        ' enabled for RadioButton1 and RadioButton4, where it decides whether goods with parts are
        ' included.
        If RadioButton1.Checked = True Then
            Me.CheckBox1.Enabled = False
            CheckBox2.Enabled = True
        ElseIf RadioButton2.Checked = True Then
            Me.CheckBox1.Enabled = True
            Me.CheckBox2.Enabled = False
        ElseIf RadioButton3.Checked = True Then
            Me.CheckBox1.Enabled = False
            Me.CheckBox2.Enabled = False
        ElseIf RadioButton4.Checked = True Then
            Me.CheckBox1.Enabled = False
            Me.CheckBox2.Enabled = True
        ElseIf RadioButton5.Checked = True Then
            Me.CheckBox1.Enabled = False
            Me.CheckBox2.Enabled = False
        End If
    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged

        ' Any change, including one made in code such as the default set in ShowForm, marks the
        ' date as changed. ShowForm clears it again afterwards.
        dayChanged = True

    End Sub
End Class
