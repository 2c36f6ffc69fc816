'============================================================================
' 機能      ：レジ登録行コントロール - プロパティー定義部
' 名称      ：RegisterGoodsRow.vb
'----------------------------------------------------------------------------
Option Explicit On

Partial Public Class RegisterGoodsRow

#Region "---エイリアス定義（レジ登録伝票、行情報処理区分）---"
    ''' <summary>
    ''' Row kinds are shown as a short marker in Label2 through GetAttributeString. The value none
    ''' is 0, so it is the implicit default of _attribute and matches the DefaultValue(0) on
    ''' Attribute. It displays as an empty marker.
    ''' </summary>
    Public Enum AttributeType As Integer
        none
        returned
        corrected
        mixturematch
        campaign
        mixturematchcampaign
    End Enum
#End Region
#Region "---エイリアス定義（レジ登録単位、割引(外税)印字区分・割引額区分）---"
    ''' <summary>
    ''' Chooses how SetDiscountAmount formats Label5. With priceOff, which is 0 and the field
    ''' default, the discount shows as a grouped amount. With percentOff, it shows as a whole number
    ''' followed by a percent sign.
    ''' </summary>
    Public Enum DiscountAmountType As Integer
        priceOff
        percentOff
    End Enum
#End Region

#Region "---エイリアス定義（消費税区分）---"
    ''' <summary>
    ''' Selects the text GetTaxString writes into Label8 and the fore color SetTax and SetSelectRow
    ''' give that label. The value none is 0 and shows as an empty label in Aqua.
    ''' </summary>
    Public Enum TaxType As Integer
        none
        included
        outside
        exemption
    End Enum
#End Region

