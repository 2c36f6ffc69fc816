''' <summary>
''' Implements a cash-register screen that hands nearly all of its work to one private Register
''' instance, r. ShowForm passes the form and its labels, text box, panel and goods table to r
''' through ShowFormSub1, then the mode flags through ShowFormSub2. After that, key presses,
''' text-box edits, F1–F12 clicks and the member and gift labels are forwarded to r while holding
''' one shared lock. The Do* methods expose protected base-class helpers as public members.
''' SetSizeWith lays out the controls relative to the client area, and two setters hop onto the
''' table's UI thread when they are called from another thread.
''' </summary>
Public Class RegisterForm1
    Inherits BaseFButtonForm1

    ''' <summary>
    ''' Each form owns its own Register, created with the form; the Register learns about this form
    ''' only when ShowForm hands it over.
    ''' </summary>
    Private r As Register = New Register
    ''' <summary>
    ''' Shared, so the lock is per class rather than per form: handlers on two open RegisterForm1
    ''' windows wait for each other too.
    ''' </summary>
    Private Shared ReadOnly syncObject As Object = New Object

    ''' <summary>
    ''' The Do* members are plain public pass-throughs to protected base helpers, so any holder of a
    ''' form reference, such as r after ShowFormSub1, can call them.
    ''' </summary>
    Public Sub DoPutCloseNotify(Optional ByVal closeNotify As Boolean = True)
        PutCloseNotify(closeNotify)
    End Sub
    Public Sub DoSetInitial(Optional ByVal buttonEnabled As Boolean = True)
        SetInitial(buttonEnabled)
    End Sub
    Public Sub DoWriteStatusBar(ByVal text As String, ByVal textColor As System.Drawing.Color, ByVal index As Integer)
        WriteStatusBar(text, textColor, index)
    End Sub
    Public Function DoGetOnlyDigit(ByVal text As String) As String
        Return GetOnlyDigit(text)
    End Function
    Public Sub DoCloseForm()
        CloseForm()
    End Sub
    Public Sub DoPutTitleLabel(ByVal titleName As String)
        PutTitleLabel(titleName)
    End Sub
    Public Sub DoPutTitleColor(ByVal titleColor As System.Drawing.Color)
        PutTitleColor(titleColor)
    End Sub

    Public Sub DoPutF1Text(ByVal text As String)
        PutF1Text(text)
    End Sub
    Public Sub DoPutF2Text(ByVal text As String)
        PutF2Text(text)
    End Sub
    Public Sub DoPutF3Text(ByVal text As String)
        PutF3Text(text)
    End Sub
    Public Sub DoPutF4Text(ByVal text As String)
        PutF4Text(text)
    End Sub
    Public Sub DoPutF5Text(ByVal text As String)
        PutF5Text(text)
    End Sub
    Public Sub DoPutF6Text(ByVal text As String)
        PutF6Text(text)
    End Sub
    Public Sub DoPutF7Text(ByVal text As String)
        PutF7Text(text)
    End Sub
    Public Sub DoPutF8Text(ByVal text As String)
        PutF8Text(text)
    End Sub
    Public Sub DoPutF9Text(ByVal text As String)
        PutF9Text(text)
    End Sub
    Public Sub DoPutF10Text(ByVal text As String)
        PutF10Text(text)
    End Sub
    Public Sub DoPutF11Text(ByVal text As String)
        PutF11Text(text)
    End Sub
    Public Sub DoPutF12Text(ByVal text As String)
        PutF12Text(text)
    End Sub

    ''' <summary>
    ''' When called off the table's owning thread, Invoke runs this same method again on that thread
    ''' with the same colour and blocks until it finishes; that second call takes the Else branch
    ''' and sets the property.
    ''' </summary>
    Public Sub PutTableRowColor(ByVal c As Color)
        If Me.RegisterGoodsTable1.InvokeRequired Then
            Me.RegisterGoodsTable1.Invoke( _
              New PutTableRowColorInvoker(AddressOf PutTableRowColor), _
              c)
        Else
            Me.RegisterGoodsTable1.RowForeColor = c
        End If
    End Sub

    ''' <summary>
    ''' Same thread-marshalling pattern as PutTableRowColor, here for the third row-title text.
    ''' </summary>
    Public Sub PutTableRowTitle3(ByVal text As String)
        If Me.RegisterGoodsTable1.InvokeRequired Then
            Me.RegisterGoodsTable1.Invoke(
              New PutTableRowTitle3Invoker(AddressOf PutTableRowTitle3), text)
        Else
            Me.RegisterGoodsTable1.RowTitleLabel3 = text
        End If
    End Sub

    ''' <summary>
    ''' Order matters: ShowFormSub1 gives r the controls before ShowFormSub2 receives closeNotify
    ''' and trainingMode.
    ''' </summary>
    Public Sub ShowForm(ByVal parent As System.Windows.Forms.Form, Optional ByVal closeNotify As Boolean = True, Optional ByVal trainingMode As Boolean = False)
        r.ShowFormSub1(Me, TrainingLabel, ReceiptNumberLabel, PauseLabel, RegTimeLabel, MemberLabel1, MemberLabel2 _
            , TotalLabel, TotalSubLabel, TotalSubLabel2, TotalSubLabel3, TotalSubLabel4, TotalSubLabel5 _
            , ReceiptMoneyLabel, ChangeLabel, CaseLabel, NonReceiptLabel, InputTextBox, TouchCallLabel, ButtonLabelGiftPresent, SubTotalPanel, subTotalLabel1, subTotalLabel2, subTotalLabel3, subTotalLabel4, subTotalLabel5, subTotalLabel6, subTotalLabel7, RegisterGoodsTable1)
        r.ShowFormSub2(closeNotify, trainingMode)

        'フォームのサイズを決定する
        SubTotalPanel.Size = Me.RegisterGoodsTable1.Size
        ' The panel is matched to the table first, because PanelSizeChange is called after the
        ' size is copied; SetSizeWith repeats the same pair.
        r.PanelSizeChange()
    End Sub

    Protected Overrides Sub LoadInit()
        ' A nonzero result from LoadInitSub counts as failure, and the form closes itself during
        ' load.
        If (r.LoadInitSub() <> 0) Then
            Me.CloseForm()
            Return
        End If
    End Sub

    Protected Overrides Sub Unload()
        r.UnloadSub()
    End Sub

    Protected Overrides Sub Form_KeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Every r call made from an input event runs inside this lock, so only one can be inside r
        ' at a time.
        SyncLock syncObject
            r.Form_KeyDown(e)
        End SyncLock

    End Sub


    Private Sub InputTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles InputTextBox.KeyPress

        SyncLock syncObject
            r.InputTextBox_KeyPress(sender, e)
        End SyncLock

    End Sub

    ''' <summary>
    ''' Empty handler; activation triggers no work.
    ''' </summary>
    Private Sub Form_Activated(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.Activated
    End Sub

    Private Sub InputTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InputTextBox.TextChanged

        SyncLock syncObject
            r.InputTextBox_TextChanged(sender, e)
        End SyncLock

    End Sub

    Protected Overrides Sub SetButtonText()
        r.SetButtonText()
    End Sub

    ''' <summary>
    ''' Positions are pixel offsets from the client size, e.g. width 1024 puts ReceiptNumberLabel's
    ''' right edge 12 px from the border, PauseLabel 147 px to its left and RegTimeLabel 130 px to
    ''' its right.
    ''' </summary>
    Protected Overrides Sub SetSizeWith(ByVal form As System.Windows.Forms.Control)

        Dim cs As Size = form.ClientSize
        ReceiptNumberLabel.Left = cs.Width - 12 - ReceiptNumberLabel.Width
        PauseLabel.Left = ReceiptNumberLabel.Left - 147
        RegTimeLabel.Left = ReceiptNumberLabel.Left + 130

        RegisterGoodsTable1.Width = cs.Width - 24
        ' The table gets what remains after the base free height, two 3 px gaps, 88 px (&H58) for
        ' the totals block and the text box, e.g. 768 - (100 + 6 + 88 + 30) = 544.
        RegisterGoodsTable1.Height = cs.Height - (GetFreeHeight() + 3 + 3 + &H58 + Me.InputTextBox.Height)
        'リストをレジ用にサイズ変更するメソッドを呼ぶ
        SubTotalPanel.Size = Me.RegisterGoodsTable1.Size
        ' Panel size follows the new table size before the Register adjusts the panel.
        r.PanelSizeChange()

        ' Total and receipt-money values share the left edge width - 323 (701 at width 1024), with
        ' name labels 87 px to their left and sub labels 6 px past their right edge.
        TotalLabel.Left = cs.Width - 24 - 299
        TotalLabel.Top = Me.RegisterGoodsTable1.Top + Me.RegisterGoodsTable1.Height + 3
        TotalNameLabel.Left = TotalLabel.Left - 87
        TotalNameLabel.Top = TotalLabel.Top + 1
        TotalSubLabel.Left = TotalLabel.Left + TotalLabel.Width + 6
        TotalSubLabel.Top = TotalLabel.Top + 7
        Me.CaseLabel.Left = Me.TotalNameLabel.Left - 73
        Me.CaseLabel.Top = Me.TotalLabel.Top + 8

        ReceiptMoneyLabel.Left = cs.Width - 24 - 299
        ReceiptMoneyLabel.Top = TotalLabel.Top + TotalLabel.Height + 3
        ReceiptMoneyNameLabel.Left = ReceiptMoneyLabel.Left - 87
        ReceiptMoneyNameLabel.Top = ReceiptMoneyLabel.Top + 1
        TotalSubLabel2.Left = TotalLabel.Left + TotalLabel.Width + 6
        TotalSubLabel2.Top = ReceiptMoneyLabel.Top + 7
        Me.NonReceiptLabel.Left = ReceiptMoneyNameLabel.Left - 115
        Me.NonReceiptLabel.Top = ReceiptMoneyNameLabel.Top + 8

        ' The change value starts 32 px further left (width - 355) than the two rows above it.
        ChangeLabel.Left = cs.Width - 24 - 331
        ChangeLabel.Top = ReceiptMoneyLabel.Top + ReceiptMoneyLabel.Height + 3
        ChangeNameLabel.Left = ChangeLabel.Left - 87
        ChangeNameLabel.Top = ChangeLabel.Top + 1
        TotalSubLabel3.Left = ChangeLabel.Left + ChangeLabel.Width + 6
        TotalSubLabel3.Top = ChangeLabel.Top + 7
        ' TotalSubLabel5 and TotalSubLabel4 sit 39 px below the change row, aligned under the
        ' change-name and receipt-money columns.
        TotalSubLabel5.Left = ChangeNameLabel.Left
        TotalSubLabel5.Top = ChangeLabel.Top + 39
        TotalSubLabel4.Left = ReceiptMoneyLabel.Left
        TotalSubLabel4.Top = ChangeLabel.Top + 39

        Me.ButtonLabelGiftPresent.Top = Me.TotalLabel.Top
        Me.ButtonLabelGiftPresent.Left = Me.CaseLabel.Left - 150
        Me.MemberButtonLabel.Top = Me.TotalLabel.Top
        Me.MemberLabel1.Top = Me.ReceiptMoneyLabel.Top
        Me.MemberLabel2.Top = Me.MemberButtonLabel.Top
        Me.TouchCallLabel.Left = Me.TotalSubLabel3.Left + 28
        Me.TouchCallLabel.Top = Me.TotalSubLabel3.Top + 29
        'レジ登録に使用するテキストボックス
        Me.InputTextBox.Top = _
            Me.RegisterGoodsTable1.Top + Me.RegisterGoodsTable1.Height + 88
        ' Leaves 470 px (24 + 446) of client width free beside the text box.
        Me.InputTextBox.Width = cs.Width - 24 - 446
    End Sub

    ''' <summary>
    ''' Only the table, the three total rows and the text box are toggled; member, case, sub-total
    ''' and touch labels keep their visibility.
    ''' </summary>
    Protected Overrides Sub SetVisibleWith(ByVal flag As Boolean)
        RegisterGoodsTable1.Visible = flag
        TotalLabel.Visible = flag
        TotalNameLabel.Visible = flag
        ReceiptMoneyLabel.Visible = flag
        ReceiptMoneyNameLabel.Visible = flag
        ChangeLabel.Visible = flag
        ChangeNameLabel.Visible = flag
        InputTextBox.Visible = flag
    End Sub

    ''' <summary>
    ''' Each F-key handler forwards to the matching Register routine under the shared lock, so key,
    ''' text and button events cannot interleave inside r.
    ''' </summary>
    Protected Overrides Sub F1Button_Click()
        SyncLock syncObject
            r.F1_OpeMode()
        End SyncLock
    End Sub

    Protected Overrides Sub F2Button_Click()
        SyncLock syncObject
            r.F2_Amount()
        End SyncLock
    End Sub

    Protected Overrides Sub F3Button_Click()
        SyncLock syncObject
            r.F3_ManualInput()
        End SyncLock
    End Sub

    Protected Overrides Sub F4Button_Click()
        SyncLock syncObject
            r.F4_Modify()
        End SyncLock
    End Sub

    Protected Overrides Sub F5Button_Click()
        SyncLock syncObject
            r.F5_Clear()
        End SyncLock
    End Sub

    Protected Overrides Sub F6Button_Click()
        SyncLock syncObject
            r.F6_Discount()
        End SyncLock
    End Sub

    Protected Overrides Sub F7Button_Click()
        SyncLock syncObject
            r.F7_TicketCard()
        End SyncLock
    End Sub

    Protected Overrides Sub F8Button_Click()
        SyncLock syncObject
            r.F8_BottleReturn()
        End SyncLock
    End Sub

    Protected Overrides Sub F9Button_Click()
        SyncLock syncObject
            r.F9_SubTotal()
        End SyncLock
    End Sub

    Protected Overrides Sub F10Button_Click()
        SyncLock syncObject
            r.F10_Check()
        End SyncLock
    End Sub

    Protected Overrides Sub F11Button_Click()
        SyncLock syncObject
            r.F11_Reprint()
        End SyncLock
    End Sub

    Protected Overrides Sub F12Button_Click()
        SyncLock syncObject
            r.F12_PauseClearClose()
        End SyncLock
    End Sub

    Private Sub MemberButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MemberButtonLabel.Click
        SyncLock syncObject
            r.MemberButtonLabelClick()
        End SyncLock
    End Sub


    ''' <summary>
    ''' The only forwarding handler without the lock; it calls POSMenuForm directly and does not
    ''' touch r.
    ''' </summary>
    Private Sub TouchCallLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TouchCallLabel.Click
        POSMenuForm.ShowTouchForm()
    End Sub

    Private Sub ButtonLabelGiftPresent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabelGiftPresent.Click
        SyncLock syncObject
            r.ButtonLabelGiftPresentClick()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Delegate types for the Invoke calls above; each signature matches its setter so the setter
    ''' can be re-invoked with the same argument.
    ''' </summary>
    Private Delegate Sub PutTableRowColorInvoker(ByVal c As System.Drawing.Color)
    Private Delegate Sub PutTableRowTitle3Invoker(ByVal text As String)
End Class
