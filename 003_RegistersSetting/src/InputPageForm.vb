''' <summary>
''' Prompts for an integer using one shared dialog instance that is reused on every call. ShowForm
''' copies the caller's value and range into shared fields, fills the title, prompt and range hint,
''' and shows the dialog modally. After the dialog closes, it writes the shared value back through
''' the ByRef parameter only if Enter set the OK flag. It returns 0 when Enter confirmed the dialog
''' and 1 when it was closed any other way. The Up and Down keys and the two button labels step the
''' displayed text by one, stopping at max or min.
''' </summary>
Public NotInheritable Class InputPageForm
    Inherits BaseSmallForm2

    Private Shared _instance As InputPageForm = New InputPageForm
    ''' <summary>
    ''' Reset to 0 by each ShowForm and set to 1 only by the Enter handler, so any other close
    ''' leaves the caller's value untouched.
    ''' </summary>
    Private Shared okFlag As Integer = 0

    Private Shared val As Integer = 0
    Private Shared min As Integer = 0
    Private Shared max As Integer = 0

    Private Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Public Shared Function ShowForm(ByVal parent As Form, ByRef val As Integer, ByVal min As Integer, ByVal max As Integer, ByVal titleText As String, ByVal labelText As String) As Integer
        Dim result As Integer = 1
        okFlag = 0

        InputPageForm.val = val
        InputPageForm.min = min
        InputPageForm.max = max

        Dim inst As InputPageForm = _instance
        inst.Text = titleText
        inst.Label1.Text = labelText
        inst.InputTextBox.Value = val.ToString()
        inst.InputTextBox.Select()
        If min < max Then
            ' The hint appears only for a real range, e.g. min 1 and max 99 show "1～99"; equal or
            ' reversed bounds leave it blank.
            inst.Label2.Text = CStr(min) & "～" & CStr(max)
        Else
            inst.Label2.Text = ""
        End If
        inst.ShowDialog(parent)
        ' Clears only the local reference; _instance keeps the form for the next call.
        inst = Nothing

        If okFlag = 1 Then
            result = 0
            val = InputPageForm.val
        End If

        Return result
    End Function

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Up Then
            IncVal()
        ElseIf e.KeyCode = Keys.Down Then
            DecVal()
        End If
    End Sub

    Protected Overrides Sub EscapeKeyPress()
        Me.Close()
    End Sub

    Private Sub InputTextBox_PressEnter() Handles InputTextBox.PressEnter
        ' Empty text commits 0.
        If Me.InputTextBox.Value = "" Then
            val = 0
        Else
            val = CInt(Me.InputTextBox.Value)
        End If
        okFlag = 1
        Me.Close()
    End Sub

    Private Sub InputTextBox_PressEscape() Handles InputTextBox.PressEscape
        Me.Close()
    End Sub

    Private Sub ButtonLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel1.Click
        IncVal()
    End Sub

    Private Sub ButtonLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel2.Click
        DecVal()
    End Sub

    Private Sub IncVal()
        Dim newVal As Double = 0

        ' If the text does not parse, TryParse leaves newVal at 0, so stepping starts from zero.
        Double.TryParse(InputTextBox.Value, newVal)
        ' Stepping up needs a real, nonzero max, e.g. with min 0 and max 10, a value of 3 becomes
        ' 4 but 10 stays 10.
        If max > min AndAlso max <> 0 AndAlso max <> newVal Then
            newVal += 1
        End If
        Me.InputTextBox.Value = newVal.ToString()
    End Sub

    Private Sub DecVal()
        Dim newVal As Double = 0

        Double.TryParse(InputTextBox.Value, newVal)
        ' Steps down only when min < max and the value is not already min.
        If min < max AndAlso min <> newVal Then
            newVal -= 1
        End If
        Me.InputTextBox.Value = newVal.ToString()

    End Sub

End Class
