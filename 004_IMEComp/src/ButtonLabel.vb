' A user control that looks like a button. It overlays a main text label and a shortcut-key label
' over the whole client area, with Label1 to Label4 set along the four edges as a border. Most
' properties pass through to those labels. The ButtonType setter lays out and colours the labels,
' so the colour setters store their value and then assign ButtonType to itself to apply it. Radio
' state is kept as bit flags, and mouse enter and leave on the labels turn on a highlight through
' ButtonColor only while the control is not marked as a radio button.
Imports System.ComponentModel

Public Class ButtonLabel

    Public Sub New()

        '
        ' Windows フォーム デザイナ サポートに必要です。
        '
        InitializeComponent()

        ' Control_Resize checks this flag, so resize events raised while InitializeComponent sets
        ' sizes are ignored until the labels exist.
        _initializedComponentFlag = True
        ' Passing components adds the tooltip to the designer container, so it is disposed along
        ' with the control's other components.
        ToolTip1 = New ToolTip(components)
        ToolTip1.IsBalloon = True

    End Sub

    Private _initializedComponentFlag As Boolean

    ''' <summary>ButtonTypeの値</summary>
    Public Enum BUTTON_TYPE
        White = 1
    End Enum
    Public Enum EnmButtonType
        FlatStyle = 3
    End Enum
    ''' <summary>ButtonBorderStyleの値</summary>
    Public Enum BORDER_STYLE
        NONE = 0
        SOLID = 1
    End Enum
    Public Enum ButtonBorderStyles
        Raised = 0
        Sunken = 1
    End Enum


    <DefaultValue("Text")> _
    Public Property LText() As String
        Get
            Return TextLabel.Text
        End Get
        Set(ByVal Value As String)
            TextLabel.Text = Value
        End Set
    End Property

    <DefaultValue(18)> _
    Public Property LTextFontSize() As Single
        Get
            Return TextLabel.Font.Size
        End Get
        Set(ByVal Value As Single)

            ' Font cannot be changed in place, so a new Font is built from the current family and
            ' style with the new size.
            TextLabel.Font = New Font(TextLabel.Font.FontFamily, Value, TextLabel.Font.Style)
        End Set
    End Property
    <DefaultValue("shortcut key")> _
    Public Property RText() As String
        Get
            Return ShortcutKeyLabel.Text
        End Get
        Set(ByVal Value As String)
            ShortcutKeyLabel.Text = Value
        End Set
    End Property
    Private _buttonType As Integer = 1 '' 0: default 1:normal, 2:main button, 3:Key
    <DefaultValue(1)> _
    Public Property ButtonType() As Integer '' 0: default 1:normal, 2:main button, 3:Key
        Get
            Return _buttonType
        End Get
        Set(ByVal Value As Integer)
            ' Any value other than 2 or 3, including 0, takes the last branch and is stored as 1.
            ' For example, setting 0 reads back as 1 with a WhiteSmoke background.
            If Value = 2 Then
                TextLabel.TextAlign = ContentAlignment.MiddleLeft
                TextLabel.Location = New Point(0, 0)
                ShortcutKeyLabel.TextAlign = ContentAlignment.MiddleRight
                ShortcutKeyLabel.Location = New Point(0, 0)
                ShortcutKeyLabel.Font = New Font(TextLabel.Font.FontFamily, 16, TextLabel.Font.Style)
                Me.BackColor = Color.Lavender
                ' Types 1 and 2 overwrite _backColor with their fixed colour. This means a
                ' ButtonBackColor value survives only while the type is 3.
                _backColor = Me.BackColor.ToArgb
            ElseIf Value = 3 Then
                TextLabel.TextAlign = ContentAlignment.MiddleCenter
                TextLabel.Location = New Point(0, 1)
                ShortcutKeyLabel.Location = New Point(0, 0)
                ShortcutKeyLabel.TextAlign = ContentAlignment.BottomRight
                ShortcutKeyLabel.Font = New Font(TextLabel.Font.FontFamily, 8, TextLabel.Font.Style)
                ' Nothing for an Integer is 0, so a stored ARGB of 0 falls back to Lavender.
                If _backColor = Nothing Then
                    Me.BackColor = Color.Lavender
                Else
                    Me.BackColor = Color.FromArgb(_backColor)
                End If
            Else
                ' Restores the alignment saved by LTextAlign, because type 2 and type 3 overwrite
                ' TextLabel.TextAlign.
                TextLabel.TextAlign = _lTextAlign
                TextLabel.Location = New Point(0, 0)
                ShortcutKeyLabel.TextAlign = ContentAlignment.MiddleRight
                ShortcutKeyLabel.Location = New Point(0, 1)
                ShortcutKeyLabel.Font = New Font(TextLabel.Font.FontFamily, 16, TextLabel.Font.Style)
                Me.BackColor = Color.WhiteSmoke
                _backColor = Me.BackColor.ToArgb
                Value = 1
            End If

            _buttonType = Value

            ' Every branch ends by reapplying the text colour. This is why TextForeColor takes
            ' effect through the ButtonType assignment.
            TextLabel.ForeColor = Color.FromArgb(_textForeColor)
            ShortcutKeyLabel.ForeColor = Color.FromArgb(_textForeColor)
        End Set
    End Property

    '' indicate whether radio button or not
    '' 0 : no radio button, 1 : is radio button, 2: is radio button and on
    Private _radioButton As Integer = 0
    <DefaultValue(False)> _
    Public Property RadioButton() As Boolean
        Get
            ' True for any nonzero value, so state 2 on its own also reads as True.
            Return IIf(_radioButton > 0, True, False)
        End Get
        Set(ByVal Value As Boolean)
            ' Tests bit 1 and then flips only that bit with Xor, leaving bit 2 unchanged. For
            ' example, 3 set to False becomes 2.
            If Value = False Then
                If _radioButton And 1 Then
                    _radioButton = _radioButton Xor 1
                End If
            Else
                If (_radioButton And 1) = 0 Then
                    _radioButton = _radioButton Xor 1
                End If
            End If

        End Set
    End Property

    <DefaultValue(False)> _
    Public Property RadioButtonState() As Boolean
        Get
            ' Only bit 2 matters here. For example, state 3 and state 2 both read as True.
            Return IIf((_radioButton And 2) <> 0, True, False)
        End Get
        Set(ByVal Value As Boolean)
            If Value = False Then
                If _radioButton And 2 Then
                    _radioButton = _radioButton Xor 2
                End If
            Else
                If (_radioButton And 2) = 0 Then
                    _radioButton = _radioButton Xor 2
                End If
            End If
            ' Recolours at once. On gives the RoyalBlue highlight, and off restores the colours of
            ' the current type.
            ButtonColor(Value)

        End Set
    End Property

    ' border style, default is button type
    <DefaultValue(0)> _
    Public Property ButtonBorderStyle() As Integer ' 0: default 
        Get
            ' Reports 0 only while Label1 is Fixed3D, whatever value was last assigned.
            If Me.Label1.BorderStyle = BorderStyle.Fixed3D Then
                Return 0
            Else
                Return 1
            End If

        End Get
        Set(ByVal Value As Integer)
            ' Only type 3 reacts. Value 0 gives 3D top and left edges with _backColor behind them.
            ' Any nonzero value swaps the edge styles and uses LightSteelBlue. Other types ignore
            ' the assignment.
            If Value = 0 AndAlso _buttonType = 3 Then
                Me.Label1.BorderStyle = BorderStyle.Fixed3D
                Me.Label2.BorderStyle = BorderStyle.Fixed3D
                Me.Label3.BorderStyle = BorderStyle.FixedSingle
                Me.Label4.BorderStyle = BorderStyle.FixedSingle
                Me.BackColor = Color.FromArgb(_backColor)
            ElseIf Value <> 0 AndAlso _buttonType = 3 Then
                Me.Label1.BorderStyle = BorderStyle.FixedSingle
                Me.Label2.BorderStyle = BorderStyle.FixedSingle
                Me.Label3.BorderStyle = BorderStyle.Fixed3D
                Me.Label4.BorderStyle = BorderStyle.Fixed3D
                Me.BackColor = Color.LightSteelBlue
            End If

        End Set
    End Property

    Private _backColor As Integer = System.Drawing.Color.Lavender.ToArgb
    <DefaultValue(-1644806)> _
    Public Property ButtonBackColor() As Integer
        Get
            Return _backColor
        End Get
        Set(ByVal Value As Integer)
            ' 0 compares equal to Nothing, so 0 is replaced by the same value declared as
            ' DefaultValue.
            If Value = Nothing Then
                Value = -1644806
            End If
            _backColor = Value
            ' Reassigning the current type reruns the layout so that a type 3 control picks up the
            ' new colour.
            ButtonType = _buttonType
        End Set
    End Property

    Private _textForeColor As Integer = System.Drawing.Color.Black.ToArgb
    <DefaultValue(-16777216)> _
    Public Property TextForeColor() As Color
        Get
            Return Color.FromArgb(_textForeColor)
        End Get
        Set(ByVal Value As Color)

            ' Stored as ARGB so the ButtonType setter and ButtonColor can rebuild the Color.
            _textForeColor = Value.ToArgb
            ButtonType = _buttonType

        End Set
    End Property

    Private _textBackColor As Integer = System.Drawing.Color.White.ToArgb
    <DefaultValue(-1)> _
    Public Property TextBackColor() As Integer
        Get
            Return _textBackColor
        End Get
        Set(ByVal Value As Integer)
            If Value = Nothing Then
                Value = -1
            End If
            ' In ButtonColor this value becomes the text colour while the highlight is on, not a
            ' background.
            _textBackColor = Value
            ButtonType = _buttonType

        End Set
    End Property

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private _tooltipText As String = ""
    <DefaultValue("")> _
    Public Property ToolTipText() As String
        Get
            Return _tooltipText
        End Get
        Set(ByVal Value As String)
            _tooltipText = Value
            ' The tooltip is attached only to ShortcutKeyLabel, which is sized to the full client
            ' area.
            ToolTip1.SetToolTip(ShortcutKeyLabel, Value)
        End Set
    End Property
    ''' <summary>
    ''' Kept apart from TextLabel.TextAlign so the type 1 layout can put the chosen alignment back.
    ''' </summary>
    Private _lTextAlign As System.Drawing.ContentAlignment = ContentAlignment.MiddleLeft
    <RefreshProperties(RefreshProperties.Repaint), _
    DefaultValue(ContentAlignment.MiddleLeft)> _
    Public Property LTextAlign() As System.Drawing.ContentAlignment
        Get
            Return TextLabel.TextAlign
        End Get
        Set(ByVal Value As System.Drawing.ContentAlignment)
            _lTextAlign = Value
            TextLabel.TextAlign = Value
        End Set
    End Property

    Private Sub Control_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        If _initializedComponentFlag Then
            With CType(sender, Control).ClientSize

                ' Both labels cover the whole client area and overlap, so their alignments are
                ' what keep the two texts apart.
                TextLabel.Size = CType(sender, Control).ClientSize
                ShortcutKeyLabel.Size = CType(sender, Control).ClientSize

                Me.Label1.Height = .Height
                Me.Label2.Width = .Width
                ' Label3 is placed on the last row and Label4 on the last column. For example,
                ' with a 100x30 client area, Label3.Top is 29 and Label4.Left is 99, while Label1
                ' and Label2 span the left and top edges.
                Me.Label3.Top = .Height - 1
                Me.Label3.Width = .Width
                Me.Label4.Left = .Width - 1
                Me.Label4.Height = .Height
            End With
        End If
    End Sub
    Private Sub FButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextLabel.Click, ShortcutKeyLabel.Click

        ' Raises the control's own Click, so handlers attached to ButtonLabel run when either
        ' label is clicked.
        OnClick(e)


    End Sub

    Private Sub ButtonColor(ByVal colorOn As Boolean)
        If colorOn Then
            ' Both branches use RoyalBlue. The highlight uses _textBackColor for the text of both
            ' labels.
            If _buttonType = 1 Then
                Me.BackColor = Color.RoyalBlue
            Else
                Me.BackColor = Color.RoyalBlue
            End If
            TextLabel.ForeColor = Color.FromArgb(_textBackColor)
            ShortcutKeyLabel.ForeColor = Color.FromArgb(_textBackColor)
        Else
            If _buttonType = 1 Then
                Me.BackColor = Color.WhiteSmoke
            Else
                Me.BackColor = Color.Lavender
                ' For types other than 1, Lavender is set first and then the type's own colours
                ' are reapplied. Type 3 then takes _backColor.
                ButtonType = ButtonType
            End If
            TextLabel.ForeColor = Color.FromArgb(_textForeColor)
            ShortcutKeyLabel.ForeColor = Color.FromArgb(_textForeColor)
        End If
    End Sub

    Private Sub ButtonLabel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextLabel.MouseEnter, ShortcutKeyLabel.MouseEnter
        ' Hover highlighting happens only while _radioButton is 0. Any radio flag keeps the colour
        ' set by RadioButtonState.
        If _radioButton < 1 Then
            ButtonColor(True)
        End If
    End Sub

    Private Sub ButtonLabel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextLabel.MouseLeave, ShortcutKeyLabel.MouseLeave
        If _radioButton < 1 Then
            ButtonColor(False)
        End If
    End Sub

    Private Sub Controls_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextLabel.MouseMove, ShortcutKeyLabel.MouseMove
        ' Relays the label's MouseMove as the control's own, so code hosting the control sees
        ' movement over the child labels.
        OnMouseMove(e)
    End Sub
End Class
