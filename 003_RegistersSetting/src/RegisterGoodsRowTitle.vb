' A user control that draws the column-title row of a goods register, made of eight labels. Each
' label's text and alignment is exposed as a designer property, and one property sets the fore
' colour of all eight. A click on the control or on any label raises the single RowTitleClick
' event, and mouse moves over the labels are passed on to the control's own mouse-move handling.
' The constructor records the width not taken by Label3. The Resize handler then stretches Label3
' by that amount and lines up Labels 4 to 8 after it.
Option Strict On
Option Explicit On

Imports System.ComponentModel

Public Class RegisterGoodsRowTitle

    ''' <summary>
    ''' Stays False until the constructor has computed _baseWidth, so Resize events raised while
    ''' InitializeComponent sizes the control are ignored instead of laying out with a width of 0.
    ''' </summary>
    Private _initializedComponentFlag As Boolean
    ''' <summary>
    ''' Width of everything except Label3. For example, a 600-wide control with a 300-wide Label3
    ''' gives 300, and resizing to 700 makes Label3 400 wide.
    ''' </summary>
    Private _baseWidth As Integer = 0

    Public Event RowTitleClick As RowTitleClickEventHandler

    ''' <summary>
    ''' DefaultValue only tells the designer which value needs no serializing; the text shown comes
    ''' from whatever InitializeComponent or a caller assigns to Label1.
    ''' </summary>
    <DefaultValue("番号")> _
    Public Property RowNumberText() As String
        Get
            Return Label1.Text
        End Get

        Set(ByVal Value As String)
            Label1.Text = Value
        End Set

    End Property

    <DefaultValue(ContentAlignment.TopLeft)> _
    Public Property RowNumberTextAlign() As ContentAlignment
        Get
            Return Label1.TextAlign
        End Get

        Set(ByVal Value As ContentAlignment)
            Label1.TextAlign = Value
        End Set

    End Property

    <DefaultValue("属")> _
    Public Property AttributeText() As String
        Get
            Return Label2.Text
        End Get

        Set(ByVal Value As String)
            Label2.Text = Value
        End Set

    End Property

    <DefaultValue(ContentAlignment.TopLeft)> _
    Public Property AttributeTextAlign() As ContentAlignment
        Get
            Return Label2.TextAlign
        End Get

        Set(ByVal Value As ContentAlignment)
            Label2.TextAlign = Value
        End Set

    End Property

    <DefaultValue("商品名")> _
    Public Property GoodsNameText() As String
        Get
            Return Label3.Text
        End Get

        Set(ByVal Value As String)
            Label3.Text = Value
        End Set

    End Property

    <DefaultValue(ContentAlignment.TopCenter)> _
    Public Property GoodsNameTextAlign() As ContentAlignment
        Get
            Return Label3.TextAlign
        End Get

        Set(ByVal Value As ContentAlignment)
            Label3.TextAlign = Value
        End Set

    End Property

    <DefaultValue("単価")> _
    Public Property GoodsPriceText() As String
        Get
            Return Label4.Text
        End Get

        Set(ByVal Value As String)
            Label4.Text = Value
        End Set

    End Property

    <DefaultValue(ContentAlignment.TopCenter)> _
    Public Property GoodsPriceTextAlign() As ContentAlignment
        Get
            Return Label4.TextAlign
        End Get

        Set(ByVal Value As ContentAlignment)
            Label4.TextAlign = Value
        End Set

    End Property


    <DefaultValue("値引")> _
    Public Property DiscountAmountText() As String
        Get
            Return Label5.Text
        End Get

        Set(ByVal Value As String)
            Label5.Text = Value
        End Set

    End Property

    <DefaultValue(ContentAlignment.TopCenter)> _
    Public Property DiscountAmountTextAlign() As ContentAlignment
        Get
            Return Label5.TextAlign
        End Get

        Set(ByVal Value As ContentAlignment)
            Label5.TextAlign = Value
        End Set

    End Property

    <DefaultValue("個数")> _
    Public Property GoodsQuantityText() As String
        Get
            Return Label6.Text
        End Get

        Set(ByVal Value As String)
            Label6.Text = Value
        End Set

    End Property

    <DefaultValue(ContentAlignment.TopCenter)> _
    Public Property GoodsQuantityTextAlign() As ContentAlignment
        Get
            Return Label6.TextAlign
        End Get

        Set(ByVal Value As ContentAlignment)
            Label6.TextAlign = Value
        End Set

    End Property

    <DefaultValue("金額")> _
    Public Property AmountText() As String
        Get
            Return Label7.Text
        End Get

        Set(ByVal Value As String)
            Label7.Text = Value
        End Set

    End Property

    <DefaultValue(ContentAlignment.TopCenter)> _
    Public Property AmountTextAlign() As ContentAlignment
        Get
            Return Label7.TextAlign
        End Get

        Set(ByVal Value As ContentAlignment)
            Label7.TextAlign = Value
        End Set

    End Property


    <DefaultValue("税")> _
    Public Property TaxText() As String
        Get
            Return Label8.Text
        End Get

        Set(ByVal Value As String)
            Label8.Text = Value
        End Set

    End Property

    <DefaultValue(ContentAlignment.TopLeft)> _
    Public Property TaxTextAlign() As ContentAlignment
        Get
            Return Label8.TextAlign
        End Get

        Set(ByVal Value As ContentAlignment)
            Label8.TextAlign = Value
        End Set

    End Property

    ''' <summary>
    ''' The getter reads Label1 alone and treats it as representative, because the setter writes the
    ''' same colour to all eight labels.
    ''' </summary>
    <DefaultValue(0)> _
    <RefreshProperties(RefreshProperties.Repaint)> _
    Public Property RowForeColor() As Color
        Get
            Return Label1.ForeColor
        End Get

        Set(ByVal Value As Color)
            Label1.ForeColor = Value
            Label2.ForeColor = Value
            Label3.ForeColor = Value
            Label4.ForeColor = Value
            Label5.ForeColor = Value
            Label6.ForeColor = Value
            Label7.ForeColor = Value
            Label8.ForeColor = Value
        End Set

    End Property

    Public Sub New()
        InitializeComponent()

        ' InitializeComponent()呼び出しの後で初期化を追加します。

        ' コントロールの横幅の基点を求める
        Me._baseWidth = Me.Width - Me.Label3.Width
        Me._initializedComponentFlag = True

        Dim ctl As Control
        ' Only the labels present after InitializeComponent get the forwarding handler; controls
        ' added later do not forward their mouse moves.
        For Each ctl In Controls
            AddHandler ctl.MouseMove, AddressOf Controls_MouseMove
        Next

    End Sub

    Private Sub RegisterGoodsRowTitle_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim baseCtrl As Control
        If Me._initializedComponentFlag = True Then
            baseCtrl = CType(sender, Control)
            ' Label3 takes up the whole change in width, while the other labels keep their
            ' designer widths and only move.
            Me.Label3.Width = baseCtrl.Width - Me._baseWidth
            ' Each label is placed 3 pixels past the right edge of the one before, reading the
            ' Left just assigned, so this order must be kept. For example, Label3 at Left 80 with
            ' Width 400 puts Label4 at 483.
            Me.Label4.Left = Me.Label3.Left + Me.Label3.Width + 3
            Me.Label5.Left = Me.Label4.Left + Me.Label4.Width + 3
            Me.Label6.Left = Me.Label5.Left + Me.Label5.Width + 3
            Me.Label7.Left = Me.Label6.Left + Me.Label6.Width + 3
            Me.Label8.Left = Me.Label7.Left + Me.Label7.Width + 3
        End If
    End Sub

    ''' <summary>
    ''' The event is raised with Me as sender and empty EventArgs whichever label was clicked, so
    ''' handlers cannot tell which column was hit.
    ''' </summary>
    Private Sub Row_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click, Label1.Click, Label2.Click, Label3.Click, Label4.Click, Label5.Click, Label6.Click, Label7.Click, Label8.Click
        RaiseEvent RowTitleClick(Me, New System.EventArgs())
    End Sub

    Private Sub Controls_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The event args are passed through unchanged, so their coordinates are relative to the
        ' child label, not to this control.
        Me.OnMouseMove(e)
    End Sub

    ''' <summary>
    ''' Its signature is the same as the standard EventHandler: a sender plus EventArgs.
    ''' </summary>
    Public Delegate Sub RowTitleClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

End Class
