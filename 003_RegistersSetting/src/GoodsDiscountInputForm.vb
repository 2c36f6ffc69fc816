''' <summary>
''' A modal dialog for entering a discount on one goods line, either a fixed amount (type 0) or a
''' percentage (type 1). ShowForm copies the caller's item and type into shared fields, fills the
''' default form instance and blocks on ShowDialog. The Enter handler parses the amount, recomputes
''' the net price and line amount on that shared copy, and sets ok. Only when ok is 1 are the edited
''' item and type written back to the caller's ByRef arguments, with 0 returned; otherwise 1 is
''' returned and the arguments are left untouched.
''' </summary>
Public Class GoodsDiscountInputForm
    Private Shared type As Int32 = 0
    Private Shared ok As Int32 = 0
    Private Shared order As Register.goodsItemStructure
    Private Shared sectionDR() As DataRow = Nothing
    Private Shared goodsDR() As DataRow = Nothing

    Public Shared Function ShowForm(ByRef order As Register.goodsItemStructure, ByRef type As Int32, Optional ByVal touchKey As Boolean = False) As Int32
        Dim ret As Int32 = 1

        ' Reset so that a commit from an earlier showing cannot make this call report success.
        ok = 0
        GoodsDiscountInputForm.order = order
        GoodsDiscountInputForm.type = type

        With My.Forms.GoodsDiscountInputForm
            .TextBox1.Text = order.goodsName
            ' Selecting the name box first and the amount box last leaves input focus on the
            ' amount.
            .TextBox1.Select()
            .DigitTextBox1.Value = order.discountAmount.ToString
            .DigitTextBox1.Select()

            If (type = 0) Then
                .RadioButton1.Checked = True
            Else
                .RadioButton2.Checked = True
            End If

            If touchKey Then
                .ClientSize = New System.Drawing.Size(864, 394)
                .TenKeyButtonLabel1.Visible = True
            Else
                .ClientSize = New System.Drawing.Size(580, 86)
                .TenKeyButtonLabel1.Visible = False
            End If

            .ShowDialog()
        End With

        If (ok = 1) Then
            ret = 0
            order = GoodsDiscountInputForm.order
            type = GoodsDiscountInputForm.type
        End If
        Return ret
    End Function

    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter
        If DigitTextBox1.Value = "" Then
            order.discountAmount = 0
        Else
            ' Thousands separators are accepted, e.g. "1,000" gives 1000; a value with a decimal
            ' point fails to parse and the dialog stays open without committing.
            If Not Long.TryParse(DigitTextBox1.Value, Globalization.NumberStyles.Integer Or Globalization.NumberStyles.AllowThousands, Globalization.NumberFormatInfo.CurrentInfo, order.discountAmount) Then
                DigitTextBox1.Select()
                Return
            End If
        End If

        ' The discount type comes from the radio choice at the moment Enter is pressed.
        order.discountType = GoodsDiscountInputForm.type

        ' The configured rounding setting maps to a mode for MyRound.Round: 1 gives 0, 9 gives 9,
        ' and anything else gives 5.
        Dim roundinMode As Int32 = 0
        Select Case Config.GetRegDiscountRounding
            Case 1
                roundinMode = 0
            Case 9
                roundinMode = 9
            Case Else
                roundinMode = 5
        End Select
        ' For example, with price 1000 and entry 100, type 0 gives net 900, while 15 with type 1
        ' gives 1000*15/100=150, so net 850; with quantity 3 the line amount becomes 2550.
        order.netGoodsPrice = order.goodsPrice - CType(IIf(GoodsDiscountInputForm.type = 0, order.discountAmount, MyRound.Round(order.goodsPrice * order.discountAmount / 100, roundinMode)), Long)
        order.goodsAmount = (order.netGoodsPrice * order.goodsQuantity)
        ok = 1
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing without setting ok makes ShowForm return 1 and discard any edits.
    ''' </summary>
    Private Sub DigitTextBox1_PressEscape() Handles DigitTextBox1.PressEscape
        Me.Close()
    End Sub

    Private Sub RadioButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        RadioButton2.Click, RadioButton1.Click
        DigitTextBox1.Focus()
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton2.CheckedChanged, RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            Label2.Text = "円"
            ' The "(F6)" hint is shown only on the option that is not selected.
            type = 0
            RadioButton1.Text = "値引"
            RadioButton1.Font = New System.Drawing.Font(RadioButton1.Font, System.Drawing.FontStyle.Bold)
            RadioButton2.Text = "割引" + " (F6)"
            RadioButton2.Font = New System.Drawing.Font(RadioButton2.Font, System.Drawing.FontStyle.Regular)
        ElseIf (RadioButton2.Checked) Then
            Label2.Text = "％"
            type = 1
            RadioButton1.Text = "値引" + " (F6)"
            RadioButton1.Font = New System.Drawing.Font(RadioButton1.Font, System.Drawing.FontStyle.Regular)
            RadioButton2.Text = "割引"
            RadioButton2.Font = New System.Drawing.Font(RadioButton2.Font, System.Drawing.FontStyle.Bold)
        End If
    End Sub

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ScreenControl.SetNonTouchTime(0)

        ' Toggling the check state fires CheckedChanged, which updates the type and the unit
        ' label.
        If (e.KeyCode = Keys.F6) Then
            If RadioButton1.Checked Then
                RadioButton2.Checked = True
            Else
                RadioButton1.Checked = True
            End If
        End If

        ScreenControl.SetNonTouchTime(0)
    End Sub

End Class
