''' <summary>
''' A modal dialog that builds an in-store PLU code from a prefix and an item code. ShowForm resets
''' the shared fields, fills the two input boxes, computes a first code with MakePlu and shows the
''' one shared instance. The caller gets 0 and the code only after a confirmed close with a positive
''' code, otherwise 1. Enter moves focus through the prefix box, item box, radio buttons and result
''' box, or back when shiftFlag is set. The radio buttons choose 7- or 12-digit padding of the
''' prefix and trigger recalculation.
''' </summary>
Public NotInheritable Class MakeInStorePLUForm
    Inherits BaseSmallForm2


    ''' <summary>
    ''' Created once and reused by every ShowForm call, so controls keep their state between calls
    ''' except the values ShowForm overwrites.
    ''' </summary>
    Private Shared _instance As New MakeInStorePLUForm()
    ''' <summary>
    ''' Set to 1 only by a confirming close with a positive pluCode; ShowForm reads it after
    ''' ShowDialog returns.
    ''' </summary>
    Private Shared okFlag As Integer = 0
    Private Shared preCode As Double = 0
    Private Shared itemCode As Double = 0
    Private Shared pluCode As Double = 0

    Private Sub New()
        MyBase.New()

        Me.InitializeComponent()

    End Sub

    ''' <summary>
    ''' On confirmation, returns 0 and writes the code through the ByRef pluCode; otherwise returns
    ''' 1 and leaves the caller's variable untouched.
    ''' </summary>
    Public Shared Function ShowForm(ByVal parent As Form, ByVal preCode As Double, ByVal itemCode As Double, ByRef pluCode As Double) As Integer
        Dim result As Integer = 1

        okFlag = 0

        MakeInStorePLUForm.preCode = preCode
        MakeInStorePLUForm.itemCode = itemCode
        ' Cleared so that a code from an earlier call cannot be confirmed before MakePlu
        ' recalculates it.
        MakeInStorePLUForm.pluCode = 0

        With _instance
            .DigitTextBox1.Value = preCode.ToString
            .DigitTextBox2.Value = itemCode.ToString

            .DigitTextBox1.Select()
            .DigitTextBox1.Focus()

            ' Runs before the dialog opens so the result box already shows a code; if either input
            ' is not positive, pluCode stays 0 and confirming does nothing.
            .MakePlu()

            .ShowDialog(parent)
        End With

        If okFlag = 1 Then
            pluCode = MakeInStorePLUForm.pluCode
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

    Private Sub OKButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButtonLabel.Click
        OKButton()
    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' While no positive code exists, OK is ignored and the dialog stays open.
    ''' </summary>
    Private Sub OKButton()
        If pluCode > 0 Then
            okFlag = 1
            Me.Close()
        End If
    End Sub

    Private Sub InputBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Shift AndAlso e.KeyCode = Keys.Up Then
        ElseIf e.Shift AndAlso e.KeyCode = Keys.Down Then
        Else
        End If
    End Sub

    'インストアコードの入力終了
    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter
        InputBox_KeyPress(1)
    End Sub
    Private Sub DigitTextBox2_PressEnter() Handles DigitTextBox2.PressEnter
        InputBox_KeyPress(2)
    End Sub

    'ラジオボタンのキー入力
    Private Sub RadioButton_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress, RadioButton2.KeyPress
        InputBox_KeyPress(3, e)
    End Sub

    'PLUコードの入力終了
    Private Sub DigitTextBox3_PressEnter() Handles DigitTextBox3.PressEnter
        InputBox_KeyPress(4)
    End Sub

    ''' <summary>
    ''' Escape is swallowed with no action; Enter and Tab are consumed and advance focus the same
    ''' way a PressEnter does.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Enter) OrElse e.KeyChar = Chr(Keys.Escape) OrElse e.KeyChar = Chr(Keys.Tab) Then
            e.Handled = True
            If e.KeyChar = Chr(Keys.Enter) OrElse e.KeyChar = Chr(Keys.Tab) Then
                InputBox_KeyPress(type)
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' type names the source control: 1 prefix box, 2 item box, 3 radio buttons, 4 result box.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)
        If type = 1 Then
            If Not shiftFlag Then
                DigitTextBox2.Focus()
                DigitTextBox2.Select()
            End If
        ElseIf type = 2 Then
            If Not shiftFlag Then
                If RadioButton2.Checked Then
                    RadioButton2.Focus()
                    RadioButton2.Select()
                Else
                    RadioButton1.Focus()
                    RadioButton1.Select()
                End If
            Else
                DigitTextBox1.Focus()
                DigitTextBox1.Select()
            End If
        ElseIf type = 3 Then
            If Not shiftFlag Then
                DigitTextBox3.Focus()
                DigitTextBox3.Select()
                ' Recalculates on leaving the radio buttons, so edits made in the first two boxes
                ' reach the result.
                MakePlu()
            Else
                DigitTextBox2.Focus()
                DigitTextBox2.Select()
            End If
        ElseIf type = 4 Then
            If Not shiftFlag Then
                If pluCode > 0 Then
                    okFlag = 1
                    Me.Close()
                End If
            Else
                If RadioButton2.Checked Then
                    RadioButton2.Focus()
                    RadioButton2.Select()
                Else
                    RadioButton1.Focus()
                    RadioButton1.Select()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A box that does not parse leaves its part at 0, which skips the calculation and keeps the
    ''' previous pluCode and result text.
    ''' </summary>
    Public Sub MakePlu()
        Dim part1 As Double = 0

        Double.TryParse(DigitTextBox1.Value, part1)
        Dim part2 As Double = 0
        Double.TryParse(DigitTextBox2.Value, part2)

        If part1 > 0 AndAlso part2 > 0 Then
            If RadioButton2.Checked Then
                ' Prefix 21 becomes "210000000", cut to "2100000"; with item 123 the sum 2100123
                ' goes to MakeJanCD.
                Double.TryParse((part1 & "0000000").Substring(0, 7), part1)
                pluCode = MyPlu.MakeJanCD(part1 + part2)
            Else
                ' When RadioButton2 is not checked, RadioButton1 is forced on, which may raise
                ' CheckedChanged and call MakePlu again.
                RadioButton1.Checked = True
                ' Prefix 21 becomes 210000000000; with item 123 the sum is 210000000123.
                Double.TryParse((part1 & "000000000000").Substring(0, 12), part1)
                pluCode = MyPlu.MakeJanCD(part1 + part2)
            End If
            DigitTextBox3.Value = pluCode.ToString
        Else
        End If
    End Sub

    ''' <summary>
    ''' Switching options changes both buttons, so MakePlu runs once per button, and both runs give
    ''' the same result.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged, RadioButton1.CheckedChanged
        MakePlu()
    End Sub
End Class
