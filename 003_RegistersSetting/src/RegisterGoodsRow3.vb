Option Explicit On

''' <summary>
''' One line of the customer-price table (RegisterGoodsTable3): eleven labels, Label1 to Label11,
''' in the column order of RegisterGoodsRowTitle3, the unit columns followed by the case columns.
''' Only the name column (Label2) stretches with the width. A zero figure shows blank, and so does
''' every column while VisibleContent is False.
''' </summary>
Public Class RegisterGoodsRow3

    ''' <summary>
    ''' _tax starts at none (0), which shows a blank Label5. included, outside and exemption show 内,
    ''' 外 and 非 through GetTaxString.
    ''' </summary>
    Public Enum TaxType As Integer
        none
        included
        outside
        exemption
    End Enum

    ''' <summary>
    ''' Raised with this row as sender, for a click on its background or on any of its labels.
    ''' </summary>
    Public Event RowClick(ByVal sender As Object, ByVal e As EventArgs)

#Region "フィールド"
    ''' <summary>
    ''' False hides the figures without losing them. SetContent blanks the labels, and setting True
    ''' again repaints from the stored fields.
    ''' </summary>
    Private _visibleContent As Boolean = False
    Private _selectRow As Boolean = False
    Private _rowNumber As Integer = 0
    Private _goodsName As String = ""
    Private _capacity As Double = 0
    Private _caseAmount As Integer = 0
    Private _goodsPrice As Double = 0
    Private _tax As TaxType
    Private _profit As Double = 0
    Private _profitRate As Double = 0
    Private _caseGoodsPrice As Double = 0
    Private _caseProfit As Double = 0
    Private _caseProfitRate As Double = 0
    ''' <summary>Width of every column but the name column, fixed at construction.</summary>
    Private _baseWidth As Integer = 0
    Private _initializedComponentFlag As Boolean
    Private _labels() As Label
#End Region

#Region "プロパティ"
    Public Property VisibleContent() As Boolean
        Get
            Return _visibleContent
        End Get
        Set(ByVal value As Boolean)
            _visibleContent = value
            Call SetContent()
        End Set
    End Property

    Public Property SelectRow() As Boolean
        Get
            Return _selectRow
        End Get
        Set(ByVal value As Boolean)
            _selectRow = value
            Call SetSelectRow()
        End Set
    End Property

    Public Property RowNumber() As Integer
        Get
            Return _rowNumber
        End Get
        Set(ByVal value As Integer)
            ' Like every content setter here, this repaints all eleven labels, so assigning n
            ' properties repaints the row n times.
            _rowNumber = value
            Call SetContent()
        End Set
    End Property

    Public Property GoodsName() As String
        Get
            Return _goodsName
        End Get
        Set(ByVal value As String)
            _goodsName = value
            Call SetContent()
        End Set
    End Property

    Public Property Capacity() As Double
        Get
            Return _capacity
        End Get
        Set(ByVal value As Double)
            _capacity = value
            Call SetContent()
        End Set
    End Property

    Public Property CaseAmount() As Integer
        Get
            Return _caseAmount
        End Get
        Set(ByVal value As Integer)
            _caseAmount = value
            Call SetContent()
        End Set
    End Property

    Public Property GoodsPrice() As Double
        Get
            Return _goodsPrice
        End Get
        Set(ByVal value As Double)
            _goodsPrice = value
            Call SetContent()
        End Set
    End Property

    Public Property Tax() As TaxType
        Get
            Return _tax
        End Get
        Set(ByVal value As TaxType)
            _tax = value
            Call SetContent()
        End Set
    End Property

    Public Property Profit() As Double
        Get
            Return _profit
        End Get
        Set(ByVal value As Double)
            _profit = value
            Call SetContent()
        End Set
    End Property

    Public Property ProfitRate() As Double
        Get
            Return _profitRate
        End Get
        Set(ByVal value As Double)
            _profitRate = value
            Call SetContent()
        End Set
    End Property

    Public Property CaseGoodsPrice() As Double
        Get
            Return _caseGoodsPrice
        End Get
        Set(ByVal value As Double)
            _caseGoodsPrice = value
            Call SetContent()
        End Set
    End Property

    Public Property CaseProfit() As Double
        Get
            Return _caseProfit
        End Get
        Set(ByVal value As Double)
            _caseProfit = value
            Call SetContent()
        End Set
    End Property

    Public Property CaseProfitRate() As Double
        Get
            Return _caseProfitRate
        End Get
        Set(ByVal value As Double)
            _caseProfitRate = value
            Call SetContent()
        End Set
    End Property
