' Lets the user pick how many decimal places prices use, with one shared dialog that is reused on
' every call. ShowForm preselects the list entry for the current Config setting and then shows the
' dialog modally. F1, Enter and ButtonLabel1 all go through OKButton, which writes the selected
' index to Config only when it differs from the stored value. F12, Escape and the close label
' simply close the dialog. ShowForm returns 0 only when the setting was written, and 1 otherwise.
Partial Public Class PriceDecimalPointFigureForm
    Inherits BaseSmallForm2

    Private Shared _instance As PriceDecimalPointFigureForm = New PriceDecimalPointFigureForm
    ''' <summary>
    ''' Reset by ShowForm and set only when OKButton saves a changed value.
    ''' </summary>
    Private Shared okFlag As Integer = 0

    Private Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Public Shared Function ShowForm(ByVal parent As Form) As Integer
        Dim result As Integer = 1
        okFlag = 0
        Dim inst As PriceDecimalPointFigureForm = _instance

        ' The stored count maps to the list index, with anything from 3 up selecting index 3, e.g.
        ' 5 selects index 3.
        If Config.GetDecimalPointFigures() >= 3 Then
            inst.FigureBox.SelectedIndex = 3
        ElseIf Config.GetDecimalPointFigures() = 2 Then
            inst.FigureBox.SelectedIndex = 2
        ElseIf Config.GetDecimalPointFigures() = 1 Then
            inst.FigureBox.SelectedIndex = 1
        Else
            inst.FigureBox.SelectedIndex = 0
        End If
        inst.FigureBox.Select()
        inst.ShowDialog(parent)
        ' Clears only the local reference; _instance keeps the form for reuse.
        inst = Nothing

        If okFlag = 1 Then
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

    Private Sub FigureBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FigureBox.KeyPress
        InputBox_KeyPress(1, e)
    End Sub

    Private Overloads Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Marking Enter and Escape as handled stops the combo box from processing them itself;
        ' Enter confirms and Escape closes.
        If e.KeyChar = ControlChars.Cr OrElse e.KeyChar = ChrW(27) Then
            e.Handled = True
            If e.KeyChar = ControlChars.Cr Then
                InputBox_KeyPress(type)
            Else
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only type 1 is passed, from FigureBox, and it confirms.
    ''' </summary>
    Private Overloads Sub InputBox_KeyPress(ByVal type As Integer)
        If type = 1 Then
            OKButton()
        End If
    End Sub

    Private Sub OKButton()
        ' The list index is compared directly with the stored count, so confirming an unchanged
        ' selection saves nothing and ShowForm returns 1.
        If Me.FigureBox.SelectedIndex <> Config.GetDecimalPointFigures() Then
            Config.SetDecimalPointFigures(Me.FigureBox.SelectedIndex)
            okFlag = 1
        End If
        Me.Close()
    End Sub

    Private Sub ButtonLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel1.Click
        OKButton()
    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Me.Close()
    End Sub
End Class