#Region "---イベント定義---"
    ''' <summary>表示内容変更時発生のイベントハンドラー</summary>
    ''' <remarks>表示内容変更時発生のイベントハンドラー定義</remarks>
    Public Event VisibleContentChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>選択行変更時発生のイベントハンドラー</summary>
    ''' <remarks>選択行変更時発生のイベントハンドラー定義</remarks>
    Public Event SelectRowChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>行番号変更時発生のイベントハンドラー</summary>
    ''' <remarks>行番号変更時発生のイベントハンドラー定義</remarks>
    Public Event RowNumberChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>属性変更時発生のイベントハンドラー</summary>
    ''' <remarks>属性変更時発生のイベントハンドラー定義</remarks>
    Public Event AttributeChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>商品名変更時発生のイベントハンドラー</summary>
    ''' <remarks>商品名変更時発生のイベントハンドラー定義</remarks>
    Public Event GoodsNameChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>販売価格変更時発生のイベントハンドラー</summary>
    ''' <remarks>販売価格変更時発生のイベントハンドラー定義</remarks>
    Public Event GoodsPriceChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>割引額区分変更時発生のイベントハンドラー</summary>
    ''' <remarks>割引額区分変更時発生のイベントハンドラー定義</remarks>
    Public Event DiscountTypeChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>割引額変更時発生のイベントハンドラー</summary>
    ''' <remarks>割引額変更時発生のイベントハンドラー定義</remarks>
    Public Event DiscountAmountChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>数量変更時発生のイベントハンドラー</summary>
    ''' <remarks>数量変更時発生のイベントハンドラー定義</remarks>
    Public Event GoodsQuantityChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>金額変更時発生のイベントハンドラー</summary>
    ''' <remarks>金額変更時発生のイベントハンドラー定義</remarks>
    Public Event AmountChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>消費税種別変更時発生のイベントハンドラー</summary>
    ''' <remarks>消費税種別変更時発生のイベントハンドラー定義</remarks>
    Public Event TaxChanged(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>行クリック時発生のイベントハンドラー</summary>
    ''' <remarks>行クリック時発生のイベントハンドラー定義</remarks>
    Public Event RowClick(ByVal sender As Object, ByVal e As EventArgs)
#End Region

#Region "---プロパティー定義---"
    ''' <summary>表示内容属性（Ｆg）</summary>
    ''' <remarks>表示内容情報を表示するか否かを設定するプロパティー定義</remarks>
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint), _
     System.ComponentModel.DefaultValue(False)> _
    Public Property VisibleContent() As Boolean
        Get
            Return _visibleContent
        End Get
        Set(ByVal Value As Boolean)
            ' An equal value returns at once, so the refresh and the change event run only on a
            ' real change. Every setter below opens with the same guard, so reassigning the
            ' current value never raises its event.
            If _visibleContent = Value Then Exit Property

            _visibleContent = Value

            ' Every Set routine blanks its own label while _visibleContent is False, so toggling
            ' visibility must refresh all eight labels at once rather than only one.
            Call SetVisibleContent()
            ' The event is raised after the labels are refreshed, so a handler reading the control
            ' sees the new display.
            RaiseEvent VisibleContentChanged(Me, New EventArgs)
            ' At design time, once the constructor has finished, hiding the content also clears
            ' the selection through the SelectRow setter. That raises SelectRowChanged after
            ' VisibleContentChanged. At run time the selection is left as it is.
            If Me.DesignMode AndAlso _initializedComponentFlag AndAlso Not Value Then
                SelectRow = False
            End If
        End Set
    End Property
    ''' <summary>選択行属性（Ｆg）</summary>
    ''' <remarks>行が選択されているか否かを設定するプロパティー定義</remarks>
    <System.ComponentModel.DefaultValue(False)> _
    Public Property SelectRow() As Boolean
        Get
            Return _selectRow
        End Get
        Set(ByVal Value As Boolean)
            If _selectRow = Value Then Exit Property

            _selectRow = Value

            ' SetSelectRow recolors all eight labels. It recovers the tax kind from Label8's
            ' current text, so the tax color follows what SetTax last displayed.
            Call SetSelectRow()
            RaiseEvent SelectRowChanged(Me, New EventArgs)
        End Set
    End Property
    ''' <summary>行番号属性</summary>
    ''' <remarks>商品の行番号を設定するプロパティー定義</remarks>
    <System.ComponentModel.DefaultValue(0)> _
    Public Property RowNumber() As Integer
        Get
            Return _rowNumber
        End Get
        Set(ByVal Value As Integer)
            If _rowNumber = Value Then Exit Property

            _rowNumber = Value

            ' SetRowNumber blanks Label1 while content is hidden or the number is below 1, so 0,
            ' the default, and negative numbers never show.
            Call SetRowNumber()
            RaiseEvent RowNumberChanged(Me, New EventArgs)
        End Set
    End Property
    ''' <summary>属性</summary>
    ''' <remarks>行の属性を設定するプロパティー定義</remarks>
    <System.ComponentModel.DefaultValue(0)> _
    Public Property Attribute() As AttributeType
        Get
            Return _attribute
        End Get
        Set(ByVal Value As AttributeType)
            If _attribute = Value Then Exit Property

            _attribute = Value

            ' The marker text comes from GetAttributeString. An AttributeType value outside the
            ' named kinds is stored but shows as an empty marker.
            Call SetAttribute()
            RaiseEvent AttributeChanged(Me, New EventArgs)
        End Set
    End Property
    ''' <summary>商品名属性</summary>
    ''' <remarks>商品名称を設定するプロパティー定義</remarks>
    <System.ComponentModel.DefaultValue("")> _
    Public Property GoodsName() As String
        Get
            Return _goodsName
        End Get
        Set(ByVal Value As String)
            ' Visual Basic string equality treats Nothing and "" as equal. So while _goodsName is
            ' still Nothing, assigning "" exits here and raises no GoodsNameChanged.
            If _goodsName = Value Then Exit Property

            _goodsName = Value

            Call SetGoodsName()
            RaiseEvent GoodsNameChanged(Me, New EventArgs)
        End Set
    End Property
    ''' <summary>販売価格属性</summary>
    ''' <remarks>販売価格を設定するプロパティー定義</remarks>
    <System.ComponentModel.DefaultValue(0)> _
    Public Property GoodsPrice() As Int64
        Get
            Return _goodsPrice
        End Get
        Set(ByVal value As Int64)
            If _goodsPrice = value Then Exit Property

            _goodsPrice = value

            ' SetGoodsPrice shows nothing for a price of 0, so a zero price and a hidden row look
            ' the same.
            Call SetGoodsPrice()
            RaiseEvent GoodsPriceChanged(Me, New EventArgs)
        End Set
    End Property
    ''' <summary>割引額区分属性</summary>
    ''' <remarks>割引額区分属性を設定するプロパティー定義</remarks>
    <System.ComponentModel.DefaultValue(0)> _
    Public Property DiscountType() As DiscountAmountType
        Get
            Return _discountType
        End Get
        Set(ByVal Value As DiscountAmountType)
            If _discountType = Value Then Exit Property

            _discountType = Value

            ' A type change only alters how the stored discount is shown, so Label5 is reformatted
            ' through the same routine the DiscountAmount setter uses. The amount itself is not
            ' converted: 10 stays 10, shown as "10" or as "10%".
            Call SetDiscountAmount()

            RaiseEvent DiscountTypeChanged(Me, New EventArgs)
        End Set
    End Property
    ''' <summary>割引額属性</summary>
    ''' <remarks>商品の値引額を設定するプロパティー定義</remarks>
    <System.ComponentModel.DefaultValue(0)> _
    Public Property DiscountAmount() As Int64
        Get
            Return _discountAmount
        End Get
        Set(ByVal value As Int64)
            If _discountAmount = value Then Exit Property

            _discountAmount = value

            ' The display format depends on _discountType as well as the amount, so setting type
            ' and amount in either order gives the same final label.
            Call SetDiscountAmount()
            RaiseEvent DiscountAmountChanged(Me, New EventArgs)
        End Set
    End Property
    ''' <summary>数量属性</summary>
    ''' <remarks>商品の数量を設定するプロパティー定義</remarks>
    <System.ComponentModel.DefaultValue(0)> _
    Public Property GoodsQuantity() As Integer
        Get
            Return _goodsQuantity
        End Get
        Set(ByVal Value As Integer)
            If _goodsQuantity = Value Then Exit Property

            _goodsQuantity = Value

            ' SetGoodsQuantity leaves Label6 empty for 0. A negative quantity is shown with its
            ' sign.
            Call SetGoodsQuantity()
            RaiseEvent GoodsQuantityChanged(Me, New EventArgs)
        End Set
    End Property
    ''' <summary>金額属性</summary>
    ''' <remarks>商品の金額を設定するプロパティー定義</remarks>
    <System.ComponentModel.DefaultValue(0)> _
    Public Property Amount() As Int64
        Get
            Return _amount
        End Get
        Set(ByVal Value As Int64)
            If _amount = Value Then Exit Property

            _amount = Value

            ' SetAmount writes only Label7; no other property changes this value, and the row does
            ' not compute it from price, quantity or discount.
            Call SetAmount()
            RaiseEvent AmountChanged(Me, New EventArgs)
        End Set
    End Property
    ''' <summary>消費税属性</summary>
    ''' <remarks>消費税種類を設定するプロパティー定義</remarks>
    <System.ComponentModel.DefaultValue(0)> _
    Public Property Tax() As TaxType
        Get
            Return _tax
        End Get
        Set(ByVal Value As TaxType)
            If _tax = Value Then Exit Property

            _tax = Value

            ' SetTax also resets Label8's colors, so a tax change is recolored at once without
            ' waiting for a selection change.
            Call SetTax()
            RaiseEvent TaxChanged(Me, New EventArgs)
        End Set
    End Property
#End Region

#Region "---設定処理定義---"
#Region "表示内容設定処理"
    ''' <summary>表示内容設定処理</summary>
    ''' <remarks>表示内容を設定する</remarks>
    Private Sub SetVisibleContent()
        ' Each routine checks _visibleContent itself, so this one sequence both fills and blanks
        ' the row. SetDiscountAmount also picks up the current _discountType here.
        Call SetRowNumber()         '行番号
        Call SetAttribute()         '属性
        Call SetGoodsName()         '商品名
        Call SetGoodsPrice()        '販売価格
        Call SetDiscountAmount()    '値引額
        Call SetGoodsQuantity()     '数量
        Call SetAmount()            '金額
        Call SetTax()               '消費税
    End Sub
#End Region
#Region "選択行設定処理"
    ''' <summary>選択行設定処理</summary>
    ''' <remarks>選択行表示を設定する</remarks>
    Private Sub SetSelectRow()
        Dim backColor As System.Drawing.Color
        Dim foreColor As System.Drawing.Color
        Dim discountForeColor As System.Drawing.Color
        Dim taxForeColor As System.Drawing.Color
        ' Both branches map tax kinds the same way: none to Aqua, outside to Gold, and included
        ' and exemption to the main fore color. Only the background, main text color and discount
        ' color differ. Example: a selected row showing the outside marker gets a RoyalBlue
        ' background with Gold tax text.
        If _selectRow Then
            backColor = System.Drawing.Color.RoyalBlue
            foreColor = System.Drawing.Color.White
            discountForeColor = System.Drawing.Color.DarkRed
            ' The tax kind is parsed back from Label8.Text rather than read from _tax. While
            ' content is hidden Label8 is empty, so GetTaxType yields none and the tax label gets
            ' Aqua.
            Select Case GetTaxType(Label8.Text)
                Case RegisterGoodsRow.TaxType.none
                    taxForeColor = Color.Aqua
                Case RegisterGoodsRow.TaxType.included
                    taxForeColor = foreColor
                Case RegisterGoodsRow.TaxType.outside
                    taxForeColor = Color.Gold
                Case RegisterGoodsRow.TaxType.exemption
                    taxForeColor = foreColor
            End Select
        Else
            backColor = System.Drawing.Color.WhiteSmoke
            foreColor = System.Drawing.Color.Black
            discountForeColor = System.Drawing.Color.DeepPink
            Select Case GetTaxType(Label8.Text)
                Case RegisterGoodsRow.TaxType.none
                    taxForeColor = Color.Aqua
                Case RegisterGoodsRow.TaxType.included
                    taxForeColor = foreColor
                Case RegisterGoodsRow.TaxType.outside
                    taxForeColor = Color.Gold
                Case RegisterGoodsRow.TaxType.exemption
                    taxForeColor = foreColor
            End Select
        End If
        ' Label5 (discount) and Label8 (tax) get their own fore colors; the other six labels share
        ' foreColor.
        Label1.BackColor = backColor
        Label1.ForeColor = foreColor
        Label2.BackColor = backColor
        Label2.ForeColor = foreColor
        Label3.BackColor = backColor
        Label3.ForeColor = foreColor
        Label4.BackColor = backColor
        Label4.ForeColor = foreColor
        Label5.BackColor = backColor
        Label5.ForeColor = discountForeColor
        Label6.BackColor = backColor
        Label6.ForeColor = foreColor
        Label7.BackColor = backColor
        Label7.ForeColor = foreColor
        Label8.BackColor = backColor
        Label8.ForeColor = taxForeColor
    End Sub
#End Region
#Region "行番号設定処理"
    ''' <summary>行番号設定処理</summary>
    ''' <remarks>行番号表示を設定する</remarks>
    Private Sub SetRowNumber()
        ' Row numbers below 1 show nothing. Otherwise the number is written without grouping, so
        ' 12 becomes "12" under "####".
        If Not _visibleContent Or _rowNumber < 1 Then
            Label1.Text = ""
        Else
            Label1.Text = Format(_rowNumber, "####")
        End If
    End Sub
#End Region
#Region "属性設定処理"
    ''' <summary>属性設定処理</summary>
    ''' <remarks>属性を設定する</remarks>
    Private Sub SetAttribute()
        ' The attribute marker depends only on visibility and the kind; none already gives an
        ' empty string through GetAttributeString.
        If Not _visibleContent Then
            Label2.Text = ""
        Else
            Label2.Text = GetAttributeString(_attribute)
        End If
    End Sub
#End Region
#Region "商品名設定処理"
    ''' <summary>商品名設定処理</summary>
    ''' <remarks>商品名を設定する</remarks>
    Private Sub SetGoodsName()
        If Not _visibleContent Then
            Label3.Text = ""
        Else
            ' The name is copied as is, with no trimming or length limit; the Resize handler
            ' widens Label3 to give it the spare width.
            Label3.Text = _goodsName
        End If
    End Sub
#End Region
#Region "販売価格設定処理"
    ''' <summary>販売価格設定処理</summary>
    ''' <remarks>販売価格を設定する</remarks>
    Private Sub SetGoodsPrice()
        ' A price of 0 shows nothing. Otherwise digits are grouped, so 1234567 under "##,###,###"
        ' becomes "1,234,567".
        If Not _visibleContent Or _goodsPrice = 0 Then
            Label4.Text = ""
        Else
            Label4.Text = Format(_goodsPrice, "##,###,###")
        End If
    End Sub
#End Region
#Region "割引額設定処理"
    ''' <summary>割引額設定処理</summary>
    ''' <remarks>割引額を設定する</remarks>
    Private Sub SetDiscountAmount()
        ' A discount of 0 shows nothing whichever type is set.
        If Not _visibleContent OrElse _discountAmount = 0 Then
            Label5.Text = ""
        Else
            ' For example, 1500 with priceOff becomes "1,500", while 15 with percentOff becomes
            ' "15%".
            If _discountType = DiscountAmountType.priceOff Then
                Label5.Text = Format(_discountAmount, "##,###,##0")
            Else
                Label5.Text = Format(_discountAmount, "0") & "%"
            End If
        End If
    End Sub
#End Region
#Region "数量設定処理"
    ''' <summary>数量設定処理</summary>
    ''' <remarks>数量を設定する</remarks>
    Private Sub SetGoodsQuantity()
        ' A quantity of 0 shows nothing. "####" writes the digits without grouping, so 1200
        ' becomes "1200".
        If Not _visibleContent Or _goodsQuantity = 0 Then
            Label6.Text = ""
        Else
            Label6.Text = Format(_goodsQuantity, "####")
        End If
    End Sub
#End Region
#Region "金額設定処理"
    ''' <summary>金額設定処理</summary>
    ''' <remarks>金額を設定する</remarks>
    Private Sub SetAmount()
        ' An amount of 0 shows nothing. A negative amount keeps its sign, so -2500 under
        ' "##,###,##0" becomes "-2,500".
        If Not _visibleContent OrElse _amount = 0 Then
            Label7.Text = ""
        Else
            Label7.Text = Format(_amount, "##,###,##0")
        End If
    End Sub
#End Region
#Region "消費税設定処理"
    ''' <summary>消費税設定処理</summary>
    ''' <remarks>消費税を設定する</remarks>
    Private Sub SetTax()
        ' The routine returns before touching any colors, so a hidden row keeps the Label8 colors
        ' from its last visible state.
        If Not _visibleContent Then
            Label8.Text = ""
            Exit Sub
        End If

        Label8.Text = GetTaxString(_tax)

        ' These rules repeat SetSelectRow's colors but take the kind from _tax. Example: an
        ' unselected row set to included gets a WhiteSmoke background with Black text.
        If _selectRow Then
            Label8.BackColor = System.Drawing.Color.RoyalBlue
            Select Case _tax
                Case TaxType.none
                    Label8.ForeColor = System.Drawing.Color.Aqua
                Case TaxType.included
                    Label8.ForeColor = System.Drawing.Color.White
                Case TaxType.outside
                    Label8.ForeColor = System.Drawing.Color.Gold
                Case TaxType.exemption
                    Label8.ForeColor = System.Drawing.Color.White
            End Select
        Else
            Label8.BackColor = System.Drawing.Color.WhiteSmoke
            Select Case _tax
                Case TaxType.none
                    Label8.ForeColor = System.Drawing.Color.Aqua
                Case TaxType.included
                    Label8.ForeColor = System.Drawing.Color.Black
                Case TaxType.outside
                    Label8.ForeColor = System.Drawing.Color.Gold
                Case TaxType.exemption
                    Label8.ForeColor = System.Drawing.Color.Black
            End Select
        End If
    End Sub
#End Region
#Region "属性区分文字列取得処理"
    ''' <summary>属性区分文字列取得処理</summary>
    ''' <remarks>属性区分から文字列を取得する</remarks>
    Private Function GetAttributeString(ByVal attribute As AttributeType) As String
        ' This is the inverse of GetAttributeType. Each named kind except none has its own marker,
        ' and none or any out-of-range value gives an empty string.
        Select Case attribute
            Case RegisterGoodsRow.AttributeType.returned
                Return "戻"
            Case RegisterGoodsRow.AttributeType.corrected
                Return "訂"
            Case RegisterGoodsRow.AttributeType.mixturematch
                Return " M"
            Case RegisterGoodsRow.AttributeType.campaign
                Return "C "
            Case RegisterGoodsRow.AttributeType.mixturematchcampaign
                Return "CM"
            Case Else
                Return ""
        End Select
    End Function
#End Region
#Region "属性区分取得処理"
    ''' <summary>属性区分取得処理</summary>
    ''' <remarks>属性区分文字列から属性区分を取得する</remarks>
    Private Function GetAttributeType(ByVal text As String) As RegisterGoodsRow.AttributeType
        ' Any text that is not one of GetAttributeString's markers, including "", maps to none. A
        ' kind written to Label2 therefore reads back as the same kind.
        Select Case text
            Case "戻"
                Return RegisterGoodsRow.AttributeType.returned
            Case "訂"
                Return RegisterGoodsRow.AttributeType.corrected
            Case " M"
                Return RegisterGoodsRow.AttributeType.mixturematch
            Case "C "
                Return RegisterGoodsRow.AttributeType.campaign
            Case "CM"
                Return RegisterGoodsRow.AttributeType.mixturematchcampaign
            Case Else
                Return RegisterGoodsRow.AttributeType.none
        End Select
    End Function
#End Region
#Region "消費税区分文字列取得処理"
    ''' <summary>消費税区分文字列取得処理</summary>
    ''' <remarks>消費税区分から文字列を取得する</remarks>
    Private Function GetTaxString(ByVal tax As TaxType) As String
        ' none and any out-of-range value give an empty label, which GetTaxType maps back to none.
        Select Case tax
            Case RegisterGoodsRow.TaxType.included
                Return "内"
            Case RegisterGoodsRow.TaxType.outside
                Return "外"
            Case RegisterGoodsRow.TaxType.exemption
                Return "非"
            Case Else
                Return ""
        End Select
    End Function
#End Region
#Region "消費税区分取得処理"
    ''' <summary>消費税区分取得処理</summary>
    ''' <remarks>消費税区分文字列から消費税区分を取得する</remarks>
    Private Function GetTaxType(ByVal text As String) As RegisterGoodsRow.TaxType
        ' SetSelectRow relies on this to recover the tax kind from Label8. Empty or unknown text
        ' yields none, so its tax color becomes Aqua.
        Select Case text
            Case "内"
                Return RegisterGoodsRow.TaxType.included
            Case "外"
                Return RegisterGoodsRow.TaxType.outside
            Case "非"
                Return RegisterGoodsRow.TaxType.exemption
            Case Else
                Return RegisterGoodsRow.TaxType.none
        End Select
    End Function
#End Region
#End Region

#Region "---フィールド定義---"
    ''' <summary>表示内容属性フィールド</summary>
    Private _visibleContent As Boolean = False
    ''' <summary>選択行属性フィールド</summary>
    Private _selectRow As Boolean = False
    ''' <summary>行番号属性フィールド</summary>
    Private _rowNumber As Integer = 0
    ''' <summary>属性フィールド</summary>
    Private _attribute As AttributeType
    ''' <summary>商品名称属性フィールド</summary>
    Private _goodsName As String = Nothing
    ''' <summary>販売価格属性フィールド</summary>
    Private _goodsPrice As Int64 = 0
    ''' <summary>割引額区分属性フィールド</summary>
    Private _discountType As DiscountAmountType
    ''' <summary>割引額属性フィールド</summary>
    Private _discountAmount As Int64 = 0
    ''' <summary>数量属性フィールド</summary>
    Private _goodsQuantity As Integer = 0
    ''' <summary>金額属性フィールド</summary>
    Private _amount As Int64 = 0
    ''' <summary>消費税区分属性フィールド</summary>
    Private _tax As TaxType
#End Region

#Region "---[RegisterGoodsRow]コントロールイベントハンドラー---"
    ''' <summary>ベースの幅</summary>
    Private _baseWidth As Integer = 0
    ''' <summary>初期化済フラグ</summary>
    Private _initializedComponentFlag As Boolean
    ''' <summary>タイトル行フラグ</summary>
    Private _titleRowFlag As Boolean = False
#End Region

#Region "Constructor - コンストラクター"
    ''' <summary>レジ登録行コントロール</summary>
    ''' <remarks>デフォルトコンストラクター</remarks>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        _baseWidth = Me.Width - Label3.Width
        ' The flag is set only after _baseWidth is measured, so Resize events raised inside
        ' InitializeComponent are ignored and layout always uses a valid base width. _baseWidth is
        ' the width of everything except Label3: a row 600 wide with Label3 at 250 gives 350.
        _initializedComponentFlag = True
        ' All fields are still at their defaults and content is hidden, so this writes an empty
        ' string into every label.
        Call SetVisibleContent()

        ' Only controls in Me.Controls at this point are hooked; a child added later does not
        ' forward its mouse moves.
        Dim ctrl As System.Windows.Forms.Control
        For Each ctrl In Me.Controls
            AddHandler ctrl.MouseMove, AddressOf Controls_MouseMove
        Next
    End Sub
#End Region

#Region "リサイズ処理 - Resize"
    ''' <summary>リサイズ処理</summary>
    ''' <remarks>
    ''' *イベント発生条件*
    ''' 初期化済(_initializedComponentFlag=True)の場合にリサイズする。
    ''' *処理概要*
    ''' Label3の幅を設定し
    ''' 後方のLabelの位置を設定する。
    ''' </remarks>
    Private Sub RegisterGoodsRow_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Label3 takes up the whole change in width. With a base of 350 and a new width of 700,
        ' Label3 becomes 350 wide. Labels 4 to 8 are then placed left to right with 3-pixel gaps,
        ' and each position uses the label before it, so the order of these steps matters.
        If _initializedComponentFlag Then
            Dim rgr As System.Windows.Forms.Control = CType(sender, System.Windows.Forms.Control)
            Label3.Width = rgr.Width - _baseWidth
            Label4.Left = Label3.Left + Label3.Width + 3
            Label5.Left = Label4.Left + Label4.Width + 3
            Label6.Left = Label5.Left + Label5.Width + 3
            Label7.Left = Label6.Left + Label6.Width + 3
            Label8.Left = Label7.Left + Label7.Width + 3
        End If
    End Sub
#End Region

#Region "行クリック時処理 - Row_Click"
    ''' <summary>行クリック時処理</summary>
    ''' <remarks>
    ''' *処理概要*
    ''' レジ登録行コントロールのクリック時処理とする。
    ''' </remarks>
    Private Sub Row_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click, Me.Click, Label2.Click, Label3.Click, Label4.Click, Label5.Click, Label6.Click, Label7.Click, Label8.Click
        ' The sender is always the row itself, whichever label was clicked, so RowClick handlers
        ' cannot tell which column was hit.
        RaiseEvent RowClick(Me, New EventArgs)
    End Sub
#End Region

#Region "子コントロールのMouseMove時処理 - Controls_MouseMove"
    ''' <summary>子コントロールのMouseMove時処理</summary>
    ''' <remarks>
    ''' 子コントロールのMouseMoveイベントを疑似的に自身の操作と
    ''' みなす
    ''' </remarks>
    Private Sub Controls_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The child's MouseEventArgs is passed on unchanged, so its coordinates are relative to
        ' the child under the pointer, not to the row.
        Me.OnMouseMove(e)
    End Sub
#End Region

End Class