#End Region

#Region "表示"
    ''' <summary>
    ''' Unit columns are Label6 to Label8 and case columns Label9 to Label11, formatted the same
    ''' way. For example, a case price of 2400 shows 2,400 and 2400.456 shows 2,400.46.
    ''' </summary>
    Private Sub SetContent()
        If Not _visibleContent Then
            For Each l As Label In _labels
                l.Text = ""
            Next
            Return
        End If
        Label1.Text = Figure(_rowNumber, "####")
        Label2.Text = _goodsName
        Label3.Text = Figure(_capacity, "#,0")
        Label4.Text = Figure(_caseAmount, "#,0")
        Label5.Text = GetTaxString(_tax)
        Label6.Text = Figure(_goodsPrice, "#,0.##")
        Label7.Text = Figure(_profit, "#,0")
        ' Rates are shown as given with a literal % appended, so 25 shows 25.0%. Only exactly zero
        ' blanks the column; a small rate such as 0.04 shows 0.0%.
        Label8.Text = IIf(_profitRate = 0, "", Format(_profitRate, "0.0") & "%")
        Label9.Text = Figure(_caseGoodsPrice, "#,0.##")
        Label10.Text = Figure(_caseProfit, "#,0")
        Label11.Text = IIf(_caseProfitRate = 0, "", Format(_caseProfitRate, "0.0") & "%")
    End Sub

    ''' <summary>
    ''' Changes colour only, white on RoyalBlue when selected and black on WhiteSmoke otherwise,
    ''' whatever VisibleContent is.
    ''' </summary>
    Private Sub SetSelectRow()
        For Each l As Label In _labels
            l.BackColor = IIf(_selectRow, Color.RoyalBlue, Color.WhiteSmoke)
            l.ForeColor = IIf(_selectRow, Color.White, Color.Black)
        Next
    End Sub

    ''' <summary>Zero shows blank, as in RegisterGoodsRow.</summary>
    Private Shared Function Figure(ByVal value As Double, ByVal pattern As String) As String
        If value = 0 Then Return ""
        Return Format(value, pattern)
    End Function

    Private Shared Function GetTaxString(ByVal tax As TaxType) As String
        Select Case tax
            Case TaxType.included
                Return "内"
            Case TaxType.outside
                Return "外"
            Case TaxType.exemption
                Return "非"
            Case Else
                Return ""
        End Select
    End Function
#End Region

    Public Sub New()
        InitializeComponent()

        ' Built before SetContent and the Resize handler use it. Its order is the left-to-right
        ' column order that the Resize loop depends on.
        _labels = New Label() {Label1, Label2, Label3, Label4, Label5, Label6, Label7, Label8, Label9, Label10, Label11}
        ' Covers everything but the name column, measured from the designer sizes. A 560 px row
        ' with a 180 px Label2 gives 380.
        _baseWidth = Me.Width - Label2.Width
        ' Until this is set, Resize events from InitializeComponent are ignored, because _labels
        ' and _baseWidth are not ready.
        _initializedComponentFlag = True
        ' VisibleContent starts False, so this clears any designer text from all eleven labels.
        Call SetContent()

        ' The labels cover the row, so their clicks and mouse moves are passed on to the row.
        For Each l As Label In _labels
            AddHandler l.Click, AddressOf Row_Click
            AddHandler l.MouseMove, AddressOf Controls_MouseMove
        Next
    End Sub

    Private Sub RegisterGoodsRow3_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If _initializedComponentFlag Then
            ' Only the name column stretches; each later column follows 3 px after the one before.
            Label2.Width = Me.Width - _baseWidth
            ' Starts at index 2, Label3, so only Label1 and Label2 keep their designer Left. With
            ' the 380 px base above, a 700 px row makes Label2 320 px, and Label3 starts 3 px past
            ' its right edge.
            For i As Integer = 2 To _labels.Length - 1
                _labels(i).Left = _labels(i - 1).Left + _labels(i - 1).Width + 3
            Next
        End If
    End Sub

    ''' <summary>
    ''' Also receives each label's Click through New, and always reports the row, not the label, as
    ''' sender.
    ''' </summary>
    Private Sub Row_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        RaiseEvent RowClick(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' The label's MouseEventArgs go on unchanged, so the row's MouseMove handlers get coordinates
    ''' relative to that label.
    ''' </summary>
    Private Sub Controls_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.OnMouseMove(e)
    End Sub

End Class
