Imports System.ComponentModel

''' <summary>
''' Label of the register screens: the text on its own back colour, an optional frame of the
''' control's BackColor around it, and blinking text.
''' </summary>
Public Class MyLabel1
    Inherits Label

    Private _textBackColor As Color = Color.White
    Private _frame As Boolean = False
    ''' <summary>
    ''' False during the hidden half of a blink, and OnPaint then skips the text. The Blink setter
    ''' puts it back to True.
    ''' </summary>
    Private _blinkOn As Boolean = True
    ''' <summary>
    ''' Each 500 ms tick flips _blinkOn, so blinking text shows for half a second, then hides for
    ''' half a second: a full cycle of one second.
    ''' </summary>
    Private WithEvents BlinkTimer As New Timer With {.Interval = 500}
    Private ToolTip1 As New ToolTip

    <DefaultValue("")> _
    Public Property LText() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            Me.Text = Value
        End Set
    End Property

    Public Property TextForeColor() As Color
        Get
            Return Me.ForeColor
        End Get
        Set(ByVal Value As Color)
            Me.ForeColor = Value
        End Set
    End Property

    Public Property TextBackColor() As Color
        Get
            Return _textBackColor
        End Get
        Set(ByVal Value As Color)
            _textBackColor = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' True leaves a 3-dot border of BackColor around the text area.
    ''' </summary>
    <DefaultValue(False)> _
    Public Property Frame() As Boolean
        Get
            Return _frame
        End Get
        Set(ByVal Value As Boolean)
            _frame = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' True shows and hides the text every half second.
    ''' </summary>
    <DefaultValue(False)> _
    Public Property Blink() As Boolean
        Get
            ' Whether the label blinks is the timer's Enabled flag. No separate field stores it.
            Return BlinkTimer.Enabled
        End Get
        Set(ByVal Value As Boolean)
            BlinkTimer.Enabled = Value
            ' Reset to True so that turning Blink off during a hidden phase leaves the text
            ' showing.
            _blinkOn = True
            Invalidate()
        End Set
    End Property

    <DefaultValue("")> _
    Public Property ToolTipText() As String
        Get
            Return ToolTip1.GetToolTip(Me)
        End Get
        Set(ByVal Value As String)
            ToolTip1.SetToolTip(Me, Value)
        End Set
    End Property

    Private Sub BlinkTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles BlinkTimer.Tick
        _blinkOn = Not _blinkOn
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim rect As Rectangle = Me.ClientRectangle
        If _frame Then
            ' Shrinks the text area by 3 on every side. For example, a 100×30 client area becomes
            ' 94×24 at (3, 3), and the strip outside it keeps the BackColor.
            rect.Inflate(-3, -3)
        End If
        Using brush As New SolidBrush(_textBackColor)
            e.Graphics.FillRectangle(brush, rect)
        End Using
        ' While hidden, the back colour above is still filled, so the label keeps its box and only
        ' the text disappears.
        If _blinkOn Then
            ' MyBase.OnPaint is not called, so this is the only text drawn. MiddleRight is the
            ' only TextAlign that aligns right; every other value draws left-aligned, always
            ' vertically centred.
            TextRenderer.DrawText(e.Graphics, Me.Text, Me.Font, rect, Me.ForeColor, _
                TextFormatFlags.VerticalCenter Or If(Me.TextAlign = ContentAlignment.MiddleRight, TextFormatFlags.Right, TextFormatFlags.Left))
        End If
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            BlinkTimer.Dispose()
            ToolTip1.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
