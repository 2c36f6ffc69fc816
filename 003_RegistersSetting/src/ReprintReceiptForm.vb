''' <summary>
''' Shows a modal dialog where the operator picks a receipt by number, views its detail text and,
''' for codeType 0, chooses one of four modes, then hands the choice back to the caller. ShowForm
''' copies its arguments into shared fields, lays out the default form instance for touch or
''' keyboard use, renders a first detail view and blocks on ShowDialog. The event handlers read and
''' write those same shared fields, and ShowForm reads ok, receiptSlipCode and type back once the
''' dialog closes. Typing in the input box clears pressEnterCount, so the next Enter only refreshes
''' the detail view and a second Enter commits. With codeType 1 or 2 the input is a 1-based position
''' in the code array rather than a receipt number.
''' </summary>
Public Class ReprintReceiptForm

#Region "メンバーフィールド定数"

    Private Shared trainingMode As Boolean = False
    Private Shared touchKey As Boolean = False
    ''' <summary>
    ''' Entries looked up by 1-based position when codeType is 1 or 2; with codeType 1 or 2,
    ''' ShowForm reads its Length, so it must not be Nothing then.
    ''' </summary>
    Private Shared code As CodeStructure() = Nothing
    ''' <summary>
    ''' 0 and 3 show the caller's receipt number (0 also shows the mode group), 1 and 2 index into
    ''' code, 2 also takes store and register codes from the entry, and 3 sets the last argument of
    ''' RegisterString.WriteReceiptDetail.
    ''' </summary>
    Private Shared codeType As Integer = 0
    ''' <summary>
    ''' Upper bound for Up/Down stepping, taken from the receiptSlipCode the caller passes in.
    ''' </summary>
    Private Shared max As Double = 0
    Private Shared receiptSlipCode As Double = 0
    ''' <summary>
    ''' Mode number: 0, 1, 2 and 3 correspond to RadioButton1, 2, 3 and 4.
    ''' </summary>
    Private Shared type As Integer = 0
    ''' <summary>
    ''' Set to 1 only by a committing Enter; any other way of closing leaves it 0, so ShowForm
    ''' returns 1 and leaves the ByRef arguments untouched.
    ''' </summary>
    Private Shared ok As Integer = 0
    Structure CodeStructure
        Dim storeCode As Integer
        Dim regiCode As Integer
        Dim receiptSlipCode As Double
    End Structure

    ''' <summary>
    ''' Nonzero means the next Enter commits; 0 means the typed value has not been shown yet, so
    ''' Enter first displays it.
    ''' </summary>
    Private pressEnterCount As Integer = 0 '入力回数

#End Region

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Public Shared Function ShowForm(ByVal owner As Form, ByVal trainingMode As Boolean, ByRef receiptSlipCode As Double, ByRef type As Integer, ByVal codeType As Integer, ByVal code() As CodeStructure, Optional ByVal touchKey As Boolean = False) As Integer

        ' 1 means cancelled or no code chosen; 0 means a nonzero code was confirmed.
        Dim ret As Integer = 1
        ' Shared fields keep their values between calls, so the result flag from a previous dialog
        ' has to be cleared first.
        ok = 0
        ReprintReceiptForm.trainingMode = trainingMode
        ReprintReceiptForm.touchKey = touchKey
        ReprintReceiptForm.max = receiptSlipCode
        ReprintReceiptForm.receiptSlipCode = receiptSlipCode
        ReprintReceiptForm.type = type
        ReprintReceiptForm.codeType = codeType
        ReprintReceiptForm.code = code

        ' Works on the My.Forms default instance, whose handlers use the same shared fields set
        ' just above.
        With My.Forms.ReprintReceiptForm

            .InputTextBox.Focus()
            .InputTextBox.Select()

            .Panel1.AutoScroll = True
            .Panel1.AutoScrollMargin = New Drawing.Size(5 * 2, 5 * 2)

            If touchKey = True Then
                .ButtonLabel1.LTextFontSize = 22
                .ButtonLabel1.Size = New Size(43, 45)
                .ButtonLabel1.Location = New Drawing.Point(524, 12)
                .ButtonLabel2.LTextFontSize = 22
                .ButtonLabel2.Size = New Size(43, 45)
                .ButtonLabel2.Location = New Drawing.Point(524, 58)
                ' The touch layout keeps the client area at least 536 high, the same floor
                ' WriteReceiptDetail applies when it resizes.
                If .ClientSize.Height < 536 Then
                    .ClientSize = New Size(871, 536)
                Else
                    .ClientSize = New Size(871, .ClientSize.Height)
                End If
                .TenKeyButtonLabel1.Visible = True
            Else
                .ButtonLabel1.LTextFontSize = 9
                .ButtonLabel1.Size = New Size(19, 15)
                .ButtonLabel1.Location = New Drawing.Point(524, 42)
                .ButtonLabel2.LTextFontSize = 9
                .ButtonLabel2.Size = New Size(19, 15)
                .ButtonLabel2.Location = New Drawing.Point(524, 58)
                .ClientSize = New Size(562, 335)
                .TenKeyButtonLabel1.Visible = False
            End If

            ' The owner is set and the form is centred on it only for codeType 0 and 3; other
            ' types go to the top centre of the screen.
            If codeType = 0 OrElse codeType = 3 Then
                .Owner = owner
                If .Owner IsNot Nothing Then
                    ' ポップアップのサイズ上限をメイン画面まで
                    .MaximumSize = owner.Size
                    .Top = .Owner.Top
                    .Left = .Owner.Left + (.Owner.Width - .Width) \ 2
                Else
                    .Top = 0
                    .Left = (Screen.GetBounds(My.Forms.ReprintReceiptForm).Width - .Width) \ 2
                End If

                .InputTextBox.Value = receiptSlipCode.ToString()
                If codeType = 0 Then
                    .GroupBox1.Enabled = True
                    .GroupBox1.Visible = True
                    ' The caller's type picks the starting radio button; any value other than 0, 1
                    ' or 3 selects RadioButton3 (mode 2).
                    If ReprintReceiptForm.type = 0 Then
                        .RadioButton1.Checked = True
                    ElseIf ReprintReceiptForm.type = 1 Then
                        .RadioButton2.Checked = True
                    ElseIf ReprintReceiptForm.type = 3 Then
                        .RadioButton4.Checked = True
                    Else
                        .RadioButton3.Checked = True
                    End If
                Else
                    .GroupBox1.Enabled = False
                    .GroupBox1.Visible = False
                End If
                Dim dValue As Double
                ' If parsing fails dValue stays 0 and the detail view is built for receipt 0.
                Double.TryParse(.InputTextBox.Value, dValue)
                .WriteReceiptDetail(dValue)
            Else
                .Top = 0
                .GroupBox1.Enabled = False
                .GroupBox1.Visible = False
                ' Starts on the last entry of code, so the first view shows the final element.
                .InputTextBox.Value = code.Length.ToString()
                .WriteReceiptDetail(code.Length)

                .StartPosition = FormStartPosition.Manual
                .Top = 0
                .Left = (Screen.GetBounds(My.Forms.ReprintReceiptForm).Width - .Width) \ 2
            End If

            ' Nonzero, so an Enter before any typing commits the value already shown without a
            ' second press.
            .pressEnterCount = -1

            .ShowDialog()
        End With

        If ok = 1 Then
            receiptSlipCode = ReprintReceiptForm.receiptSlipCode
            ' The Double converts to Boolean, so only a nonzero code returns 0; a confirmed 0
            ' still returns 1 but type is copied back regardless.
            If receiptSlipCode Then
                ret = 0
            End If
            type = ReprintReceiptForm.type
        End If
        Return ret

    End Function

    ''' <summary>
    ''' The checked button gets its plain caption in bold; every other button gets the F11 hint and
    ''' a regular font, matching the F11 cycle in Form_KeyDown.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged
        ScreenControl.SetNonTouchTime(0)
        If RadioButton1.Checked Then
            RadioButton1.Text = "領収書"
            RadioButton1.Font = New Drawing.Font(RadioButton1.Font, FontStyle.Bold)
            RadioButton2.Text = "リプリント (F11)"
            RadioButton2.Font = New Drawing.Font(RadioButton2.Font, FontStyle.Regular)
            RadioButton3.Text = "レシート番号 (F11)"
            RadioButton3.Font = New Drawing.Font(RadioButton3.Font, FontStyle.Regular)
            RadioButton4.Text = "領収書発行済み (F11)"
            RadioButton4.Font = New Drawing.Font(RadioButton4.Font, FontStyle.Regular)

        ElseIf RadioButton2.Checked Then
            RadioButton1.Text = "領収書 (F11)"
            RadioButton1.Font = New Drawing.Font(RadioButton1.Font, FontStyle.Regular)
            RadioButton2.Text = "リプリント"
            RadioButton2.Font = New Drawing.Font(RadioButton2.Font, FontStyle.Bold)
            RadioButton3.Text = "レシート番号 (F11)"
            RadioButton3.Font = New Drawing.Font(RadioButton3.Font, FontStyle.Regular)
            RadioButton4.Text = "領収書発行済み (F11)"
            RadioButton4.Font = New Drawing.Font(RadioButton4.Font, FontStyle.Regular)
        ElseIf RadioButton4.Checked Then
            RadioButton1.Text = "領収書 (F11)"
            RadioButton1.Font = New Drawing.Font(RadioButton1.Font, FontStyle.Regular)
            RadioButton2.Text = "リプリント (F11)"
            RadioButton2.Font = New Drawing.Font(RadioButton2.Font, FontStyle.Regular)
            RadioButton3.Text = "レシート番号 (F11)"
            RadioButton3.Font = New Drawing.Font(RadioButton3.Font, FontStyle.Regular)
            RadioButton4.Text = "領収書発行済み"
            RadioButton4.Font = New Drawing.Font(RadioButton4.Font, FontStyle.Bold)

        Else
            RadioButton1.Text = "領収書 (F11)"
            RadioButton1.Font = New Drawing.Font(RadioButton1.Font, FontStyle.Regular)
            RadioButton2.Text = "リプリント (F11)"
            RadioButton2.Font = New Drawing.Font(RadioButton2.Font, FontStyle.Regular)
            RadioButton3.Text = "レシート番号"
            RadioButton3.Font = New Drawing.Font(RadioButton3.Font, FontStyle.Bold)
            RadioButton4.Text = "領収書発行済み (F11)"
            RadioButton4.Font = New Drawing.Font(RadioButton4.Font, FontStyle.Regular)

        End If

        InputTextBox.Select()
        InputTextBox.Focus()
    End Sub

    Private Sub RadioButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click, RadioButton2.Click, RadioButton3.Click, RadioButton4.Click
        ScreenControl.SetNonTouchTime(0)
        InputTextBox.Focus()
    End Sub

    Private Sub InputTextBox_PressEnter() Handles InputTextBox.PressEnter

        ' Any nonzero value (-1 on opening, 1 after a view refresh or step) commits; 0 after
        ' typing routes to a refresh instead.
        If pressEnterCount Then
            ' Writes straight into the shared field ShowForm returns; unparsable text becomes 0,
            ' which ShowForm reports as no code.
            If Double.TryParse(InputTextBox.Value, receiptSlipCode) = False Then
                receiptSlipCode = 0
            End If

            If RadioButton1.Checked Then
                type = 0
            ElseIf RadioButton2.Checked Then
                type = 1
            ElseIf RadioButton3.Checked Then
                type = 2
            Else
                type = 3
            End If
            ok = 1
            Close()
        Else
            InputTextBox_PressTab()

        End If

    End Sub

    ''' <summary>
    ''' Tab and period both redraw the detail for the typed value and arm the next Enter to commit.
    ''' </summary>
    Private Sub InputTextBox_PressTab() Handles InputTextBox.PressPeriod, InputTextBox.PressTab
        Dim receiptSlipCode As Double = 0
        Double.TryParse(InputTextBox.Value, receiptSlipCode)
        WriteReceiptDetail(receiptSlipCode)
        pressEnterCount = 1
    End Sub

    ''' <summary>
    ''' Closes without setting ok, so ShowForm returns 1.
    ''' </summary>
    Private Sub InputTextBox_PressEscape() Handles InputTextBox.PressEscape
        pressEnterCount = 0
        Close()
    End Sub

    Private Sub ButtonLabel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabel1.Click
        IncReceiptSlipCode()
    End Sub

    Private Sub ButtonLabel2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabel2.Click
        DecReceiptSlipCode()
    End Sub

    ''' <summary>
    ''' Clamps to max then steps up by one; with max 120, 500 becomes 119 then 120, 120 stays
    ''' unchanged, and 50 becomes 51.
    ''' </summary>
    Private Sub IncReceiptSlipCode()
        Dim receiptSlipCode As Double = 0

        Double.TryParse(InputTextBox.Value, receiptSlipCode)
        If receiptSlipCode > max Then
            receiptSlipCode = max - 1
        End If
        If receiptSlipCode < max Then
            receiptSlipCode += 1
            WriteReceiptDetail(receiptSlipCode)
            pressEnterCount = 1
        End If
    End Sub

    ''' <summary>
    ''' Steps down only above 1; with max 120, 500 becomes 121 then 120, 5 becomes 4, and 1 or less
    ''' is left alone.
    ''' </summary>
    Private Sub DecReceiptSlipCode()
        Dim receiptSlipCode As Double = 0

        Double.TryParse(InputTextBox.Value, receiptSlipCode)
        If receiptSlipCode > 1 Then
            If receiptSlipCode > max Then
                receiptSlipCode = max + 1
            End If
            receiptSlipCode -= 1
            WriteReceiptDetail(receiptSlipCode)
            pressEnterCount = 1
        End If
    End Sub

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ScreenControl.SetNonTouchTime(0)

        ' F11 cycles RadioButton1 to 4, 4 to 3, 3 to 2 and 2 back to 1.
        If e.KeyCode = Keys.F11 Then
            If RadioButton1.Checked Then
                RadioButton4.Checked = True
            ElseIf RadioButton2.Checked Then
                RadioButton1.Checked = True
            ElseIf RadioButton4.Checked Then
                RadioButton3.Checked = True
            Else
                RadioButton2.Checked = True
            End If

        ElseIf e.KeyCode = Keys.Up Then
            IncReceiptSlipCode()
        ElseIf e.KeyCode = Keys.Down Then
            DecReceiptSlipCode()
        ElseIf e.KeyCode = Keys.PageUp Then
            PageUp()
        ElseIf e.KeyCode = Keys.PageDown Then
            PageDown()
        ElseIf e.KeyCode = Keys.Escape Then
            Close()
        End If
        ScreenControl.SetNonTouchTime(0)

    End Sub

    ''' <summary>
    ''' Rewrites the input box with the given value, resolves it to a receipt for codeType 1 or 2,
    ''' fills Label1 and Label2 from RegisterString.WriteReceiptDetail and resizes the form to fit
    ''' them.
    ''' </summary>
    Private Sub WriteReceiptDetail(ByVal receiptSlipCode As Double)

        Dim Lines() As String
        Dim RShopCode As Integer
        Dim RPosNo As Integer
        Dim Lines2() As String
        Dim Front() As String
        Dim Back() As String

        ' ChangeValueOn is switched off only for this assignment and turned back on right after
        ' it.
        InputTextBox.ChangeValueOn = False
        InputTextBox.Value = receiptSlipCode.ToString()
        InputTextBox.ChangeValueOn = True
        Label1.Text = vbNullString
        Label2.Text = vbNullString

        ' -1 store and register codes are passed whenever no code entry supplies them, that is
        ' outside codeType 2 or with an out-of-range position.
        RShopCode = -1
        RPosNo = -1
        Lines = Nothing
        Front = {}
        Lines2 = Nothing
        Back = Nothing

        If codeType = 1 Then
            ' Positions outside 1 to code.Length leave the value as typed, so it is passed on as a
            ' receipt number.
            If receiptSlipCode > 0 AndAlso receiptSlipCode <= code.Length Then
                receiptSlipCode = code(CType(receiptSlipCode, Integer) - 1).receiptSlipCode
            End If
        ElseIf codeType = 2 Then   '再計算証
            If receiptSlipCode > 0 AndAlso receiptSlipCode <= code.Length Then
                RShopCode = code(CType(receiptSlipCode, Integer) - 1).storeCode
                RPosNo = code(CType(receiptSlipCode, Integer) - 1).regiCode
                receiptSlipCode = code(CType(receiptSlipCode, Integer) - 1).receiptSlipCode
            End If
        End If

        ' A return of 0 means Lines and Front can be displayed; any other value leaves both labels
        ' empty.
        If RegisterString.WriteReceiptDetail(trainingMode, RShopCode, RPosNo, receiptSlipCode, 0, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Lines, Front, Lines2, Back, "True", codeType = 3) = 0 Then

            Dim i, j As Integer

            If Not Lines Is Nothing AndAlso Lines.Length > 0 Then
                For i = 0 To Lines.Length - 1
                    ' Each line is prefixed with a line break, so Label1 starts with an empty
                    ' line.
                    Label1.Text = Label1.Text + vbCrLf + Lines(i)
                Next
            End If

            If Not Front Is Nothing AndAlso Front.Length > 0 Then
                For j = 0 To Front.Length - 1
                    Label2.Text = Label2.Text + Front(j) + vbCrLf
                Next
            End If

            If touchKey = False Then
                Panel1.Top = Label1.Top + Label1.Height

                '画面サイズを変更
                Height = Panel1.Top + Label2.Height + 5 * 2 + (Height - ClientSize.Height)
                ' The form height is the client height needed plus the border difference (Height
                ' minus ClientSize.Height); for example, with Panel1.Top 110 and Label2 height 300
                ' the client area becomes 420 high.
                Panel1.Height = ClientSize.Height - Panel1.Top - 0

            Else
                Panel1.Top = Label1.Top + Label1.Height

                ' Example: Label1 at top 10 with height 100 and Label2 height 300 gives 420,
                ' raised to the 536 floor.
                Dim hh As Integer = Label1.Top + Label1.Height + Label2.Height + 5 * 2
                If hh < 536 Then
                    hh = 536
                End If
                '画面サイズを変更
                Height = hh + (Height - ClientSize.Height)
                Panel1.Height = ClientSize.Height - Panel1.Top - 0

            End If

        Else
            ' Only a negative value clears the input after a failed lookup; other failures keep
            ' the typed text.
            If receiptSlipCode < 0 Then
                InputTextBox.Value = ""
            End If
        End If

    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Close()
    End Sub

    Private Sub PgUpButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PgUpButtonLabel.Click
        PageUp()
    End Sub

    Private Sub PgDnButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PgDnButtonLabel.Click
        PageDown()
    End Sub

    Private Sub PageUp()
        PanelScroll()
    End Sub

    Private Sub PageDown()
        PanelScroll(-60)
    End Sub

    ''' <summary>
    ''' AutoScrollPosition reads back negative offsets but is set with positive ones, so the new
    ''' offset is the current one minus scrollY; scrolled 200 down, 60 gives 140 (up) and -60 gives
    ''' 260 (down).
    ''' </summary>
    Private Sub PanelScroll(Optional ByVal scrollY As Integer = 60)

        Panel1.AutoScrollPosition = New Drawing.Point(0 - Panel1.AutoScrollPosition.X, 0 - Panel1.AutoScrollPosition.Y - scrollY)

    End Sub

    '大修2399
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' Wheel messages are consumed here and never reach the base handler, so only PanelScroll
        ' moves the panel.
        ScreenControl.SetNonTouchTime(0)

        If ScreenControl.WM_MOUSEWHEEL = m.Msg Then
            If ScreenControl.WM_MOUSEWHEEL = m.Msg Then
                Dim i As Integer = CInt(m.WParam)
                ' Shifting the signed WParam right by 16 gives the wheel delta; a positive delta
                ' scrolls up by 60 and anything else scrolls down by 60.
                If (i >> &H10) > 0 Then
                    PanelScroll()
                Else
                    PanelScroll(-60)
                End If
            End If
        Else

            MyBase.WndProc(m)
        End If
    End Sub

    Private Sub InputTextBox_ValueChanged() Handles InputTextBox.ValueChanged
        ' Any edit means the shown detail no longer matches the input, so the next Enter must
        ' refresh before committing.
        pressEnterCount = 0
    End Sub
End Class
