' Runs a modal dialog that looks up an outstanding slip by its number, shows the customer name and
' amount, asks for confirmation with the change due, posts the payment and opens the cash drawer.
' ShowForm is Shared and drives the form's default instance, so the slip number, amount, customer
' name and okFlag live in Shared fields that both ShowForm and the instance handlers read and
' write. Entry goes slip number, then amount, then amount received; Enter moves focus forward, or
' backward while Shift is held. Enter on the last box, the OK button or F1 all end in OKButton,
' and only a successful post sets okFlag, which ShowForm then turns into its return values.
Option Strict On

Public Class OutSlipInputForm

#Region "クラス変数"
    ''' <summary>
    ''' Set on KeyDown while Shift is held and cleared on KeyUp once Shift is released; while True,
    ''' Enter moves focus back one box instead of forward.
    ''' </summary>
    Protected shiftFlag As Boolean = False
#End Region

#Region "フォーム表示"
    ''' <summary>
    ''' フォーム表示
    ''' </summary>
    ''' <param name="slipCode">伝票コード</param>
    ''' <param name="amount">金額</param>
    ''' <param name="customerName">客先名</param>
    ''' <param name="touchKey">タッチキー表示フラグ</param>
    ''' <returns>0:OK,1:Cancel</returns>
    ''' <remarks></remarks>
    Private Shared slipCode As Double = 0R
    ''' <summary>
    ''' Written directly by Double.TryParse in both InputBox_KeyPress and OKButton, so a failed
    ''' parse leaves it 0.
    ''' </summary>
    Private Shared amount As Double = 0R
    Private Shared customerName As String = ""
    ''' <summary>
    ''' Becomes 1 only after PutOutSlipInput returns 0; any other way of closing leaves it 0, and
    ''' ShowForm reports Cancel.
    ''' </summary>
    Private Shared okFlag As Integer = 0
    Public Shared Function ShowForm(ByRef slipCode As Double, ByRef amount As Double, ByRef customerName As String, Optional ByVal touchKey As Boolean = False) As Integer
        Dim ret As Integer = 1

        ' Reset on every call so a success from an earlier showing cannot carry over.
        okFlag = 0
        OutSlipInputForm.slipCode = slipCode
        OutSlipInputForm.amount = amount
        OutSlipInputForm.customerName = customerName

        With OutSlipInputForm
            .DigitTextBox1.Value = slipCode.ToString
            .DigitTextBox2.Value = amount.ToString
            .DigitTextBox3.Value = ""
            '----- 客先名クリア -----
            .Label3.Text = ""
            .DigitTextBox1.Select()

            If touchKey = True Then
                ' The larger client size makes room for the ten-key pad, which is shown only in
                ' touch mode.
                .ClientSize = New System.Drawing.Size(794, 394)
                .TenKeyButtonLabel1.Visible = True
            Else
                .ClientSize = New System.Drawing.Size(498, 148)
                .TenKeyButtonLabel1.Visible = False
            End If

            ' Blocks until a handler calls Close; the Shared fields hold the dialog's result by
            ' then.
            .ShowDialog()

        End With

        If okFlag = 1 Then
            slipCode = OutSlipInputForm.slipCode
            amount = OutSlipInputForm.amount
            customerName = OutSlipInputForm.customerName
            ret = 0
        Else
            ' On cancel the caller's ByRef arguments are zeroed, not left at the values passed in.
            slipCode = 0R
            amount = 0R
            customerName = ""
            ret = 1
        End If

        Return ret

    End Function
#End Region

#Region "キーイベント処理"
    ''' <summary>
    ''' キーダウン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub Form_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles MyBase.KeyDown
        ScreenControl.SetNonTouchTime(0)

        If e.KeyCode = Keys.F1 Then
            ' F1:OK
            OKButton()

        ElseIf e.KeyCode = Keys.F12 Then
            ' F12:閉じる
            Me.Close()

        Else
            ' Shiftキー検出
            If e.Shift = True Then
                ' Only the flag is set here; the Enter handlers read it to choose direction.
                shiftFlag = True
            End If

        End If

        ScreenControl.SetNonTouchTime(0)

    End Sub

    ''' <summary>
    ''' キーアップ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles MyBase.KeyUp
        ScreenControl.SetNonTouchTime(0)

        If shiftFlag = True Then
            If e.Shift = False Then
                shiftFlag = False
            End If
        End If

        ScreenControl.SetNonTouchTime(0)

    End Sub

    ''' <summary>
    ''' ENTER(伝票番号)
    ''' </summary>
    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter
        ' For the slip box, Shift+Enter does nothing, since no box comes before it.
        InputBox_KeyPress(1)
    End Sub

    ''' <summary>
    ''' ENTER(金額)
    ''' </summary>
    Private Sub DigitTextBox2_PressEnter() Handles DigitTextBox2.PressEnter
        InputBox_KeyPress(2)
    End Sub

    ''' <summary>
    ''' ENTER(お預り金額)
    ''' </summary>
    Private Sub DigitTextBox3_PressEnter() Handles DigitTextBox3.PressEnter
        InputBox_KeyPress(3)
    End Sub

    ''' <summary>
    ''' ESC
    ''' </summary>
    Private Sub DigitTextBox_PressEscape() Handles DigitTextBox1.PressEscape, DigitTextBox2.PressEscape, DigitTextBox3.PressEscape
        Me.Close()
    End Sub

    ''' <summary>
    ''' ボタン(OK)
    ''' </summary>
    Private Sub OKButtonLabel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButtonLabel.Click
        OKButton()
    End Sub

    ''' <summary>
    ''' ボタン(閉じる)
    ''' </summary>
    Private Sub CloseButtonLabel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButtonLabel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' OK処理
    ''' </summary>
    Private Sub OKButton()
        Dim receive As Double = 0.0

        ' Proceeds only if a lookup succeeded and Label3 still shows that name plus the
        ' two-character " 様" suffix. For name "ABC", Label3 is "ABC 様" (length 5) and Substring(0,
        ' 3) gives back "ABC". Length > 1 keeps the Substring length from going negative.
        If Not (OutSlipInputForm.slipCode > 0R AndAlso _
            OutSlipInputForm.customerName IsNot Nothing AndAlso OutSlipInputForm.customerName.Length > 0 AndAlso _
            Me.Label3.Text IsNot Nothing AndAlso Me.Label3.Text.Length > 1 AndAlso _
            OutSlipInputForm.customerName = Me.Label3.Text.Substring(0, Me.Label3.Text.Length - 2)) Then

            Return
        End If

        ' An empty, unparsable or zero amount stops here without posting or closing.
        If DigitTextBox2.Value = "" OrElse _
            Double.TryParse(DigitTextBox2.Value, amount) = False OrElse _
            amount = 0R Then

            OutSlipInputForm.amount = 0R
        Else

            If DigitTextBox3.Value = "" OrElse _
               Double.TryParse(DigitTextBox3.Value, receive) = False OrElse _
               receive = 0R Then

                ' With no received amount, receive equals the amount, so the change shown is 0.
                ' With amount 1200 and receive 2000, the box shows 800.
                receive = OutSlipInputForm.amount
            End If

            ' Posting goes ahead only when ShowBox returns 1.
            If 1 = MsgBoxForm.ShowBox(Me, "入金", "お釣り" & (receive - amount).ToString("#,0") & "円" & vbCrLf & vbCrLf _
                & "入金処理が続行されます。" _
                , "了解", "取消", 0, 0) Then

                ' Only a return of 0 from PutOutSlipInput counts as success; otherwise the dialog
                ' stays open and okFlag stays 0.
                If 0 = SendComOutStore.PutOutSlipInput(CInt(Config.GetStoreNo()), OutSlipInputForm.slipCode, False, OutSlipInputForm.amount) Then

                    Dim errMsg As String = Nothing
                    Dim ret As Integer

                    ' Set before the drawer opens, so a drawer failure still leaves the payment
                    ' reported as done.
                    okFlag = 1

                    ret = OposIF.OpenCashDrawer(errMsg)

                    ' Return values 0 and 1 are both accepted silently; any other value shows the
                    ' text passed back in errMsg.
                    If ret <> 1 AndAlso ret <> 0 Then
                        MsgBoxForm.ShowBox(Me, "ドロワーエラー", errMsg, "了解", 1, 0)
                    End If

                    MsgBoxForm.ShowBox(Me, "入金", "伝票入金処理しました。" & vbCrLf & "続けて、レジ操作を行ってください。", "了解", 0, 0)

                    Me.Close()
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Enter,Esc
    ''' </summary>
    ''' <param name="type"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Handles Enter (vbCr) and Escape from a raw KeyPress. Handled = True stops the default
        ' processing of these two keys.
        If e.KeyChar = CChar(vbCr) OrElse e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True

            If e.KeyChar = CChar(vbCr) Then
                InputBox_KeyPress(type)
            Else
                ' Escキー
                Me.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter,Esc
    ''' </summary>
    ''' <param name="type"></param>
    ''' <remarks></remarks>
    Private Sub InputBox_KeyPress(ByVal type As Integer)

        '伝票番号入力
        If type = 1 Then

            ' Shift+Tab処理
            If Not shiftFlag Then

                ' Any failure resets all three Shared values: an empty box, an unparsable or
                ' non-positive number, or a nonzero result from GetOutSlipInput. This keeps stale
                ' data from a previous lookup out of OKButton's check.
                If DigitTextBox1.Value = "" OrElse _
                    Double.TryParse(DigitTextBox1.Value, slipCode) = False OrElse _
                    slipCode <= 0R OrElse _
                    SendComOutStore.GetOutSlipInput(CInt(Config.GetStoreNo()), slipCode, False, amount, customerName) <> 0 Then

                    slipCode = 0R
                    amount = 0R
                    customerName = ""
                End If

                ' slipCode is still positive only after a successful lookup.
                If slipCode > 0R Then
                    Label3.Text = customerName & " 様"
                    DigitTextBox2.Value = amount.ToString()

                Else
                    Label3.Text = ""
                    DigitTextBox2.Value = ""
                End If

                DigitTextBox2.Focus()
                DigitTextBox2.Select()

            End If

            '金額入力
        ElseIf type = 2 Then

            ' Shift+Tab処理
            If Not shiftFlag Then
                DigitTextBox3.Focus()
                DigitTextBox3.Select()

            Else
                DigitTextBox1.Focus()
                DigitTextBox1.Select()
            End If

        ElseIf type = 3 Then

            ' Shift+Tab処理
            If Not shiftFlag Then
                ' Enter on the received-amount box submits the form, the same as the OK button.
                OKButton()

            Else
                DigitTextBox2.Focus()
                DigitTextBox2.Select()
            End If

        End If

    End Sub
#End Region

End Class
