''' <summary>
''' Displays goods entries as a scrollable table under a title row, drawing its own scrollbar from
''' labels and tracking which row is selected. Row counts include the title row: RowLength rows
''' means RowLength - 1 row controls in _registerGoodsRow, and _filledRow is the number of the next
''' free row. Callers add entries with WriteRowText, which grows the table when every row is taken
''' and scrolls so the new row shows, and empty the table with ClearRowTextAll. _currentPosition,
''' the number of the row shown at the top, is shared by SetScroll, SetSelectedRow and the thumb
''' drag handler, each of which clamps it to 1 through RowLength - VisibleRow + 1 before moving
''' TableBasePanel and the thumb. Resizing the control recomputes VisibleRow and snaps the height to
''' whole rows.
''' </summary>
Public Class RegisterGoodsTable2


#Region "メンバ"

#Region "定数"

    ''' <summary>
    ''' 初期化済みフラグ
    ''' </summary>
    Private _initializedComponentFlag As Boolean

    ''' <summary>
    ''' ハンドル作成フラグ
    ''' </summary>
    Private _createdHandleFlag As Boolean

    ''' <summary>
    ''' コントロールの幅の初期値
    ''' </summary>
    Private _baseWidth As Integer = 0

    ''' <summary>
    ''' 初期行数
    ''' </summary>
    Private _rowLength As Integer = 2

    ''' <summary>
    ''' 行
    ''' </summary>
    Private _registerGoodsRow() As RegisterGoodsRow2 = {}

    ''' <summary>
    ''' 表示されている行数
    ''' </summary>
    Private _visibleRow As Integer = 2

    ''' <summary>
    ''' 登録されている行数
    ''' </summary>
    Private _filledRow As Integer = 1

    ''' <summary>
    ''' 選択中の行
    ''' </summary>
    Private _selectedRow As Integer = 0

    ''' <summary>
    ''' Drag state for the scrollbar thumb, set on a left press when the table can scroll and
    ''' cleared on mouse up; _scrollBaseY is the pointer Y, relative to the thumb, that counts as
    ''' zero movement.
    ''' </summary>
    Private _scrollFlag As Boolean = False
    Private _scrollBaseY As Integer = 0
    Private _scrollBasePosition As Integer = 0

    ''' <summary>
    ''' Number of the data row shown at the top of the table, starting at 1. The scroll methods
    ''' change it freely and rely on SetScroll to clamp it back to 1 through RowLength - VisibleRow
    ''' + 1.
    ''' </summary>
    Private _currentPosition As Integer = 1

    ''' <summary>
    ''' 行の高さ
    ''' </summary>
    Private barHeight As Integer = 35

#End Region

#Region "イベント"

    ''' <summary>
    ''' Each event is raised with empty EventArgs after the new value is stored; SelectedRowChanged
    ''' can also be raised when the selection was already 0.
    ''' </summary>
    Public Event RowLengthChanged As RowLengthChangedEventHandler

    Public Event VisibleRowChanged As VisibleRowChangedEventHandler

    Public Event SelectedRowChanged As SelectedRowChangedEventHandler


#End Region

#Region "デリゲート"

    Public Delegate Sub RowLengthChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Delegate Sub VisibleRowChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Delegate Sub SelectedRowChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#End Region

    
#Region "プロパティ"

