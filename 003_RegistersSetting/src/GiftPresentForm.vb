''' <summary>
''' Runs a modal dialog that records a set number of gift hand-outs as rows of strings, one row per
''' hand-out. Each row comes either from a product number typed into the input box or from a generic
''' entry with no product number. ShowForm copies its arguments into Shared fields, resets the
''' counter and outcome code, lays out the buttons for the manual and touch-key switches, then
''' blocks on ShowDialog. Key, button and input-box handlers all lead to OKButton, DecButton or one
''' of the Close paths, and any okFlag value is set before the form closes. After the dialog
''' returns, ShowForm maps okFlag to its return value, and only a completed run hands the grown row
''' array back to the caller.
''' </summary>
Public Class GiftPresentForm

    Private Shared trainingMode As Boolean = False

    ''' <summary>
    ''' Target number of hand-outs for this dialog. The count still to go is always giftPresentNum -
    ''' cnt.
    ''' </summary>
    Private Shared giftPresentNum As Integer = 0
    ''' <summary>
    ''' Hand-outs counted so far. Both OKButton and DecButton raise it by one, and ShowForm resets
    ''' it to 0 on each call.
    ''' </summary>
    Private Shared cnt As Integer = 0
    Private Shared manual As Boolean = False

    Private Shared storeCode As Integer = 0
    Private Shared regiCode As Integer = 0
    Private Shared slipCode As Double = 0
    ''' <summary>
    ''' Working copy of the caller's row array. Rows are appended after any rows the caller passed
    ''' in. ReDim Preserve allocates a new array, so the caller's variable only sees the new rows
    ''' once ShowForm copies this field back.
    ''' </summary>
    Private Shared dbItem()() As String = Nothing
    ''' <summary>
    ''' Set while Shift is held, from Form_KeyDown until a KeyUp without Shift. Unlike the other
    ''' fields it is per instance, not Shared.
    ''' </summary>
    Protected shiftFlag As Boolean = False

    ''' <summary>
    ''' Outcome code read by ShowForm after the dialog closes: 0 means closed without finishing, 1
    ''' means all hand-outs recorded, and 2, 3 and 4 mean the F2, F3 and F4 actions were chosen.
    ''' </summary>
    Private Shared okFlag As Integer = 0

    Public Shared Function ShowForm(ByVal parent As Form, ByVal trainingMode As Boolean, msg1 As String, msg2 As String, giftPresentNum As Integer, manual As Boolean, ByVal storeCode As Integer, ByVal regiCode As Integer, ByVal slipCode As Double, ByVal touchKey As Boolean, ByRef dbItem()() As String) As Integer

        Dim ret As Integer = -1

        ' The outcome code must be cleared before showing, because it is Shared and would
        ' otherwise still hold the result of the previous dialog.
        okFlag = 0

        GiftPresentForm.trainingMode = trainingMode

        GiftPresentForm.giftPresentNum = giftPresentNum
        GiftPresentForm.manual = manual

        GiftPresentForm.storeCode = storeCode
        GiftPresentForm.regiCode = regiCode
        GiftPresentForm.slipCode = slipCode

        cnt = 0

        GiftPresentForm.dbItem = dbItem

        ' Uses the project's default instance of the form, so the Set* helpers below act on the
        ' same object that ShowDialog later displays.
        Dim frm As GiftPresentForm = My.Forms.GiftPresentForm
        frm.SetLabel1Text(msg1)
        frm.SetLabel2Text(msg2)
        frm.SetInputTextBoxText("")

        frm.SetCheckBox1Checked(False)

        frm.SetInputTextBoxSelectFocus()

        ' In manual mode the checkbox and the F2–F4 buttons are shown and the decrement button is
        ' hidden; otherwise the reverse. Only visibility changes: Form_KeyDown still answers F2–F5
        ' and F8 in both modes.
        If (manual = True) Then
            frm.SetCheckBox1EnabledVisible(True)
            frm.SetDecButtonLabelEnabledVisible(False)
            frm.SetF2ButtonLabelEnabledVisible(True)
            frm.SetF3ButtonLabelEnabledVisible(True)
            frm.SetF4ButtonLabelEnabledVisible(True)
        Else
            frm.SetCheckBox1EnabledVisible(False)
            frm.SetDecButtonLabelEnabledVisible(True)
            frm.SetF2ButtonLabelEnabledVisible(False)
            frm.SetF3ButtonLabelEnabledVisible(False)
            frm.SetF4ButtonLabelEnabledVisible(False)
        End If

        ' Touch layout stacks the buttons in 59-pixel-tall rows, each placed from the bottom edge
        ' of the one above. Each Set call must run before the next line reads that control's Top
        ' and Height.
        If touchKey = True Then
            frm.SetOKButtonLabelHeight(59)
            frm.SetDecButtonLabelTopHeight(frm.OKButtonLabel.Top + frm.OKButtonLabel.Height + 6, 59)
            ' The Close button shares the decrement button's Top, so the two sit on the same row.
            frm.SetCloseButtonLabelTopHeight(frm.DecButtonLabel.Top, 59)
            ' F2 starts 18 pixels below the Close row, e.g. Top = Close.Top + 59 + 18. F3 and F4
            ' then follow with 6-pixel gaps.
            frm.SetF2ButtonLabelTopHeight(frm.CloseButtonLabel.Top + frm.CloseButtonLabel.Height + 18, 59)
            frm.SetF3ButtonLabelTopHeight(frm.F2ButtonLabel.Top + frm.F2ButtonLabel.Height + 6, 59)
            frm.SetF4ButtonLabelTopHeight(frm.F3ButtonLabel.Top + frm.F3ButtonLabel.Height + 6, 59)
            ' The client height is the bottom edge of F4 plus a 12-pixel margin, so the window
            ' grows to fit the stacked buttons.
            frm.SetClientSize(New Size(794, frm.F4ButtonLabel.Top + frm.F4ButtonLabel.Height + 12))
            frm.SetTenKeyButtonLabel1EnabledVisible(True)
        Else
            ' Keyboard layout uses fixed positions, 29-pixel-tall buttons, a fixed 498 by 441
            ' client area and no ten-key pad.
            frm.SetOKButtonLabelHeight(29)
            frm.SetDecButtonLabelTopHeight(237, 29)
            frm.SetCloseButtonLabelTopHeight(237, 29)
            frm.SetF2ButtonLabelTopHeight(306, 29)
            frm.SetF3ButtonLabelTopHeight(353, 29)
            frm.SetF4ButtonLabelTopHeight(400, 29)
            frm.SetClientSize(New Size(498, 441))
            frm.SetTenKeyButtonLabel1EnabledVisible(False)
        End If

        ' Blocks until one of the Close paths runs. By then okFlag has been set by the handler
        ' that closed the form.
        frm.ShowDialog()

        frm = Nothing

        ' For example, two successful OKButton calls with giftPresentNum = 2 leave okFlag = 1, so
        ' the method returns 0. Closing with F12, the close button, or a countdown finished by
        ' DecButton leaves okFlag at 0, so ret stays -1.
        If okFlag = 1 Then
            ' Hands the grown array back through the ByRef parameter. On every other outcome the
            ' caller keeps its original array.
            dbItem = GiftPresentForm.dbItem
            ret = 0
        ElseIf okFlag = 2 Then
            '景品選択
            ret = 2
        ElseIf okFlag = 3 Then
            'お知らせ
            ret = 3
        ElseIf okFlag = 4 Then
            '景品登録履歴
            ret = 4
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Every key resets the idle timer kept by ScreenControl.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ScreenControl.SetNonTouchTime(0)

        ' Returning False for Tab stops the form from using it to move focus. The key is passed on
        ' instead, which lets the input box raise its PressTab event.
        Select Case (keyData And Keys.KeyCode)
            Case Keys.Tab
                Return False
        End Select

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Forwards with type 1, so an Enter press submits the product number through OKButton(0).
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        InputBox_KeyPress(1, e)

    End Sub
    ''' <summary>
    ''' Tab, period and Enter in the input box all submit the typed product number via
    ''' InputBox_KeyPress(1), which calls OKButton(0).
    ''' </summary>
    Private Sub InputTextBox_PressEnter() Handles InputTextBox.PressTab, InputTextBox.PressPeriod, InputTextBox.PressEnter
        InputBox_KeyPress(1)
    End Sub

    ''' <summary>
    ''' Function keys mirror the on-screen buttons: F1 is the no-product-number entry, F2–F4 close
    ''' with their outcome codes, F5 toggles the checkbox, F8 counts down one, and F12 closes with
    ''' okFlag left at 0.
    ''' </summary>
    Public Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ScreenControl.SetNonTouchTime(0)

        If (e.KeyCode = Keys.F1) Then
            ' Type 1 takes OKButton's no-product-number path, not the lookup path used by the
            ' input box.
            OKButton(1)
        ElseIf (e.KeyCode = Keys.F2) Then
            SelectGiftPresent()
        ElseIf (e.KeyCode = Keys.F3) Then
            NoticeNews()
        ElseIf (e.KeyCode = Keys.F4) Then
            PresentLog()
        ElseIf (e.KeyCode = Keys.F5) Then
            ' Toggling here fires CheckBox1_CheckedChanged, which puts focus back in the input
            ' box.
            CheckBox1.Checked = Not CheckBox1.Checked
        ElseIf (e.KeyCode = Keys.F8) Then
            DecButton()
        ElseIf (e.KeyCode = Keys.F12) Then
            Close()
        ElseIf e.Shift Then
            shiftFlag = True
        End If

        ScreenControl.SetNonTouchTime(0)

    End Sub
    Private Sub Form_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

        ScreenControl.SetNonTouchTime(0)

        ' Clears the flag only once a key is released with Shift no longer down.
        If shiftFlag = True AndAlso Not e.Shift Then
            shiftFlag = False
        End If

        ScreenControl.SetNonTouchTime(0)

    End Sub

    Private Sub DigitTextBox_PressEscape()

    End Sub
    ''' <summary>
    ''' The OK button, like F1, records an entry without a product number.
    ''' </summary>
    Private Sub OKButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButtonLabel.Click
        OKButton(1)
    End Sub
    Private Sub DecButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecButtonLabel.Click
        DecButton()
    End Sub
    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Close()
    End Sub
    Private Sub F2ButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F2ButtonLabel.Click
        SelectGiftPresent()
    End Sub
    Private Sub F3ButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F3ButtonLabel.Click
        NoticeNews()
    End Sub
    Private Sub F4ButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F4ButtonLabel.Click
        PresentLog()
    End Sub
    ''' <summary>
    ''' Setting okFlag before Close lets ShowForm return 2. NoticeNews and PresentLog do the same
    ''' with 3 and 4.
    ''' </summary>
    Private Sub SelectGiftPresent()
        okFlag = 2
        Close()
    End Sub
    Private Sub NoticeNews()
        okFlag = 3
        Close()
    End Sub
    Private Sub PresentLog()
        okFlag = 4
        Close()
    End Sub
    ''' <summary>
    ''' Counts one hand-out without adding a row, after asking for confirmation.
    ''' </summary>
    Private Sub DecButton()

        MySound.PlayPi()

        If MsgBoxForm.ShowBox(Me, "景品登録", "１カウント減らしてよろしいですか？", "続行", "取消", 0, 0) = Windows.Forms.DialogResult.OK Then

            ' Does nothing once the target is already reached, so cnt never passes giftPresentNum
            ' here.
            If giftPresentNum - cnt > 0 Then

                cnt += 1

                ' E.g. giftPresentNum = 3 and cnt = 1: cnt becomes 2 and the label asks for 1
                ' more. Another press makes cnt 3, the remainder hits 0 and the form closes.
                If giftPresentNum - cnt > 0 Then

                    SetLabel2Text("あと" & (giftPresentNum - cnt) & "個の景品を渡してください。")

                Else
                    ' This close leaves okFlag at 0, so ShowForm returns -1 and does not copy
                    ' dbItem back.
                    Close()
                End If

            End If

        End If

    End Sub
    ''' <summary>
    ''' As with every Set* helper below, a call from a non-UI thread is re-run on the control's own
    ''' thread through Invoke. The else branch then does the real work.
    ''' </summary>
    Private Sub SetInputTextBoxSelectFocus()

        If InputTextBox.InvokeRequired Then
            InputTextBox.Invoke(New MethodInvoker(AddressOf SetInputTextBoxSelectFocus))

        Else
            InputTextBox.Select()

            InputTextBox.Focus()
        End If

    End Sub
    Private Sub SetInputTextBoxSelectAll()

        If InputTextBox.InvokeRequired Then
            InputTextBox.Invoke(New MethodInvoker(AddressOf SetInputTextBoxSelectAll))

        Else
            InputTextBox.SelectAll()
        End If

    End Sub
    Private Sub SetInputTextBoxClear()

        If InputTextBox.InvokeRequired Then
            InputTextBox.Invoke(New MethodInvoker(AddressOf SetInputTextBoxClear))

        Else
            InputTextBox.Value = ""
        End If

    End Sub
    Private Delegate Sub SetInputTextBoxTextInvoker(ByVal text As String)
    Private Sub SetInputTextBoxText(ByVal text As String)

        If InputTextBox.InvokeRequired Then
            InputTextBox.Invoke(New SetInputTextBoxTextInvoker(AddressOf SetInputTextBoxText), text)
        Else
            InputTextBox.Value = text
        End If

    End Sub
    Private Delegate Sub SetLabel1TextInvoker(ByVal text As String)
    Private Sub SetLabel1Text(ByVal text As String)

        If Label1.InvokeRequired Then
            Label1.Invoke(New SetLabel1TextInvoker(AddressOf SetLabel1Text), text)
        Else
            Label1.Text = text
        End If

    End Sub
    Private Delegate Sub SetLabel2TextInvoker(ByVal text As String)
    Private Sub SetLabel2Text(ByVal text As String)

        If Label2.InvokeRequired Then
            Label2.Invoke(New SetLabel2TextInvoker(AddressOf SetLabel2Text), text)
        Else
            Label2.Text = text
        End If

    End Sub
    Private Delegate Sub SetCheckBox1CheckedInvoker(ByVal val As Boolean)
    Private Sub SetCheckBox1Checked(ByVal val As Boolean)

        If CheckBox1.InvokeRequired Then
            CheckBox1.Invoke(New SetCheckBox1CheckedInvoker(AddressOf SetCheckBox1Checked), val)
        Else
            CheckBox1.Checked = val
        End If

    End Sub
    Private Delegate Sub SetCheckBox1EnabledVisibleInvoker(ByVal val As Boolean)
    Private Sub SetCheckBox1EnabledVisible(ByVal val As Boolean)

        If CheckBox1.InvokeRequired Then
            CheckBox1.Invoke(New SetCheckBox1EnabledVisibleInvoker(AddressOf SetCheckBox1EnabledVisible), val)
        Else
            CheckBox1.Enabled = val
            CheckBox1.Visible = val
        End If

    End Sub
    Private Delegate Sub SetDecButtonLabelEnabledVisibleInvoker(ByVal val As Boolean)
    Private Sub SetDecButtonLabelEnabledVisible(ByVal val As Boolean)

        If DecButtonLabel.InvokeRequired Then
            DecButtonLabel.Invoke(New SetDecButtonLabelEnabledVisibleInvoker(AddressOf SetDecButtonLabelEnabledVisible), val)
        Else
            DecButtonLabel.Enabled = val
            DecButtonLabel.Visible = val
        End If

    End Sub
    Private Delegate Sub SetF2ButtonLabelEnabledVisibleInvoker(ByVal val As Boolean)
    Private Sub SetF2ButtonLabelEnabledVisible(ByVal val As Boolean)

        If F2ButtonLabel.InvokeRequired Then
            F2ButtonLabel.Invoke(New SetF2ButtonLabelEnabledVisibleInvoker(AddressOf SetF2ButtonLabelEnabledVisible), val)
        Else
            F2ButtonLabel.Enabled = val
            F2ButtonLabel.Visible = val
        End If

    End Sub
    Private Delegate Sub SetF3ButtonLabelEnabledVisibleInvoker(ByVal val As Boolean)
    Private Sub SetF3ButtonLabelEnabledVisible(ByVal val As Boolean)

        If F3ButtonLabel.InvokeRequired Then
            F3ButtonLabel.Invoke(New SetF3ButtonLabelEnabledVisibleInvoker(AddressOf SetF3ButtonLabelEnabledVisible), val)
        Else
            F3ButtonLabel.Enabled = val
            F3ButtonLabel.Visible = val
        End If

    End Sub
    Private Delegate Sub SetF4ButtonLabelEnabledVisibleInvoker(ByVal val As Boolean)
    Private Sub SetF4ButtonLabelEnabledVisible(ByVal val As Boolean)

        If F4ButtonLabel.InvokeRequired Then
            F4ButtonLabel.Invoke(New SetF4ButtonLabelEnabledVisibleInvoker(AddressOf SetF4ButtonLabelEnabledVisible), val)
        Else
            F4ButtonLabel.Enabled = val
            F4ButtonLabel.Visible = val
        End If

    End Sub
    Private Delegate Sub SetOKButtonLabelHeightInvoker(ByVal val As Integer)
    Private Sub SetOKButtonLabelHeight(ByVal val As Integer)

        If OKButtonLabel.InvokeRequired Then
            OKButtonLabel.Invoke(New SetOKButtonLabelHeightInvoker(AddressOf SetOKButtonLabelHeight), val)
        Else
            OKButtonLabel.Height = val
        End If

    End Sub
    Private Delegate Sub SetDecButtonLabelTopHeightInvoker(ByVal top As Integer, ByVal height As Integer)
    ''' <summary>
    ''' Height is set before Top. ShowForm reads both values back right away to place the next
    ''' button.
    ''' </summary>
    Private Sub SetDecButtonLabelTopHeight(ByVal top As Integer, ByVal height As Integer)

        If DecButtonLabel.InvokeRequired Then
            DecButtonLabel.Invoke(New SetDecButtonLabelTopHeightInvoker(AddressOf SetDecButtonLabelTopHeight), top, height)
        Else
            DecButtonLabel.Height = height
            DecButtonLabel.Top = top
        End If

    End Sub
    Private Delegate Sub SetCloseButtonLabelTopHeightInvoker(ByVal top As Integer, ByVal height As Integer)
    Private Sub SetCloseButtonLabelTopHeight(ByVal top As Integer, ByVal height As Integer)

        If CloseButtonLabel.InvokeRequired Then
            CloseButtonLabel.Invoke(New SetCloseButtonLabelTopHeightInvoker(AddressOf SetCloseButtonLabelTopHeight), top, height)
        Else
            CloseButtonLabel.Height = height
            CloseButtonLabel.Top = top
        End If

    End Sub
    Private Delegate Sub SetF2ButtonLabelTopHeightInvoker(ByVal top As Integer, ByVal height As Integer)
    Private Sub SetF2ButtonLabelTopHeight(ByVal top As Integer, ByVal height As Integer)

        If F2ButtonLabel.InvokeRequired Then
            F2ButtonLabel.Invoke(New SetF2ButtonLabelTopHeightInvoker(AddressOf SetF2ButtonLabelTopHeight), top, height)
        Else
            F2ButtonLabel.Height = height
            F2ButtonLabel.Top = top
        End If

    End Sub
    Private Delegate Sub SetF3ButtonLabelTopHeightInvoker(ByVal top As Integer, ByVal height As Integer)
    Private Sub SetF3ButtonLabelTopHeight(ByVal top As Integer, ByVal height As Integer)

        If F3ButtonLabel.InvokeRequired Then
            F3ButtonLabel.Invoke(New SetF3ButtonLabelTopHeightInvoker(AddressOf SetF3ButtonLabelTopHeight), top, height)
        Else
            F3ButtonLabel.Height = height
            F3ButtonLabel.Top = top
        End If

    End Sub
    Private Delegate Sub SetF4ButtonLabelTopHeightInvoker(ByVal top As Integer, ByVal height As Integer)
    Private Sub SetF4ButtonLabelTopHeight(ByVal top As Integer, ByVal height As Integer)

        If F4ButtonLabel.InvokeRequired Then
            F4ButtonLabel.Invoke(New SetF4ButtonLabelTopHeightInvoker(AddressOf SetF4ButtonLabelTopHeight), top, height)
        Else
            F4ButtonLabel.Height = height
            F4ButtonLabel.Top = top
        End If

    End Sub
    Private Delegate Sub SetTenKeyButtonLabel1EnabledVisibleInvoker(ByVal val As Boolean)
    Private Sub SetTenKeyButtonLabel1EnabledVisible(ByVal val As Boolean)

        If TenKeyButtonLabel1.InvokeRequired Then
            TenKeyButtonLabel1.Invoke(New SetTenKeyButtonLabel1EnabledVisibleInvoker(AddressOf SetTenKeyButtonLabel1EnabledVisible), val)
        Else
            TenKeyButtonLabel1.Enabled = val
            TenKeyButtonLabel1.Visible = val
        End If

    End Sub
    Private Delegate Sub SetClientSizeInvoker(ByVal size As Size)
    ''' <summary>
    ''' Re-sizes the form itself, so the check uses the form's own InvokeRequired rather than a
    ''' child control's.
    ''' </summary>
    Private Sub SetClientSize(ByVal size As Size)

        If Me.InvokeRequired Then
            Me.Invoke(New SetClientSizeInvoker(AddressOf SetClientSize), size)
        Else
            Me.ClientSize = size
        End If

    End Sub
    ''' <summary>
    ''' Thread-safe Close used by OKButton when the last hand-out is recorded.
    ''' </summary>
    Private Sub SetMeClose()

        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf SetMeClose))
        Else
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Records one hand-out row. Type 0 looks up the typed product number; any other type appends a
    ''' generic row with no product number. A counted row moves the counter on and may finish the
    ''' dialog.
    ''' </summary>
    Private Sub OKButton(ByVal type As Integer)

        MySound.PlayPi()

        Dim flag = False

        If type = 0 Then

            Dim plu As Double = 0

            ' Empty, non-numeric, zero or negative input is silently ignored: no row is added,
            ' nothing is counted and the text is not selected.
            If InputTextBox.Value IsNot Nothing AndAlso InputTextBox.Value.Length > 0 AndAlso Double.TryParse(InputTextBox.Value, plu) AndAlso plu > 0 Then
                'PLU情報を取得する
                Dim item As Integer = 0
                Dim dr As DataRow = Nothing
                Dim returnVal As String = Nothing
                ' Looks up the row by the number's string form and the store code. ret = 0 with a
                ' non-null DataRow means success, and returnVal is stored unchanged in column 9 of
                ' the row.
                Dim ret As Integer = DB.GetPriceRowGiftPresent(plu.ToString, storeCode, item, False, dr, returnVal)
                If ret = 0 AndAlso dr IsNot Nothing Then

                    'PLU番号
                    Dim GoodsCode As Double = 0
                    Dim GoodsName As String = ""
                    'PLU情報が取得できた場合

                    If dr("GoodsCode") IsNot DBNull.Value Then
                        Double.TryParse(dr("GoodsCode").ToString, GoodsCode)
                    End If
                    If dr("GoodsName") IsNot DBNull.Value Then
                        GoodsName = dr("GoodsName").ToString
                    End If

                    ' The confirmation shows the typed number and the looked-up name. A row is
                    ' only added if the user presses the continue button.
                    If MsgBoxForm.ShowBox(Me, "景品登録", "Ｐ Ｌ Ｕ：" & CStr(plu) & ControlChars.NewLine & "商品名：" & GoodsName & ControlChars.NewLine _
                                 & ControlChars.NewLine & "よろしいですか？", "続行", "取消", 0, 0) = Windows.Forms.DialogResult.OK Then

                        ' Clears the input so the next hand-out starts from an empty box.
                        SetInputTextBoxClear()

                        ' Grows the outer array by one row: a missing or empty array becomes a
                        ' single slot, otherwise it is copied one slot longer. For example, 2
                        ' existing rows become 3 with the new one at index 2.
                        If dbItem Is Nothing OrElse dbItem.Length = 0 Then
                            ReDim dbItem(0 To 0)
                        Else
                            ReDim Preserve dbItem(0 To dbItem.Length)
                        End If

                        ' Each row holds 29 columns (0 to 28). Columns not set below stay Nothing.
                        ReDim dbItem(dbItem.Length - 1)(0 To 28)

                        Dim sectionCode As Double = 0
                        Dim costPrice As Double = 0
                        Dim costPrice1 As Double = 0
                        Dim costPrice2 As Double = 0
                        Dim costPriceTaxConfig As Integer = 0

                        If dr("SectionCode") IsNot DBNull.Value Then
                            Double.TryParse(dr("SectionCode").ToString, sectionCode)
                        End If
                        If dr IsNot Nothing AndAlso dr("CostPrice") IsNot DBNull.Value Then
                            ' Both cost prices are rounded by MyRound.Round with the same
                            ' arguments before either one is chosen.
                            costPrice1 = MyRound.Round(CDbl(dr("CostPrice")), 5, -3)
                        End If
                        If dr IsNot Nothing AndAlso dr("CostPrice2") IsNot DBNull.Value Then
                            costPrice2 = MyRound.Round(CDbl(dr("CostPrice2")), 5, -3)
                        End If

                        ' The second cost price wins whenever it is non-zero. For example,
                        ' CostPrice = 120 and CostPrice2 = 0 gives 120, while CostPrice2 = 110
                        ' gives 110.
                        If costPrice2 <> 0 Then
                            costPrice = costPrice2
                        Else
                            costPrice = costPrice1
                        End If

                        ' A missing tax setting defaults to 1 on this path. The no-product-number
                        ' path writes 0 into the same column.
                        If dr IsNot Nothing AndAlso dr("CostPriceTaxConfig") IsNot DBNull.Value Then
                            costPriceTaxConfig = CInt(dr("CostPriceTaxConfig"))
                        Else
                            costPriceTaxConfig = 1
                        End If

                        dbItem(dbItem.Length - 1)(0) = GoodsCode.ToString
                        dbItem(dbItem.Length - 1)(1) = GoodsName.ToString
                        dbItem(dbItem.Length - 1)(2) = "0" '伝票枚数
                        ' An unchecked box gives "1" in column 3 and a checked box gives "-1". The
                        ' same rule is used on the no-product-number path.
                        If CheckBox1.Checked = False Then
                            dbItem(dbItem.Length - 1)(3) = "1" 'PLU操作行数
                        Else
                            dbItem(dbItem.Length - 1)(3) = "-1" 'PLU操作行数
                        End If
                        dbItem(dbItem.Length - 1)(4) = "0" 'PLU商品数
                        dbItem(dbItem.Length - 1)(5) = "0" 'PLU金額
                        dbItem(dbItem.Length - 1)(6) = "0" '内消費税額
                        dbItem(dbItem.Length - 1)(7) = "0" '外消費税額
                        dbItem(dbItem.Length - 1)(8) = sectionCode.ToString '部門コード
                        dbItem(dbItem.Length - 1)(9) = returnVal
                        dbItem(dbItem.Length - 1)(13) = "0" '返品時のみ消費税額
                        dbItem(dbItem.Length - 1)(14) = costPrice.ToString '原価
                        dbItem(dbItem.Length - 1)(23) = costPriceTaxConfig.ToString

                        flag = True

                    Else
                        ' Cancelling the confirmation selects the text so the user can retype it.
                        ' No row is added and nothing is counted.
                        SetInputTextBoxSelectAll()
                    End If

                Else
                    ' Lookup failure also selects the text for retyping and counts nothing.
                    SetInputTextBoxSelectAll()
                End If
            End If

        Else

            ' Any non-zero type takes this path. After the user confirms, it always adds a row and
            ' counts it.
            If MsgBoxForm.ShowBox(Me, "景品登録", "PLUなしでよろしいですか？", "続行", "取消", 0, 0) = Windows.Forms.DialogResult.OK Then

                ' The flag is set before the row is built. Nothing in between can cancel it.
                flag = True

                SetInputTextBoxClear()

                ' Same one-row growth as the lookup path, so both kinds of entry append to the
                ' same array in order.
                If dbItem Is Nothing OrElse dbItem.Length = 0 Then
                    ReDim dbItem(0 To 0)
                Else
                    ReDim Preserve dbItem(0 To dbItem.Length)
                End If

                ReDim dbItem(dbItem.Length - 1)(0 To 28)

                dbItem(dbItem.Length - 1)(0) = "0" 'PLU番号
                dbItem(dbItem.Length - 1)(1) = "景品" 'PLU名称
                dbItem(dbItem.Length - 1)(2) = "0" '伝票枚数
                If CheckBox1.Checked = False Then
                    dbItem(dbItem.Length - 1)(3) = "1" 'PLU操作行数
                Else
                    dbItem(dbItem.Length - 1)(3) = "-1" 'PLU操作行数
                End If
                dbItem(dbItem.Length - 1)(4) = "0" 'PLU商品数
                dbItem(dbItem.Length - 1)(5) = "0" 'PLU金額
                dbItem(dbItem.Length - 1)(6) = "0" '内消費税額
                dbItem(dbItem.Length - 1)(7) = "0" '外消費税額
                ' The generic row carries an empty department code and leaves column 13 as
                ' Nothing, unlike the lookup path, which writes "0" there.
                dbItem(dbItem.Length - 1)(8) = "" '部門コード
                dbItem(dbItem.Length - 1)(9) = "景品"
                dbItem(dbItem.Length - 1)(14) = "0" '原価
                dbItem(dbItem.Length - 1)(23) = "0"

            End If

        End If

        ' Only confirmed entries reach here. Ignored input, failed lookups and cancelled dialogs
        ' leave cnt unchanged.
        If flag = True Then

            cnt += 1

            ' E.g. giftPresentNum = 2: the first entry makes cnt 1 and the label asks for 1 more.
            ' The second makes cnt 2, the remainder becomes 0, and the dialog finishes. A target
            ' of 0 or less finishes after the first entry.
            If giftPresentNum - cnt > 0 Then

                SetLabel2Text("あと" & (giftPresentNum - cnt) & "個の景品を渡してください。")

            Else

                ' okFlag = 1 makes ShowForm return 0 and copy the appended rows back to the
                ' caller.
                okFlag = 1

                SetMeClose()

            End If

        End If

    End Sub
    ''' <summary>
    ''' Enter and Escape are marked handled so the text box does not process them itself. Only Enter
    ''' goes on to submit, and Escape is simply swallowed.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = ChrW(Keys.Enter) OrElse e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True

            If e.KeyChar = ChrW(Keys.Enter) Then
                InputBox_KeyPress(type)
            End If
        End If

    End Sub
    Private Sub InputBox_KeyPress(ByVal type As Integer)

        ' Only type 1 does anything; it runs the product-number lookup path of OKButton.
        If type = 1 Then '1:OK

            OKButton(0)

        End If

    End Sub
    ''' <summary>
    ''' Returns focus to the input box after the checkbox is toggled by mouse or F5, so the next
    ''' number can be typed straight away.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        SetInputTextBoxSelectFocus()

    End Sub
End Class
