' A one-row display control for a goods stock list, drawing each value into one of ten labels.
' Every value property stores its value, redraws its label through a private Set… method and
' raises its own Changed event; several setters redraw even when the value is unchanged, but then
' raise no event. VisibleContent controls all text: while it is False every label is blank, and
' turning it on redraws every column through SetVisibleContent. Label3 shows capacity and case
' amount together, and Label10 shows the input date and input-day stock together, so each of those
' pairs is always rebuilt as a whole. Resizing stretches only the goods-name column, clicks on the
' row or any label raise RowClick, and mouse moves over child labels are raised again as the row's
' own MouseMove.
Option Explicit On 

''' <summary>
''' Every Changed event is raised only from its setter, after the field and its label have been
''' updated, so handlers already see the new text.
''' </summary>
Public Class RegisterGoodsRow4
    '商品区分列にデータが表示されているか否かが変更されたとき発生するイベント
    Public Event VisibleContentChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '選択されているか否かが変更されたとき発生するイベント
    Public Event SelectRowChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '行番号が変更されたとき発生するイベント
    Public Event RowNumberChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '商品名が変更されたとき発生するイベント
    Public Event GoodsNameChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '容量が変更されたとき発生するイベント
    Public Event CapacityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    'ケース入り数が変更されたとき発生するイベント
    Public Event CaseAmountChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '前月末残高が変更されたとき発生するイベント
    Public Event LastMonthStockChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '当月入品が変更されたとき発生するイベント
    Public Event ReceiptStockChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '総出品が変更されたとき発生するイベント
    Public Event SoldStockChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '計算残高が変更されたとき発生するイベント
    Public Event CalcStockChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '実棚残高が変更されたとき発生するイベント
    Public Event RealStockChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '差異が変更されたとき発生するイベント
    Public Event DifferenceStockChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '実棚入力日が変更されたとき発生するイベント
    Public Event RealStockInputDayChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '入力日残が変更されたとき発生するイベント
    Public Event InputDayStockChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '行がクリックされたとき発生するイベント
    Public Event RowClick(ByVal sender As Object, ByVal e As System.EventArgs)

    '初期化が済んでいるか否か
    Private _initializedComponentFlag As Boolean
    '初期状態の幅
    Private _baseWidth As Integer = 0
    '表題行か否か
    Private _titleRowFlag As Boolean = False

    '商品区分列にデータが表示されているか否か
    Private _visibleContent As Boolean = False
    ''' <summary>
    ''' This is the only property with RefreshProperties(Repaint), so a designer property grid
    ''' repaints after it changes.
    ''' </summary>
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
    <System.ComponentModel.DefaultValue(False)> _
    Public Property VisibleContent() As Boolean
        Get
            Return _visibleContent
        End Get
        Set(ByVal Value As Boolean)
            ' An unchanged value returns at once, with no redraw and no event, unlike most of the
            ' value setters below.
            If _visibleContent = Value Then
                Exit Property
            End If

            '変更
            _visibleContent = Value
            '表示設定
            SetVisibleContent()
            'イベント発生
            RaiseEvent VisibleContentChanged(Me, New System.EventArgs())

            'デザインモーで二度押しした時にチェックが入ったままになるのを避ける為
            If Me.DesignMode = True Then
                ' This runs only once the constructor has set the flag, so assignments made during
                ' InitializeComponent never clear the selection; clearing the selection here also
                ' raises SelectRowChanged through the SelectRow setter.
                If _initializedComponentFlag = True Then
                    If Value = False Then
                        'チェックを抜く
                        SelectRow = False
                    End If
                End If
            End If
        End Set
    End Property
    '選択されているか否か
    Private _selectRow As Boolean = False
    <System.ComponentModel.DefaultValue(False)> _
    Public Property SelectRow() As Boolean
        Get
            Return _selectRow
        End Get
        Set(ByVal Value As Boolean)
            ' Recolouring and the event happen only on a real change, so setting the same state
            ' again does nothing.
            If _selectRow = Value Then
                Exit Property
            End If

            '変更
            _selectRow = Value
            '選択設定
            SetSelectRow()
            'イベント発生
            RaiseEvent SelectRowChanged(Me, New System.EventArgs())
        End Set
    End Property
    '行番号
    Private _rowNumber As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property RowNumber() As Integer
        Get
            Return _rowNumber
        End Get
        Set(ByVal Value As Integer)
            ' Only Label1 is redrawn; SetRowNumber blanks it for numbers below 1.
            If _rowNumber = Value Then
                Exit Property
            End If

            '変更
            _rowNumber = Value
            '行番号設定
            SetRowNumber()
            'イベント発生
            RaiseEvent RowNumberChanged(Me, New System.EventArgs())
        End Set
    End Property
    '商品名
    Private _goodsName As String = Nothing
    <System.ComponentModel.DefaultValue("")> _
    Public Property GoodsName() As String
        Get
            Return _goodsName
        End Get
        Set(ByVal Value As String)
            ' VB's string = treats Nothing and "" as equal, so assigning "" while the name is
            ' Nothing keeps the field Nothing, and the stock columns that test Is Nothing stay
            ' blank. Only Label2 is redrawn here; the stock columns see a new name the next time
            ' their own setter or SetVisibleContent runs.
            If _goodsName = Value Then
                '変わっていなくても商品区分・容量などの表示に関わるデータなのでコード指定されれば表示
                SetGoodsName()
                Exit Property
            End If

            '変更
            _goodsName = Value
            '商品名設定
            SetGoodsName()
            'イベント発生
            RaiseEvent GoodsNameChanged(Me, New System.EventArgs())
        End Set
    End Property
    '容量
    Private _capacity As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property Capacity() As Double
        Get
            Return _capacity
        End Get
        Set(ByVal Value As Double)
            ' An unchanged capacity still rebuilds Label3, because that label also carries the
            ' case amount.
            If _capacity = Value Then
                '変わっていなくても商品区分・容量などの表示に関わるデータなのでコード指定されれば表示
                SetCapacity()
                Exit Property
            End If

            '変更
            _capacity = Value
            '容量設定
            SetCapacity()
            'イベント発生
            RaiseEvent CapacityChanged(Me, New System.EventArgs())
        End Set
    End Property
    'ケース入り数
    Private _caseAmount As Integer = 0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property CaseAmount() As Integer
        Get
            Return _caseAmount
        End Get
        Set(ByVal Value As Integer)
            ' Label3 is rebuilt from both capacity and case amount, so it is redrawn even when
            ' this value is unchanged.
            If _caseAmount = Value Then
                '表示に関わるデータなのでコード指定されれば表示
                SetCaseAmount()
                Exit Property
            End If

            '変更
            _caseAmount = Value
            'ケース入り数
            SetCaseAmount()
            'イベント発生
            RaiseEvent CaseAmountChanged(Me, New System.EventArgs())
        End Set
    End Property
    '前月末残高
    Private _lastMonthStock As Double
    <System.ComponentModel.DefaultValue(0)> _
    Public Property LastMonthStock() As Double
        Get
            Return _lastMonthStock
        End Get
        Set(ByVal Value As Double)
            ' The backing field has no initializer, so it starts at 0 like the other Double
            ' fields.
            If _lastMonthStock = Value Then
                '表示に関わるデータなのでコード指定されれば表示
                SetLastMonthStock()
                Exit Property
            End If

            '変更
            _lastMonthStock = Value
            '前月末残高
            SetLastMonthStock()
            'イベント発生
            RaiseEvent LastMonthStockChanged(Me, New System.EventArgs())
        End Set
    End Property
    '当月入品
    Private _receiptStock As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property ReceiptStock() As Double
        Get
            Return _receiptStock
        End Get
        Set(ByVal Value As Double)
            If _receiptStock = Value Then
                '表示に関わるデータなのでコード指定されれば表示
                SetReceiptStock()
                Exit Property
            End If

            '変更
            _receiptStock = Value
            '当月入品
            SetReceiptStock()
            'イベント発生
            RaiseEvent ReceiptStockChanged(Me, New System.EventArgs())
        End Set
    End Property
    '総出品
    Private _soldStock As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property SoldStock() As Double
        Get
            Return _soldStock
        End Get
        Set(ByVal Value As Double)
            If _soldStock = Value Then
                '表示に関わるデータなのでコード指定されれば表示
                SetSoldStock()
                Exit Property
            End If

            '変更
            _soldStock = Value
            '総出品
            SetSoldStock()
            'イベント発生
            RaiseEvent SoldStockChanged(Me, New System.EventArgs())
        End Set
    End Property
    '計算残高
    Private _calcStock As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property CalcStock() As Double
        Get
            Return _calcStock
        End Get
        Set(ByVal Value As Double)
            If _calcStock = Value Then
                '表示に関わるデータなのでコード指定されれば表示
                SetCalcStock()
                Exit Property
            End If

            '変更
            _calcStock = Value
            '計算残高
            SetCalcStock()
            'イベント発生
            RaiseEvent CalcStockChanged(Me, New System.EventArgs())
        End Set
    End Property
    '実棚残高
    Private _realStock As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property RealStock() As Double
        Get
            Return _realStock
        End Get
        Set(ByVal Value As Double)
            ' Unlike the other stock setters, an unchanged real stock returns without redrawing
            ' Label8.
            If _realStock = Value Then
                Exit Property
            End If

            '変更
            _realStock = Value
            '実棚残高
            SetRealStock()
            'イベント発生
            RaiseEvent RealStockChanged(Me, New System.EventArgs())
        End Set
    End Property

    ''' <summary>
    ''' This flag has no Changed event and its setter does not redraw. Label8 shows the real stock
    ''' only while it is True, and the new value takes effect on the next SetRealStock call, from
    ''' the RealStock or RealStockInputDay setters or from SetVisibleContent.
    ''' </summary>
    Private _realStockPrint As Boolean = False
    <System.ComponentModel.DefaultValue(False)> _
    Public Property RealStockPrint() As Boolean
        Get
            Return _realStockPrint
        End Get
        Set(ByVal Value As Boolean)
            _realStockPrint = Value
        End Set
    End Property
    '差異
    Private _differenceStock As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property DifferenceStock() As Double
        Get
            Return _differenceStock
        End Get
        Set(ByVal Value As Double)
            If _differenceStock = Value Then
                '表示に関わるデータなのでコード指定されれば表示
                SetDifferenceStock()
                Exit Property
            End If

            '変更
            _differenceStock = Value
            '差異
            SetDifferenceStock()
            'イベント発生
            RaiseEvent DifferenceStockChanged(Me, New System.EventArgs())
        End Set
    End Property
    '実棚入力日
    Private _realStockInputDay As Date = Nothing
    <System.ComponentModel.DefaultValue(0)> _
    Public Property RealStockInputDay() As Date
        Get
            Return _realStockInputDay
        End Get
        Set(ByVal Value As Date)
            ' An unchanged date redraws Label8 only; Label10 keeps its current text.
            If _realStockInputDay = Value Then
                '表示に関わるデータなのでコード指定されれば表示
                SetRealStock()
                Exit Property
            End If

            '変更
            _realStockInputDay = Value
            ' A new date redraws both the real-stock column and the date column.
            SetRealStock()
            '実棚入力日
            SetRealStockInputDay()
            'イベント発生
            RaiseEvent RealStockInputDayChanged(Me, New System.EventArgs())
        End Set
    End Property
    '入力日残
    Private _inputDayStock As Double = 0.0
    <System.ComponentModel.DefaultValue(0)> _
    Public Property InputDayStock() As Double
        Get
            Return _inputDayStock
        End Get
        Set(ByVal Value As Double)
            ' The date and the input-day stock share Label10, so it is rebuilt even when this
            ' value is unchanged.
            If _inputDayStock = Value Then
                '表示に関わるデータなのでコード指定されれば表示
                SetInputDayStock()
                Exit Property
            End If

            '変更
            _inputDayStock = Value
            '入力日残
            SetInputDayStock()
            'イベント発生
            RaiseEvent InputDayStockChanged(Me, New System.EventArgs())
        End Set
    End Property

    'すべての項目について表示する内容を決定する
    Private Sub SetVisibleContent()
        ' Order matters where two methods write the same label: SetCaseAmount runs after
        ' SetCapacity, so its stricter capacity > 0 test decides Label3. SetInputDayStock is not
        ' called because SetRealStockInputDay builds the same Label10 text.
        SetRowNumber()
        SetGoodsName()
        SetCapacity()
        SetCaseAmount()
        SetLastMonthStock()
        SetReceiptStock()
        SetSoldStock()
        SetCalcStock()
        SetRealStock()
        SetDifferenceStock()
        SetRealStockInputDay()
    End Sub

    '選択されているか否かに応じて色を設定する
    Private Sub SetSelectRow()
        Dim backColor0 As System.Drawing.Color
        Dim backColor2 As System.Drawing.Color
        Dim foreColor0 As System.Drawing.Color
        Dim foreColor2 As System.Drawing.Color
        ' Selected rows are RoyalBlue with white text across all labels. Unselected rows give the
        ' row-number cell (Label1) LightGray and the other cells WhiteSmoke, both with black text.
        If _selectRow = True Then
            backColor0 = Color.RoyalBlue
            foreColor0 = Color.White
            backColor2 = Color.RoyalBlue
            foreColor2 = Color.White
        Else
            backColor0 = Color.LightGray
            foreColor0 = Color.Black
            backColor2 = Color.WhiteSmoke
            foreColor2 = Color.Black
        End If
        Label1.BackColor = backColor0
        Label1.ForeColor = foreColor0
        Label2.BackColor = backColor2
        Label2.ForeColor = foreColor2
        Label3.BackColor = backColor2
        Label3.ForeColor = foreColor2
        Label4.BackColor = backColor2
        Label4.ForeColor = foreColor2
        Label5.BackColor = backColor2
        Label5.ForeColor = foreColor2
        Label6.BackColor = backColor2
        Label6.ForeColor = foreColor2
        Label7.BackColor = backColor2
        Label7.ForeColor = foreColor2
        Label8.BackColor = backColor2
        Label8.ForeColor = foreColor2
        Label9.BackColor = backColor2
        Label9.ForeColor = foreColor2
        Label10.BackColor = backColor2
        Label10.ForeColor = foreColor2
    End Sub

    '行番号自体の表示処理
    Private Sub SetRowNumber()
        ' Row numbers below 1 are left blank; "####" has no forced digits, so 12 shows as "12".
        If _visibleContent = False OrElse _rowNumber < 1 Then
            Label1.Text = ""
        Else
            Label1.Text = Format(_rowNumber, "####")
        End If
    End Sub

    '商品名自体の表示処理
    Private Sub SetGoodsName()
        If _visibleContent = False Then
            Label2.Text = ""
        Else
            Label2.Text = _goodsName
        End If
    End Sub

    '容量自体の表示処理
    Private Sub SetCapacity()
        If _visibleContent = False Then
            Label3.Text = ""
        Else
            ' A zero capacity leaves the first line empty, but a negative capacity is still shown
            ' here, while SetCaseAmount blanks it.
            If _capacity = 0 Then
                Label3.Text = ""
            Else
                ' "#,0" rounds to a whole number with the culture's group separator, so 1234.6
                ' becomes "1,235".
                Label3.Text = Format(_capacity, "#,0")
            End If
            ' The case amount goes on a second line: capacity 720 with case amount 12 gives "720"
            ' CrLf "12". With capacity 0 the text starts with an empty line.
            If _caseAmount > 0 Then
                Label3.Text &= vbCrLf & Format(_caseAmount, "#,0")
            End If
        End If
    End Sub
    '入り数とってみる
    Private Sub SetCaseAmount()
        If _visibleContent = False Then
            Label3.Text = ""
        Else
            ' Only a positive capacity is shown here, so a negative capacity reads as blank when
            ' this method wrote Label3 last.
            If _capacity > 0 Then
                Label3.Text = Format(_capacity, "#,0")
            Else
                Label3.Text = ""
            End If
            If _caseAmount > 0 Then
                Label3.Text &= vbCrLf & Format(_caseAmount, "#,0")
            End If
        End If
    End Sub

    '前月末残高自体の表示処理
    Private Sub SetLastMonthStock()
        ' Stock columns stay blank until a goods name other than Nothing has been stored, even
        ' while content is visible.
        If _visibleContent = False OrElse _goodsName Is Nothing Then
            Label4.Text = ""
        Else
            Label4.Text = Format(_lastMonthStock, "#,0")
        End If
    End Sub

    '当月入品自体の表示処理
    Private Sub SetReceiptStock()
        If _visibleContent = False OrElse _goodsName Is Nothing Then
            Label5.Text = ""
        Else
            Label5.Text = Format(_receiptStock, "#,0")
        End If
    End Sub

    '総出品自体の表示処理
    Private Sub SetSoldStock()
        If _visibleContent = False OrElse _goodsName Is Nothing Then
            Label6.Text = ""
        Else
            Label6.Text = Format(_soldStock, "#,0")
        End If
    End Sub

    '計算残自体の表示処理
    Private Sub SetCalcStock()
        If _visibleContent = False OrElse _goodsName Is Nothing Then
            Label7.Text = ""
        Else
            Label7.Text = Format(_calcStock, "#,0")
        End If
    End Sub

    '実棚残高自体の表示処理
    Private Sub SetRealStock()
        ' Real stock needs a third condition: RealStockPrint must be True.
        If _visibleContent = False OrElse _realStockPrint = False OrElse _goodsName Is Nothing Then
            Label8.Text = ""
        Else
            Label8.Text = Format(_realStock, "#,0")
        End If
    End Sub

    '差異自体の表示処理
    Private Sub SetDifferenceStock()
        If _visibleContent = False OrElse _goodsName Is Nothing Then
            Label9.Text = ""
        Else
            Label9.Text = Format(_differenceStock, "#,0")
        End If
    End Sub

    '実棚入力日自体の表示処理
    Private Sub SetRealStockInputDay()
        If _visibleContent = False Then
            Label10.Text = ""
        Else
            ' Comparing with Nothing tests for the Date default value, so an unset date leaves the
            ' first line empty.
            If _realStockInputDay = Nothing Then
                Label10.Text = ""
            Else
                ' The date is written year/month/day, with zero-padded month and day.
                Label10.Text = _realStockInputDay.ToString("yyyy/MM/dd")

            End If
            ' Any non-zero stock is added, negatives included. With no date, Label10 starts with
            ' an empty line and the number sits on the second line.
            If _inputDayStock <> 0 Then
                '入力日残だけで入力日残も表示する
                Label10.Text &= vbCrLf & Format(_inputDayStock, "#,0")
            End If
        End If
    End Sub
    '入力日残とってみる
    Private Sub SetInputDayStock()
        ' The body is the same as SetRealStockInputDay, so redrawing Label10 from either setter
        ' gives the same text.
        If _visibleContent = False Then
            Label10.Text = ""
        Else
            If _realStockInputDay = Nothing Then
                Label10.Text = ""
            Else
                Label10.Text = _realStockInputDay.ToString("yyyy/MM/dd")

            End If
            If _inputDayStock <> 0 Then
                '入力日残だけで入力日残も表示する
                Label10.Text &= vbCrLf & Format(_inputDayStock, "#,0")
            End If
        End If
    End Sub

    '初期化
    Public Sub New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期状態の幅を記録
        _baseWidth = Width - Label2.Width

        '初期化を行ったことを記録する
        _initializedComponentFlag = True

        '表示設定
        SetVisibleContent()

        'コントロールのイベントをすべてControls_MouseMoveにリンクする
        Dim ctrl As Windows.Forms.Control
        ' Only direct children get the handler; the loop runs after InitializeComponent so that
        ' all the labels already exist.
        For Each ctrl In Controls
            ' Each child's mouse moves are passed to Controls_MouseMove, which raises them again
            ' as the row's own MouseMove.
            AddHandler ctrl.MouseMove, AddressOf Controls_MouseMove
        Next
    End Sub

    'リサイズ
    Private Sub RegisterGoodsRow_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The flag is set only after _baseWidth is recorded, so a Resize raised inside
        ' InitializeComponent is ignored rather than laying out with a zero base width.
        If _initializedComponentFlag = True Then
            With DirectCast(sender, Control)
                ' Only the goods-name column absorbs width changes. With width 600 and Label2 200,
                ' _baseWidth is 400; resizing to 700 makes Label2 300, and every later label
                ' shifts right by 100.
                Label2.Width = .Width - _baseWidth
                ' Each later label is chained to the right edge of the one before it, with a
                ' 3-pixel gap, so the order of these assignments must follow the column order.
                Label3.Left = Label2.Left + Label2.Width + 3
                Label4.Left = Label3.Left + Label3.Width + 3
                Label5.Left = Label4.Left + Label4.Width + 3
                Label6.Left = Label5.Left + Label5.Width + 3
                Label7.Left = Label6.Left + Label6.Width + 3
                Label8.Left = Label7.Left + Label7.Width + 3
                Label9.Left = Label8.Left + Label8.Width + 3
                Label10.Left = Label9.Left + Label9.Width + 3
            End With
        End If
    End Sub

    '行がクリックされた(UserControl1ではなくラベルがクリックされた)
    Private Sub Row_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click, Label1.Click, Label2.Click, Label3.Click, Label4.Click, Label5.Click, Label6.Click, Label7.Click, Label8.Click, Label9.Click, Label10.Click
        ' The sender is always the row itself, never the clicked label, so handlers cannot tell
        ' which column was clicked.
        RaiseEvent RowClick(Me, New System.EventArgs())
    End Sub

    '個々のコントロールのマウスムーブの内容
    Private Sub Controls_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'マウスムーブイベントを発生させ、そのメソッドを呼び出す
        '(フィルタリングしない代わりに何もしない場合のみOnMouseMoveをオーバーライド)
        Dim child As Control = DirectCast(sender, Control)
        ' Child coordinates become row coordinates by adding the child's Left and Top: a move at
        ' X=5 over a label whose Left is 40 is reported at X=45. Button, click count and wheel
        ' delta are passed on unchanged.
        Me.OnMouseMove(New System.Windows.Forms.MouseEventArgs(e.Button, e.Clicks, e.X + child.Left, e.Y + child.Top, e.Delta))
    End Sub
End Class
