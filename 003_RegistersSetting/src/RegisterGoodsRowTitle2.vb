Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Column header strip of RegisterGoodsTable2, laid out like RegisterGoodsRow2: thirteen labels,
''' Label1 to Label13, one per TextAlign property in column order.
''' </summary>
Public Class RegisterGoodsRowTitle2

    ''' <summary>
    ''' Set at the end of New, so Resize events fired inside InitializeComponent, before _labels and
    ''' _baseWidth are ready, do nothing.
    ''' </summary>
    Private _initializedComponentFlag As Boolean
    ''' <summary>Width of every column but the name column, fixed at construction.</summary>
    Private _baseWidth As Integer = 0
    ''' <summary>
    ''' Holds Label1 to Label13 in column order. The Resize loop places each entry after the
    ''' previous one.
    ''' </summary>
    Private _labels() As Label

    ''' <summary>
    ''' Raised with the header strip as sender, for a click on its background or on any of its
    ''' labels.
    ''' </summary>
    Public Event RowTitleClick As RowTitleClickEventHandler

    ''' <summary>
    ''' DefaultValue only tells the designer which value needs no serialising and what Reset
    ''' restores. The alignment in effect comes from InitializeComponent, and the same holds for
    ''' every TextAlign property below.
    ''' </summary>
    <DefaultValue(ContentAlignment.MiddleCenter)> _
    Public Property RowNumberTextAlign() As ContentAlignment
        Get
            Return Label1.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            Label1.TextAlign = Value
        End Set
    End Property

    ''' <summary>
    ''' Header of the column that RegisterGoodsRow2 always leaves blank.
    ''' </summary>
    <DefaultValue(ContentAlignment.MiddleCenter)> _
    Public Property AttributeTextAlign() As ContentAlignment
        Get
            Return Label2.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            Label2.TextAlign = Value
        End Set
    End Property

    <DefaultValue(ContentAlignment.MiddleCenter)> _
    Public Property GoodsNameTextAlign() As ContentAlignment
        Get
            Return Label3.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            Label3.TextAlign = Value
        End Set
    End Property

    <DefaultValue(ContentAlignment.MiddleCenter)> _
    Public Property CapacityTextAlign() As ContentAlignment
        Get
            Return Label4.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            Label4.TextAlign = Value
        End Set
    End Property

    <DefaultValue(ContentAlignment.MiddleCenter)> _
    Public Property CaseAmountTextAlign() As ContentAlignment
        Get
            Return Label5.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            Label5.TextAlign = Value
        End Set
    End Property

    <DefaultValue(ContentAlignment.MiddleCenter)> _
    Public Property GoodsQuantityTextAlign() As ContentAlignment
        Get
            Return Label6.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            Label6.TextAlign = Value
        End Set
    End Property

    <DefaultValue(ContentAlignment.MiddleCenter)> _
    Public Property QuantityUnitTextAlign() As ContentAlignment
        Get
            Return Label7.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            Label7.TextAlign = Value
        End Set
    End Property

    <DefaultValue(ContentAlignment.MiddleCenter)> _
    Public Property GoodsPriceTextAlign() As ContentAlignment
        Get
            Return Label8.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            Label8.TextAlign = Value
        End Set
    End Property

    <DefaultValue(ContentAlignment.MiddleCenter)> _
    Public Property SpecialGoodsPriceTextAlign() As ContentAlignment
        Get
            Return Label9.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            Label9.TextAlign = Value
        End Set
    End Property

    <DefaultValue(ContentAlignment.MiddleCenter)> _
    Public Property AmountTextAlign() As ContentAlignment
        Get
            Return Label10.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            Label10.TextAlign = Value
        End Set
    End Property

    <DefaultValue(ContentAlignment.MiddleCenter)> _
    Public Property TaxTextAlign() As ContentAlignment
        Get
            Return Label11.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            Label11.TextAlign = Value
        End Set
    End Property

    <DefaultValue(ContentAlignment.MiddleCenter)> _
    Public Property ProfitTextAlign() As ContentAlignment
        Get
            Return Label12.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            Label12.TextAlign = Value
        End Set
    End Property

    <DefaultValue(ContentAlignment.MiddleCenter)> _
    Public Property ProfitRateTextAlign() As ContentAlignment
        Get
            Return Label13.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            Label13.TextAlign = Value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()

        ' Uses the same column order as the rows' label array, which the Resize loop relies on.
        _labels = New Label() {Label1, Label2, Label3, Label4, Label5, Label6, Label7, Label8, Label9, Label10, Label11, Label12, Label13}
        ' Measured from the designer sizes. The header stays in line with RegisterGoodsRow2 only
        ' while both have the same base width, the same positions for Label1 to Label3 and the
        ' same widths for the later labels.
        Me._baseWidth = Me.Width - Label3.Width
        Me._initializedComponentFlag = True

        ' The labels cover the strip, so their clicks and mouse moves are passed on to the strip.
        For Each l As Label In _labels
            AddHandler l.Click, AddressOf Row_Click
            AddHandler l.MouseMove, AddressOf Controls_MouseMove
        Next
    End Sub

    Private Sub RegisterGoodsRowTitle2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me._initializedComponentFlag Then
            ' Only the name column stretches; each later column follows 3 px after the one before,
            ' in step with the rows of the table.
            Label3.Width = Me.Width - Me._baseWidth
            ' Starts at Label4. If Label3 now ends at 250, Label4 moves to Left 253, and each
            ' later label follows the same way.
            For i As Integer = 3 To _labels.Length - 1
                _labels(i).Left = _labels(i - 1).Left + _labels(i - 1).Width + 3
            Next
        End If
    End Sub

    ''' <summary>
    ''' Handles the strip's own Click and, through New, each label's Click. The strip, not the
    ''' label, is reported as sender.
    ''' </summary>
    Private Sub Row_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        RaiseEvent RowTitleClick(Me, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' The label's MouseEventArgs go on unchanged, so the coordinates are relative to that label,
    ''' not to the strip.
    ''' </summary>
    Private Sub Controls_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.OnMouseMove(e)
    End Sub

    ''' <summary>
    ''' Has the same shape as the standard EventHandler. Because it is nested, outside code names it
    ''' RegisterGoodsRowTitle2.RowTitleClickEventHandler.
    ''' </summary>
    Public Delegate Sub RowTitleClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

End Class