#Region "オーバーライドプロパティ"

    ''' <summary>
    ''' RowLength counts the title row, so its minimum of 2 means one data row. Values equal to the
    ''' current one, below 2 or below VisibleRow are ignored without an error or event; FilledRow is
    ''' not checked here, so a shrink below it drops filled rows in SetRow.
    ''' </summary>
    <System.ComponentModel.DefaultValue(2)> _
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
    Public Overloads Property RowLength As Integer
        Get
            Return _rowLength
        End Get
        Set(value As Integer)
            If _rowLength = value Or value < 2 Or value < VisibleRow Then
            Else
                _rowLength = value
                ' SetRow adds or removes row controls to match, then reruns SetScroll so the thumb
                ' size and position follow the new count.
                SetRow()
                RaiseEvent RowLengthChanged(Me, New System.EventArgs)
            End If

        End Set
    End Property

#End Region

#Region "追加プロパティ"
    ''' <summary>
    ''' 表示されている行数
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue(2)> _
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
    Public Property VisibleRow As Integer
        Get
            Return _visibleRow
        End Get
        Set(ByVal value As Integer)

            ' Values below 2 are clamped rather than rejected, so the title row and at least one
            ' data row stay visible.
            If value < 2 Then
                value = 2
            Else

            End If

            If _visibleRow = value Then
            Else

                _visibleRow = value
                ' SetHeight runs with the old RowLength; when the block below changes RowLength,
                ' SetRow reruns SetScroll with the new count.
                SetHeight()
                RaiseEvent VisibleRowChanged(Me, New EventArgs())

                If DesignMode Then
                    If _createdHandleFlag Then
                    End If
                End If

                ' RowLength follows VisibleRow but never drops below FilledRow. Example: RowLength
                ' 10 and FilledRow 5; VisibleRow 4 gives RowLength 5, keeping the four filled
                ' rows, VisibleRow 7 gives 7 and VisibleRow 12 gives 12. VisibleRow is already
                ' stored, so RowLength's own check against it lets these through.
                If value > _rowLength Then
                    Me.RowLength = value
                Else

                    If value < Me.FilledRow Then
                        Me.RowLength = Me.FilledRow
                    Else
                        Me.RowLength = value
                    End If

                End If

            End If

        End Set
    End Property

    ''' <summary>
    ''' 登録された行数
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue(1)> _
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
    Public ReadOnly Property FilledRow As Integer
        Get
            ' FilledRow is the next free row number, so the count of filled rows is FilledRow - 1;
            ' an empty table has 1.
            Return _filledRow
        End Get
    End Property

    ''' <summary>
    ''' 選択されている行
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue(2)> _
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
    Public Property SelectedRow As Integer
        Get
            ' SelectedRow is a row number from 1 through FilledRow - 1, with 0 meaning no
            ' selection.
            Return _selectedRow
        End Get
        Set(ByVal value As Integer)

            ' An unchanged or negative value is ignored silently; a value past the last filled row
            ' clears the selection to 0 and raises SelectedRowChanged even if nothing was
            ' selected; any other value, 0 included, moves the selection. Example: with FilledRow
            ' 4, setting 3 selects row 3, setting 4 clears it and setting -1 does nothing.
            If _selectedRow = value OrElse value < 0 OrElse value > _filledRow - 1 Then

                If value > _filledRow - 1 Then

                    ' SetSelectedRow runs before _selectedRow is reset, so it checks the scroll
                    ' position against the old row number while unhighlighting it.
                    If _selectedRow > 0 Then
                        Call SetSelectedRow(_selectedRow, False)
                    End If

                    _selectedRow = 0
                    RaiseEvent SelectedRowChanged(Me, New System.EventArgs())

                End If

                Return
            End If

            ' The old row is unhighlighted directly, without SetSelectedRow, so only the new row
            ' decides the scroll position.
            If _selectedRow > 0 Then
                _registerGoodsRow(_selectedRow - 1).SelectRow = False
            End If

            _selectedRow = value

            ' For 0 no row is highlighted, but SetSelectedRow still runs and, because 0 lies above
            ' any top position, scrolls the table back to the top.
            If _selectedRow >= 0 Then
                Call SetSelectedRow(_selectedRow, True)
            End If

            RaiseEvent SelectedRowChanged(Me, New System.EventArgs())

        End Set
    End Property

#End Region


#End Region

#Region "サブルーチン"

    ''' <summary>
    ''' 行にテキストを書き込む
    ''' </summary>
    ''' <param name="attribute">属性</param>
    ''' <param name="goodsName">商品名</param>
    ''' <param name="capacity">容量</param>
    ''' <param name="caseAmount">ケース内数</param>
    ''' <param name="goodsQuantity">商品個数</param>
    ''' <param name="quantityUnit">数量単位</param>
    ''' <param name="goodsPrice">商品価格</param>
    ''' <param name="specialGoodsPrice"></param>
    ''' <param name="amount">数量</param>
    ''' <param name="tax">税</param>
    ''' <param name="profit">利益金額</param>
    ''' <param name="profitRate">利益率</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function WriteRowText(ByVal attribute As RegisterGoodsRow2.AttributeType, _
                                  ByVal goodsName As String, _
                                  ByVal capacity As Double, _
                                  ByVal caseAmount As Int32, _
                                  ByVal goodsQuantity As Int32, _
                                  ByVal quantityUnit As String, _
                                  ByVal goodsPrice As Double, _
                                  ByVal specialGoodsPrice As Int32, _
                                  ByVal amount As Double, _
                                  ByVal tax As RegisterGoodsRow2.TaxType, _
                                  ByVal profit As Double, _
                                  ByVal profitRate As Double) As Integer

        ' Appends one entry at row number FilledRow and always returns 0. The table grows only
        ' when every row control is filled; otherwise the entry goes into an existing empty row
        ' without scrolling.
        Dim ret As Integer = 0

        ' FilledRow equal to RowLength means all RowLength - 1 row controls are filled. Setting
        ' _currentPosition past the end first lets SetScroll, run from SetRow, clamp it to the
        ' last position so the new row shows. Example: RowLength 5, VisibleRow 4, FilledRow 5
        ' gives RowLength 6 and top position 6 - 4 + 1 = 3, showing rows 3 to 5.
        If Me.FilledRow = Me.RowLength Then
            _currentPosition = Me.RowLength
            Me.RowLength += 1
        End If

        ' _filledRow never drops below 1, so this branch always runs; RowNumber is restored
        ' because ClearRowTextAll sets it to 0 and row clicks select by it.
        If _filledRow > 0 Then
            _registerGoodsRow(_filledRow - 1).RowNumber = _filledRow
            WriteRowText(_filledRow, attribute, goodsName, capacity, caseAmount, goodsQuantity, quantityUnit, goodsPrice, specialGoodsPrice, amount, tax, profit, profitRate)
            _registerGoodsRow(_filledRow - 1).VisibleContent = True
            ' Incremented last, so the write above passes the other overload's guard, which
            ' accepts number equal to _filledRow.
            _filledRow += 1

        End If

        Return ret

    End Function


    ''' <summary>
    ''' 行にテキストを書き込む
    ''' </summary>
    ''' <param name="attribute">属性</param>
    ''' <param name="goodsName">商品名</param>
    ''' <param name="capacity">容量</param>
    ''' <param name="caseAmount">ケース内数</param>
    ''' <param name="goodsQuantity">商品個数</param>
    ''' <param name="quantityUnit">数量単位</param>
    ''' <param name="goodsPrice">商品価格</param>
    ''' <param name="specialGoodsPrice"></param>
    ''' <param name="amount">数量</param>
    ''' <param name="tax">税</param>
    ''' <param name="profit">利益金額</param>
    ''' <param name="profitRate">利益率</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function WriteRowText(ByVal number As Integer, _
                                     ByVal attribute As RegisterGoodsRow2.AttributeType, _
                                     ByVal goodsName As String, _
                                     ByVal capacity As Double, _
                                     ByVal caseAmount As Int32, _
                                     ByVal goodsQuantity As Int32, _
                                     ByVal quantityUnit As String, _
                                     ByVal goodsPrice As Double, _
                                     ByVal specialGoodsPrice As Int32, _
                                     ByVal amount As Double, _
                                     ByVal tax As RegisterGoodsRow2.TaxType, _
                                     ByVal profit As Double, _
                                     ByVal profitRate As Double) As Integer
        ' Overwrites every field of an existing row in place and always returns 0; FilledRow,
        ' RowNumber and VisibleContent are left to the caller, as the appending overload does.
        Dim ret As Integer = 0

        ' number is 1-based and must be at least 1, or the array index goes negative and throws.
        ' Numbers up to _filledRow are written, including the next free row while the array holds
        ' it. Larger numbers are ignored.
        If number <= _filledRow AndAlso number <= _registerGoodsRow.Length Then
            _registerGoodsRow(number - 1).Attribute = attribute
            _registerGoodsRow(number - 1).GoodsName = goodsName
            _registerGoodsRow(number - 1).Capacity = capacity
            _registerGoodsRow(number - 1).CaseAmount = caseAmount
            _registerGoodsRow(number - 1).GoodsQuantity = goodsQuantity
            _registerGoodsRow(number - 1).QuantityUnit = quantityUnit
            _registerGoodsRow(number - 1).GoodsPrice = goodsPrice
            _registerGoodsRow(number - 1).SpecialGoodsPrice = specialGoodsPrice
            _registerGoodsRow(number - 1).Amount = amount
            _registerGoodsRow(number - 1).Tax = tax
            _registerGoodsRow(number - 1).Profit = profit
            _registerGoodsRow(number - 1).ProfitRate = profitRate
        End If

        Return ret

    End Function

    Public Function ClearRowTextAll() As Integer

        ' Blanks every filled row, clears the selection and scrolls to the top, always returning
        ' 0; the row controls and RowLength stay as they are. An empty table, FilledRow 1, is left
        ' untouched.
        Dim ret As Integer = 0

        Dim i As Integer

        If _filledRow > 1 Then

            ' Clearing the selection first unhighlights the selected row while its number is still
            ' valid.
            SelectedRow = 0

            ' SetRow calls SetScroll only when the row count changes, so SetScroll is also called
            ' here to move the panel and thumb to the top. Rows stay allocated and only their
            ' contents are blanked.
            _currentPosition = 0
            Call SetRow()
            TableBasePanel.Top = 0
            Call SetScroll()

            ' Covers rows 1 through FilledRow - 1. RowNumber 0 makes a click on a blanked row set
            ' SelectedRow 0, which clears the selection or is ignored when none is set.
            For i = 1 To _filledRow - 1
                _registerGoodsRow(i - 1).RowNumber = 0
                _registerGoodsRow(i - 1).Attribute = RegisterGoodsRow2.AttributeType.none
                _registerGoodsRow(i - 1).GoodsName = ""
                _registerGoodsRow(i - 1).Capacity = 0
                _registerGoodsRow(i - 1).CaseAmount = 0
                _registerGoodsRow(i - 1).GoodsQuantity = 0
                _registerGoodsRow(i - 1).QuantityUnit = ""
                _registerGoodsRow(i - 1).GoodsPrice = 0
                _registerGoodsRow(i - 1).SpecialGoodsPrice = 0
                _registerGoodsRow(i - 1).Amount = 0
                _registerGoodsRow(i - 1).Tax = RegisterGoodsRow2.TaxType.none
                _registerGoodsRow(i - 1).Profit = 0
                _registerGoodsRow(i - 1).ProfitRate = 0
            Next
            ' Resetting to 1 makes the next WriteRowText append start again at row 1.
            _filledRow = 1
        End If

        Return ret

    End Function

    ''' <summary>
    ''' スクロール関連
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ScrollUpNonSelect()
        ' Moves the view one row without touching the selection; SetScroll clamps, so scrolling up
        ' at the top or down at the bottom changes nothing.
        _currentPosition -= 1
        Call SetScroll()
    End Sub

    Public Sub ScrollDownNonSelect()
        _currentPosition += 1
        Call SetScroll()
    End Sub

    Public Sub ScrollEndNonSelect()
        ' Any value past the end works, since SetScroll clamps it to RowLength - VisibleRow + 1,
        ' the last position.
        _currentPosition = _rowLength
        Call SetScroll()
    End Sub

    Public Function GetProfit(ByVal number As Integer) As Double
        Dim profit As Double = 0
        ' number must be at least 1. Anything above _filledRow or past the last row returns 0.
        If number <= _filledRow AndAlso number <= _registerGoodsRow.Length Then
            profit = _registerGoodsRow(number - 1).Profit
        End If
        Return profit
    End Function


#End Region

#Region "内部サブルーチン"

    ''' <summary>
    ''' 行数を再計算
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetRow()

        ' Brings the number of row controls to RowLength - 1. The RowLength setter keeps
        ' _rowLength at least 2, so this test always passes.
        If _rowLength > 1 Then

            Dim i As Integer

            ' Growing: each new row is as wide as the title row, carries its 1-based row number
            ' and sits 36 pixels below the one before, a 35 pixel bar plus a 1 pixel gap.
            If _rowLength - 1 > _registerGoodsRow.Length Then

                Me.SuspendLayout()

                For i = _registerGoodsRow.Length To _rowLength - 2
                    Dim rowNew As New RegisterGoodsRow2
                    _registerGoodsRow = ConcatRegisterGoodsRowArray(_registerGoodsRow, rowNew)
                    ' Example: index 2, row number 3, is placed at y = 36 * 2 = 72.
                    _registerGoodsRow(i).Location = New System.Drawing.Point(0, (barHeight + 1) * i)
                    _registerGoodsRow(i).Width = RegisterGoodsRowTitle1.Width
                    AddHandler _registerGoodsRow(i).RowClick, AddressOf _registerGoodsRow_RowClick
                    AddHandler _registerGoodsRow(i).MouseMove, AddressOf Controls_MouseMove
                    _registerGoodsRow(i).TabStop = False
                    _registerGoodsRow(i).TabIndex = RegisterGoodsRowTitle1.TabIndex + i
                    _registerGoodsRow(i).RowNumber = i + 1
                Next

                ' The panel height covers RowLength - 1 bars and the gaps between them. Example:
                ' RowLength 5 gives 36 * 3 + 35 = 143 for four rows.
                TableBasePanel.Height = (barHeight + 1) * (_rowLength - 2) + barHeight
                TableBasePanel.Controls.AddRange(_registerGoodsRow)
                Call SetScroll()

            ElseIf _rowLength - 1 < _registerGoodsRow.Length Then

                ' Shrinking: rows from index RowLength - 1 onward lose their handlers and are
                ' disposed, then the array is cut to RowLength - 1 entries.
                For i = _rowLength - 1 To _registerGoodsRow.Length - 1
                    RemoveHandler _registerGoodsRow(i).RowClick, AddressOf _registerGoodsRow_RowClick
                    RemoveHandler _registerGoodsRow(i).MouseMove, AddressOf Controls_MouseMove
                    Controls.Remove(_registerGoodsRow(i))
                    _registerGoodsRow(i).Dispose()
                    _registerGoodsRow(i) = Nothing

                    ' Keeps FilledRow no larger than RowLength, since the RowLength setter allows
                    ' a shrink below FilledRow. Example: RowLength 8 to 5 with FilledRow 8 removes
                    ' three rows and FilledRow steps 8, 7, 6, 5.
                    If _filledRow > _rowLength Then
                        _filledRow -= 1
                    End If

                Next

                TableBasePanel.Height = (barHeight + 1) * (_rowLength - 2) + barHeight
                ReDim Preserve _registerGoodsRow(_rowLength - 2)
                Call SetScroll()
            End If
        End If
    End Sub

    Private Sub SetHeight()
        ' dif is the border height outside the client area, added back so the client area, not the
        ' outer size, matches the layout.
        Dim dif As Integer = Me.Height - Me.ClientSize.Height

        ' Vertical layout: a 3 pixel margin, the 35 pixel title bar, 3 pixels, then VisibleRow - 1
        ' rows of 36 pixels and 2 more. Example: VisibleRow 4 gives a client height of 3 + 35 + 3
        ' + 108 + 2 = 151, with the down button ending 3 pixels above that bottom edge.
        DownButtonLabel.Top = 3 + barHeight + 3 + (barHeight + 1) * (_visibleRow - 1) + 2 - DownButtonLabel.Height - 3
        ' The track height runs from 44 pixels, the title area plus 3, down to the down button, so
        ' it follows the button as VisibleRow changes.
        VScrollBarBaseLabel.Height = DownButtonLabel.Top - (3 + barHeight + 3 + 3)
        TablePanel.Height = 3 + barHeight + 3 + (barHeight + 1) * (_visibleRow - 1) - 1 - 3
        Me.Height = 3 + barHeight + 3 + (barHeight + 1) * (_visibleRow - 1) + 2 + dif
        ' SetScroll reruns because the track height just changed.
        Call SetScroll()

    End Sub

    ''' <summary>
    ''' スクロール関連の再計算
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetScroll()

        ' The thumb height is the visible share of data rows. Example: track 100 high, VisibleRow
        ' 4, RowLength 10 gives 98 * 3 / 9 = 32.67, rounded to 33. RowLength - 1 is at least 1, so
        ' the division is defined.
        VScrollBarValueLabel.Height = CInt((VScrollBarBaseLabel.Height - 2) * ((VisibleRow - 1) / (RowLength - 1)))

        ' Last allowed top position. With RowLength 10 and VisibleRow 4, positions run 1 to 7, the
        ' last showing rows 7 to 9.
        Dim currentPosiotionMax As Integer = RowLength - VisibleRow + 1
        Dim currentPosiotionControl As Integer = _currentPosition

        If currentPosiotionControl > currentPosiotionMax Then
            currentPosiotionControl = currentPosiotionMax
        ElseIf currentPosiotionControl < 1 Then
            currentPosiotionControl = 1
        End If

        ' Each position step moves the thumb track height / (RowLength - 1) pixels, plus a 1 pixel
        ' inset. In the example above a step is 100 / 9 = 11.1 pixels, so position 4 puts the
        ' thumb 33 + 1 = 34 pixels below the track top.
        VScrollBarValueLabel.Top = CInt(VScrollBarBaseLabel.Top + (currentPosiotionControl - 1) * (VScrollBarBaseLabel.Height / (RowLength - 1))) + 1
        _currentPosition = currentPosiotionControl

        ' The panel moves up 36 pixels per position so row number _currentPosition sits directly
        ' under the title.
        TableBasePanel.Top = -(barHeight + 1) * (currentPosiotionControl - 1)

        ' Label1 to Label4 lie along the left, top, bottom and right edges of the thumb and must
        ' follow it whenever it moves; the same block is repeated in SetSelectedRow and the drag
        ' handler.
        Label1.Left = VScrollBarValueLabel.Left - 1
        Label1.Top = VScrollBarValueLabel.Top
        Label1.Height = VScrollBarValueLabel.Height

        Label2.Left = VScrollBarValueLabel.Left - 1
        Label2.Top = VScrollBarValueLabel.Top
        Label2.Width = VScrollBarValueLabel.Width

        Label3.Left = VScrollBarValueLabel.Left + 1
        Label3.Top = VScrollBarValueLabel.Top + VScrollBarValueLabel.Height - 1
        Label3.Width = VScrollBarValueLabel.Width - 1

        Label4.Left = VScrollBarValueLabel.Left + VScrollBarValueLabel.Width - 1
        Label4.Top = VScrollBarValueLabel.Top + 1
        Label4.Height = VScrollBarValueLabel.Height - 1

    End Sub



    ''' <summary>
    ''' 選択されている行の設定
    ''' </summary>
    ''' <param name="idx"></param>
    ''' <param name="flag"></param>
    ''' <remarks></remarks>
    Private Sub SetSelectedRow(ByVal idx As Integer, ByVal flag As Boolean)

        ' idx 0 means no row, so nothing is highlighted or unhighlighted.
        If idx > 0 Then
            _registerGoodsRow(idx - 1).SelectRow = flag
        End If

        ' Scrolls only when Me.SelectedRow, not idx, is out of view. Visible data rows are
        ' _currentPosition through _currentPosition + VisibleRow - 2, and a row outside them
        ' becomes the top row, subject to the clamp. Example: RowLength 10, VisibleRow 4, top 1
        ' shows rows 1 to 3; selecting 4 moves the top to 4, showing 4 to 6.
        Dim currentPosiotionControl As Integer = _currentPosition

        If Me.SelectedRow < _currentPosition Then
            currentPosiotionControl = Me.SelectedRow

        ElseIf Me.SelectedRow >= _currentPosition + _visibleRow - 1 Then
            currentPosiotionControl = Me.SelectedRow

        End If

        Dim currentPosiotionMax As Integer = RowLength - VisibleRow + 1

        If currentPosiotionControl > currentPosiotionMax Then
            currentPosiotionControl = currentPosiotionMax
        ElseIf currentPosiotionControl < 1 Then
            currentPosiotionControl = 1
        End If


        If currentPosiotionControl <> _currentPosition Then

            Dim posi As Integer = VScrollBarValueLabel.Top

            VScrollBarValueLabel.Top = CInt(VScrollBarBaseLabel.Top + (currentPosiotionControl - 1) * ((VScrollBarBaseLabel.Height) / (RowLength - 1))) + 1
            _currentPosition = currentPosiotionControl

            TableBasePanel.Top = -(barHeight + 1) * (currentPosiotionControl - 1)

            Label1.Left = VScrollBarValueLabel.Left - 1
            Label1.Top = VScrollBarValueLabel.Top
            Label1.Height = VScrollBarValueLabel.Height

            Label2.Left = VScrollBarValueLabel.Left - 1
            Label2.Top = VScrollBarValueLabel.Top
            Label2.Width = VScrollBarValueLabel.Width

            Label3.Left = VScrollBarValueLabel.Left + 1
            Label3.Top = VScrollBarValueLabel.Top + VScrollBarValueLabel.Height - 1
            Label3.Width = VScrollBarValueLabel.Width - 1

            Label4.Left = VScrollBarValueLabel.Left + VScrollBarValueLabel.Width - 1
            Label4.Top = VScrollBarValueLabel.Top + 1
            Label4.Height = VScrollBarValueLabel.Height - 1

        End If

    End Sub

    ''' <summary>
    ''' Returns a new array with add appended after src's elements, leaving src itself unchanged;
    ''' exceptions are rethrown as they are.
    ''' </summary>
    Private Shared Function ConcatRegisterGoodsRowArray(ByVal src() As RegisterGoodsRow2, ByVal add As RegisterGoodsRow2) As RegisterGoodsRow2()
        Try
            Dim src_ = New List(Of RegisterGoodsRow2)()
            src_.AddRange(src)
            src_.Add(add)
            Return src_.GetRange(0, src.Length + 1).[ToArray]()
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' 初期設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init()

        ' Measured from the designer sizes before any resize, _baseWidth is the fixed width beside
        ' the title row that Resize keeps constant while giving the rest to the title row and
        ' rows.
        _baseWidth = Me.Width - RegisterGoodsRowTitle1.Width
        ' Set before SetHeight, so a Resize raised by its change of Height is handled rather than
        ' skipped.
        _initializedComponentFlag = True

        Call SetRow()
        Call SetHeight()

        Dim c As Control

        ' Mouse moves over each child are forwarded so the control raises its own MouseMove; row
        ' controls are hooked in SetRow as they are created, and TableBasePanel is hooked below as
        ' well.
        For Each c In Me.Controls
            AddHandler c.MouseMove, AddressOf Controls_MouseMove
        Next

        AddHandler TableBasePanel.MouseMove, AddressOf Controls_MouseMove

    End Sub

#End Region

#Region "コンストラクタ"

    Public Sub New()
        InitializeComponent()
        ' InitializeComponent must run first, since Init reads the designer-created controls and
        ' their sizes.
        Init()
    End Sub

#End Region

#Region "オーバーライドサブルーチン"

    Protected Overrides Sub OnHandleCreated(e As System.EventArgs)

        MyBase.OnHandleCreated(e)

        ' True once the window handle exists; nothing resets it.
        _createdHandleFlag = True

    End Sub

#End Region

#Region "イベントハンドラ"

    ''' <summary>
    ''' サイズ変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RegisterGoodsTable_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Resize events before Init, such as those raised while the designer code sets the size,
        ' are ignored because _baseWidth and the rows are not ready.
        If _initializedComponentFlag Then

            ' The title row takes all width beyond _baseWidth, and the scroll column sits 3 pixels
            ' to its right, with the thumb 1 pixel inside the track.
            RegisterGoodsRowTitle1.Width = Me.Width - _baseWidth
            UpButtonLabel.Left = RegisterGoodsRowTitle1.Left + RegisterGoodsRowTitle1.Width + 3
            VScrollBarBaseLabel.Left = UpButtonLabel.Left
            VScrollBarValueLabel.Left = UpButtonLabel.Left + 1
            DownButtonLabel.Left = UpButtonLabel.Left

            If _rowLength > 1 Then

                Dim i As Integer

                For i = 0 To _rowLength - 2
                    _registerGoodsRow(i).Width = RegisterGoodsRowTitle1.Width
                Next

                TableBasePanel.Width = RegisterGoodsRowTitle1.Width
                TablePanel.Width = RegisterGoodsRowTitle1.Width
            End If

            With Me
                ' VisibleRow is the number of whole rows that fit, rounded down by Int. Example
                ' with a 35 pixel title row: client height 160 gives (160 - 41) / 36 + 1 = 4.3, so
                ' 4, and SetHeight then shrinks the client height to 151.
                .VisibleRow = CInt(Int((ClientSize.Height - (3 + barHeight + 3)) / (RegisterGoodsRowTitle1.Height + 1) + 1))
            End With

            ' Runs even when VisibleRow is unchanged, so the height is still snapped to whole
            ' rows.
            Call SetHeight()

            Invalidate()
            PerformLayout()


        End If

    End Sub

    ''' <summary>
    ''' タイトル部分をクリックすると選択解除
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RegisterGoodsRowTitle1_RowTitleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterGoodsRowTitle1.RowTitleClick
        ' Clicking the title clears the selection.
        SelectedRow = 0
    End Sub

    ''' <summary>
    ''' 行クリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub _registerGoodsRow_RowClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The row's RowNumber picks the selection; a click on a row past the filled ones, or on a
        ' blanked row with number 0, ends with no row selected.
        Dim r As RegisterGoodsRow2 = CType(sender, RegisterGoodsRow2)
        SelectedRow = r.RowNumber
    End Sub

    ''' <summary>
    ''' スクロールバーマウスダウン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub VScrollBarValueLabel_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VScrollBarValueLabel.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left Then

            ' A drag starts only with the left button and only when there are more rows than fit.
            If RowLength > VisibleRow Then

                _scrollFlag = True
                _scrollBaseY = e.Y
                _scrollBasePosition = _currentPosition
            End If
        End If

    End Sub

    ''' <summary>
    ''' スクロールバー移動中
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub VScrollBarValueLabel_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VScrollBarValueLabel.MouseMove
        If _scrollFlag Then

            Dim currentPosiotionMax As Integer = RowLength - VisibleRow + 1
            ' NumArea is the pixels per position step, at least 1, and MoveNum is how far, in
            ' percent, the pointer lies into the current step. The view moves only when that is 10
            ' to 90, by whole steps from Fix, which rounds toward zero for upward drags too.
            ' Example: NumArea 11 and a 25 pixel drag give 25 Mod 11 = 3, 27 percent, so 2 steps;
            ' a 23 pixel drag gives 9 percent and no move.
            Dim NumArea As Integer = Math.Max(1, CInt(Int(VScrollBarBaseLabel.Height / (RowLength - 1))))
            Dim MoveNum As Integer = Math.Abs(CInt(((e.Y - _scrollBaseY) Mod NumArea) / NumArea * 100))
            Dim MoveNumInt As Integer = 0

            If MoveNum >= 10 Then
                If MoveNum <= 90 Then
                    MoveNumInt = CInt(Fix((e.Y - _scrollBaseY) / NumArea))
                End If
            End If

            Dim currentPosiotionControl As Integer = _currentPosition + MoveNumInt

            If currentPosiotionControl > currentPosiotionMax Then
                currentPosiotionControl = currentPosiotionMax
            ElseIf currentPosiotionControl < 1 Then
                currentPosiotionControl = 1
            End If


            If currentPosiotionControl <> _currentPosition Then

                Dim posi As Integer = VScrollBarValueLabel.Top

                VScrollBarValueLabel.Top = CInt(VScrollBarBaseLabel.Top + (currentPosiotionControl - 1) * ((VScrollBarBaseLabel.Height) / (RowLength - 1))) + 1
                _currentPosition = currentPosiotionControl

                ' e.Y is relative to the thumb, which just moved, so the base shifts by the
                ' thumb's move and the pointer's current spot counts as no movement from now on.
                _scrollBaseY = e.Y - (VScrollBarValueLabel.Top - posi)

                TableBasePanel.Top = -(barHeight + 1) * (currentPosiotionControl - 1)

                Label1.Left = VScrollBarValueLabel.Left - 1
                Label1.Top = VScrollBarValueLabel.Top
                Label1.Height = VScrollBarValueLabel.Height

                Label2.Left = VScrollBarValueLabel.Left - 1
                Label2.Top = VScrollBarValueLabel.Top
                Label2.Width = VScrollBarValueLabel.Width

                Label3.Left = VScrollBarValueLabel.Left + 1
                Label3.Top = VScrollBarValueLabel.Top + VScrollBarValueLabel.Height - 1
                Label3.Width = VScrollBarValueLabel.Width - 1

                Label4.Left = VScrollBarValueLabel.Left + VScrollBarValueLabel.Width - 1
                Label4.Top = VScrollBarValueLabel.Top + 1
                Label4.Height = VScrollBarValueLabel.Height - 1

            End If

            ' Dragging keeps the selection in view: a row above the view, or no selection at all,
            ' gives way to the top row, and one below gives way to the last visible row. If that
            ' row is not filled, the SelectedRow setter clears the selection instead.
            If _selectedRow < _currentPosition Then
                SelectedRow = _currentPosition
            ElseIf _selectedRow >= _currentPosition + _visibleRow - 1 Then
                SelectedRow = _currentPosition + _visibleRow - 2
            End If
        End If

    End Sub

    ''' <summary>
    ''' スクロールバーマウスアップ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub VScrollBarValueLabel_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VScrollBarValueLabel.MouseUp
        ' Ends the drag started in MouseDown.
        _scrollFlag = False
    End Sub

    ''' <summary>
    ''' 上下ボタン関連
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub UpButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButtonLabel.Click
        ' Up from no selection gives -1, which is ignored; down from none selects row 1 when a row
        ' is filled, and down past the last filled row clears the selection.
        Me.SelectedRow -= 1
    End Sub

    Private Sub DownButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownButtonLabel.Click
        Me.SelectedRow += 1
    End Sub

    Private Sub ButtonLabel_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButtonLabel.MouseEnter, DownButtonLabel.MouseEnter, VScrollBarValueLabel.MouseEnter
        CType(sender, Label).BackColor = Color.Blue
    End Sub

    Private Sub ButtonLabel_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButtonLabel.MouseLeave, DownButtonLabel.MouseLeave, VScrollBarValueLabel.MouseLeave

        ' On leave the thumb returns to Lavender and the buttons to WhiteSmoke.
        If Not CType(sender, Label).Equals(VScrollBarValueLabel) Then
            CType(sender, Label).BackColor = Color.WhiteSmoke
        Else
            CType(sender, Label).BackColor = Color.Lavender
        End If


    End Sub

    Private Sub Controls_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' Raises this control's MouseMove with the child's event data, so the coordinates stay
        ' relative to the child.
        OnMouseMove(e)
    End Sub

#End Region

End Class
