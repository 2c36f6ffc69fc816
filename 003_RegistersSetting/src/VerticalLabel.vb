' A user control that draws VerticalText top to bottom in black, starting at the point (TextX,
' TextY), in a fixed Gothic font sized by TextFontSize. Each property setter stores its value and
' invalidates the control. The Paint handler then redraws through SetText, so every change and
' every repaint shows the current text.
Partial Public Class VerticalLabel
    Inherits UserControl

    Public Sub New()
        Me.InitializeComponent()
    End Sub

#Region "プロパティ VerticalText"

    ''' <summary>
    ''' The field default equals the DefaultValue attribute, so the designer omits an unchanged
    ''' value.
    ''' </summary>
    Private _text As String = "Text"
    '文字列プロパティ
    <System.ComponentModel.DefaultValue("Text")> _
    Public Property VerticalText() As String
        Get
            Return Me._text
        End Get
        Set(ByVal value As String)
            Me._text = value
            Me.Invalidate()
        End Set
    End Property

#End Region

#Region "プロパティ TextFontSize"
    Private _textFontSize As Single = 18.0F
    <System.ComponentModel.DefaultValue(18)> _
    Public Property TextFontSize() As Single
        Get
            Return _textFontSize
        End Get
        Set(ByVal value As Single)
            _textFontSize = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "プロパティ TextX"
    Private _textX As Single = 0.0F
    <System.ComponentModel.DefaultValue(0)> _
    Public Property TextX() As Single
        Get
            Return _textX
        End Get
        Set(ByVal value As Single)
            _textX = value
            Me.Invalidate()
        End Set
    End Property
#End Region

#Region "プロパティ TextY"
    Private _textY As Single = 0.0F
    <System.ComponentModel.DefaultValue(0)> _
    Public Property TextY() As Single
        Get
            Return _textY
        End Get
        Set(ByVal value As Single)
            _textY = value
            Me.Invalidate()
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Draws _text in black at (_textX, _textY) with a new Graphics each time. Every property
    ''' setter invalidates the control so a change shows at once, and Paint calls it so the text
    ''' returns after a repaint.
    ''' </summary>
    Private Sub SetText()
        'Graphicsオブジェクトの作成
        Using g As Graphics = Me.CreateGraphics()
            'Fontオブジェクトの作成
            Using f As New Font("ＭＳ ゴシック", _textFontSize)

                'StringFormatオブジェクトの作成
                Using sf As New StringFormat()
                    ' DirectionVertical stacks characters downward in a column whose top-left is
                    ' the given x and y.
                    sf.FormatFlags = StringFormatFlags.DirectionVertical
                    '文字を描く
                    g.DrawString(_text, f, System.Drawing.Brushes.Black, _textX, _textY, sf)
                End Using

                'リソースを解放する
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Runs after each invalidation; SetText draws on its own CreateGraphics surface rather than
    ''' e.Graphics.
    ''' </summary>
    Private Sub VerticalLabel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        SetText()
    End Sub
End Class
