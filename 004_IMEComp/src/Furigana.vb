''' <summary>
''' Reports the reading of the text entered in a TextBox through Converted, for the kana name
''' beside it. Where no IME reports a reading (Mono has none), the reading is the entered text
''' itself: each character typed into the box.
''' </summary>
Public Class Furigana
    Private WithEvents _textBox As TextBox

    Public Event Converted(ByVal sender As Object, ByVal e As ConvertedEventArgs)

    Public Sub New(ByVal textBox As TextBox)
        _textBox = textBox
    End Sub

    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles _textBox.KeyPress
        If Not Char.IsControl(e.KeyChar) Then
            RaiseEvent Converted(Me, New ConvertedEventArgs(e.KeyChar, e.KeyChar))
        End If
    End Sub
End Class
