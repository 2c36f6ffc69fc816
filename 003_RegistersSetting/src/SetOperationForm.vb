''' <summary>
''' 全体変更の演算設定ダイアログ（キャンペーン、価格変更、会員価格の各マスタから呼ばれる）
''' </summary>
Partial Public Class SetOperationForm
    Inherits BaseSmallForm2

    ''' <summary>
    ''' One shared instance serves every call, as closing a dialog hides it rather than disposing it.
    ''' </summary>
    Private Shared _instance As SetOperationForm = New SetOperationForm
    Private Shared okFlag As Integer = 0

    Private Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Shows the values passed in and writes the chosen ones back only when 登録 confirms, then
    ''' returns 0; any other close returns 1 and leaves them as passed. operator1 is 1 add, 2
    ''' subtract, 3 multiply or 4 divide. round1 is 0 (or -1) none, 1 round down, 2 round half up
    ''' or 3 round up, which the callers turn into MyRound's 0, 5 and 9. figures1 is the digit
    ''' rounded to: 0 ones, 1 tens, 2 hundreds. taxConfig1 is -1 unchanged, 0 non-taxable, 1
    ''' exclusive or 2 inclusive; a caller that passes -2 has no tax setting, and the box is hidden.
    ''' </summary>
    Public Shared Function ShowForm(ByVal parent As Form, ByRef operator1 As Integer, ByRef operand1 As Double, ByRef round1 As Integer, ByRef figures1 As Integer, ByRef taxConfig1 As Integer) As Integer
        Dim result As Integer = 1
        okFlag = 0
        Dim inst As SetOperationForm = _instance

        inst.OperatorBox.SelectedIndex = CInt(IIf(operator1 >= 1 AndAlso operator1 <= 4, operator1 - 1, 0))
        inst.OperandBox.Value = operand1.ToString()
        inst.RoundBox.SelectedIndex = CInt(IIf(round1 >= 1 AndAlso round1 <= 3, round1, 0))
        inst.FigureBox.SelectedIndex = CInt(IIf(figures1 >= 0 AndAlso figures1 <= 2, figures1, 0))
        inst.TaxLabel.Visible = (taxConfig1 <> -2)
        inst.TaxBox.Visible = (taxConfig1 <> -2)
        inst.TaxBox.SelectedIndex = CInt(IIf(taxConfig1 >= 0 AndAlso taxConfig1 <= 2, taxConfig1 + 1, 0))
        inst.OperandBox.Select()
        inst.ShowDialog(parent)
        inst = Nothing

        If okFlag = 1 Then
            operator1 = _instance.OperatorBox.SelectedIndex + 1
            operand1 = 0
            Double.TryParse(_instance.OperandBox.Value, operand1)
            round1 = _instance.RoundBox.SelectedIndex
            figures1 = _instance.FigureBox.SelectedIndex
            If taxConfig1 <> -2 Then
                taxConfig1 = _instance.TaxBox.SelectedIndex - 1
            End If
            result = 0
        End If

        Return result
    End Function

    Protected Overrides Sub F1Button_Click()
        OKButton()
    End Sub

    Protected Overrides Sub F12Button_Click()
        Me.Close()
    End Sub

    Protected Overrides Sub EscapeKeyPress()
        Me.Close()
    End Sub

    Private Sub OperandBox_PressEnter() Handles OperandBox.PressEnter
        OKButton()
    End Sub

    Private Sub OperandBox_PressEscape() Handles OperandBox.PressEscape
        Me.Close()
    End Sub

    Private Sub OKButton()
        okFlag = 1
        Me.Close()
    End Sub

    Private Sub ButtonLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel1.Click
        OKButton()
    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Me.Close()
    End Sub
End Class
