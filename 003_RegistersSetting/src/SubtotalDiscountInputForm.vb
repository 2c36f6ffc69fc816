''' <summary>
''' Shows a modal dialog for entering a subtotal discount, either an amount or a rate, each with an
''' optional tax-excluded variant, and returns it by reference. ShowForm copies the caller's item
''' and type into shared fields, picks the matching radio button and blocks in ShowDialog. While the
''' dialog is open, the radio handlers keep discountType and the captions in step with the selected
''' button, and the Enter handler writes the price, quantity and tax setting. ShowForm copies the
''' shared values back to the caller only when ok was set.
''' </summary>
Public Class SubtotalDiscountInputForm

    Private Shared subtotalDiscount As Register.goodsItemStructure
    Private Shared discountType As Integer = 0  '0:値引　1:割引
    Private Shared ok As Integer = 0  'OK押下 0:未　1:済

    Public Shared Function ShowForm(ByRef subtotalDiscount As Register.goodsItemStructure, ByRef discountType As Integer, Optional ByVal touchKey As Boolean = False) As Integer
        Dim ret As Integer = 1
        ' The ok flag is shared and survives between calls, so it must be cleared here or an
        ' earlier OK would be reported again.
        ok = 0

        ' The parameters shadow the shared fields of the same name, so the class name is needed to
        ' reach the fields.
        SubtotalDiscountInputForm.subtotalDiscount = subtotalDiscount
        SubtotalDiscountInputForm.discountType = discountType

        With SubtotalDiscountInputForm
            .DigitTextBox1.Value = subtotalDiscount.goodsPrice.ToString
            .DigitTextBox1.Focus()
            ' This maps the type and tax setting to a button: type 0 with taxConfig 1 selects
            ' RadioButton3, type 1 with taxConfig 1 selects RadioButton4, and any other taxConfig
            ' selects the plain RadioButton1 or RadioButton2. Checking a button raises
            ' CheckedChanged, which sets discountType again from the button.
            If SubtotalDiscountInputForm.discountType = 0 Then
                If subtotalDiscount.taxConfig = 1 Then
                    .RadioButton3.Checked = True
                Else
                    .RadioButton1.Checked = True
                End If
            Else
                If subtotalDiscount.taxConfig = 1 Then
                    .RadioButton4.Checked = True
                Else
                    .RadioButton2.Checked = True
                End If

            End If

            If touchKey Then
                .ClientSize = New Size(623, 394)
                .TenKeyButtonLabel1.Visible = True
            Else
                .ClientSize = New Size(339, 133)
                .TenKeyButtonLabel1.Visible = False
            End If
            .ShowDialog()
        End With

        If ok = 1 Then
            ret = 0
            ' The structure is copied back only on OK, so a cancel returns 1 and leaves both
            ' by-reference arguments unchanged.
            subtotalDiscount = SubtotalDiscountInputForm.subtotalDiscount
            discountType = SubtotalDiscountInputForm.discountType
        End If

        Return ret

    End Function

    'OK
    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter
        ' An empty entry records a zero price with quantity 0. Any other entry records the typed
        ' number with quantity 1.
        If DigitTextBox1.Value = "" Then
            subtotalDiscount.goodsPrice = 0
            subtotalDiscount.goodsQuantity = 0
        Else
            subtotalDiscount.goodsPrice = CLng(DigitTextBox1.Value)
            subtotalDiscount.goodsQuantity = 1
        End If

        ' The two tax-excluded buttons store taxConfig 1 and the plain ones store 2. This means a
        ' taxConfig other than 1 or 2 passed in comes back as 2.
        If RadioButton3.Checked OrElse RadioButton4.Checked Then
            subtotalDiscount.taxConfig = 1
        Else
            subtotalDiscount.taxConfig = 2
        End If

        ok = 1
        Me.Close()

    End Sub

    'キャンセル
    Private Sub DigitTextBox1_PressEscape() Handles DigitTextBox1.PressEscape
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns focus to the number box after a click, so that Enter and Escape still reach its
    ''' handlers.
    ''' </summary>
    Private Sub RadioButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click, RadioButton2.Click, RadioButton3.Click, RadioButton4.Click
        DigitTextBox1.Focus()
    End Sub

    '選択切替でテキスト変更
    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged
        ' This runs for both the button that was cleared and the one that was set. It reads the
        ' current state, so the selected button always wins. That button drops its "(F6)" hint and
        ' turns bold, and the unit becomes yen for an amount or percent for a rate.
        If RadioButton1.Checked Then
            Label2.Text = "円"
            discountType = 0
            RadioButton1.Text = "値引"
            RadioButton1.Font = New Font(RadioButton1.Font, FontStyle.Bold)
            RadioButton2.Text = "割引 (F6)"
            RadioButton2.Font = New Font(RadioButton2.Font, FontStyle.Regular)
            RadioButton3.Text = "税抜値引 (F6)"
            RadioButton3.Font = New Font(RadioButton3.Font, FontStyle.Regular)
            RadioButton4.Text = "税抜割引 (F6)"
            RadioButton4.Font = New Font(RadioButton4.Font, FontStyle.Regular)
            Label1.Text = "値引額"

        ElseIf RadioButton2.Checked Then
            Label2.Text = "％"
            discountType = 1
            RadioButton1.Text = "値引 (F6)"
            RadioButton1.Font = New Font(RadioButton1.Font, FontStyle.Regular)
            RadioButton2.Text = "割引"
            RadioButton2.Font = New Font(RadioButton2.Font, FontStyle.Bold)
            RadioButton3.Text = "税抜値引 (F6)"
            RadioButton3.Font = New Font(RadioButton3.Font, FontStyle.Regular)
            RadioButton4.Text = "税抜割引 (F6)"
            RadioButton4.Font = New Font(RadioButton4.Font, FontStyle.Regular)
            Label1.Text = "割引率"

        ElseIf RadioButton3.Checked Then
            Label2.Text = "円"
            discountType = 0
            RadioButton1.Text = "値引 (F6)"
            RadioButton1.Font = New Font(RadioButton1.Font, FontStyle.Regular)
            RadioButton2.Text = "割引 (F6)"
            RadioButton2.Font = New Font(RadioButton2.Font, FontStyle.Regular)
            RadioButton3.Text = "税抜値引"
            RadioButton3.Font = New Font(RadioButton3.Font, FontStyle.Bold)
            RadioButton4.Text = "税抜割引 (F6)"
            RadioButton4.Font = New Font(RadioButton4.Font, FontStyle.Regular)
            Label1.Text = "税抜値引額"

        ElseIf RadioButton4.Checked Then
            Label2.Text = "％"
            discountType = 1
            RadioButton1.Text = "値引 (F6)"
            RadioButton1.Font = New Font(RadioButton1.Font, FontStyle.Regular)
            RadioButton2.Text = "割引 (F6)"
            RadioButton2.Font = New Font(RadioButton2.Font, FontStyle.Regular)
            RadioButton3.Text = "税抜値引 (F6)"
            RadioButton3.Font = New Font(RadioButton3.Font, FontStyle.Regular)
            RadioButton4.Text = "税抜割引"
            RadioButton4.Font = New Font(RadioButton4.Font, FontStyle.Bold)
            Label1.Text = "割引率"
        End If

    End Sub

    'F6で切り替え
    Private Sub Form_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ScreenControl.SetNonTouchTime(0)
        ' F6 cycles RadioButton1 → 2 → 3 → 4 → 1. Each change raises CheckedChanged, which updates
        ' the captions and discountType.
        If e.KeyCode = Keys.F6 Then
            If RadioButton1.Checked Then
                RadioButton2.Checked = True
            ElseIf RadioButton2.Checked Then
                RadioButton3.Checked = True
            ElseIf RadioButton3.Checked Then
                RadioButton4.Checked = True
            Else
                RadioButton1.Checked = True
            End If
        End If
        ScreenControl.SetNonTouchTime(0)
    End Sub

End Class
