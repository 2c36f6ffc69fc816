' Shows a scrollable list of goods rows under a fixed title row, with a scroll bar built from
' labels: an up button, a down button, a track, a thumb and four thumb-border labels. Row counts
' include the title row, so RowLength-1 row controls sit in an array inside TableBasePanel, 30
' pixels apart, and FilledRow is the 1-based number that the next append writes to. Appending
' grows RowLength when every row is in use. Resizing recomputes VisibleRow, which in turn trims or
' extends RowLength. _currentPosition, the row number shown at the top of the view, is shared by
' selection and scrolling: SetSelectedRow scrolls the view to the selected row, and dragging the
' thumb scrolls the view and then pulls the selection back into it.
Imports System.ComponentModel

Public Class RegisterGoodsTable

    Private _initializedComponentFlag As Boolean           'コンポーネント初期化済を示すフラグ
    Private _createdHandleFlag As Boolean                  'コントロールのハンドル作成済を示すフラグ

    Private _baseWidth As Integer = 0                      '基本幅

    ''' <summary>
    ''' Counts the title row too, so the row array always holds _rowLength-1 controls once SetRow
    ''' has run.
    ''' </summary>
    Private _rowLength As Integer = 2                                   '行数
    ''' <summary>
    ''' Index i holds row number i+1; SetRow resizes this array whenever _rowLength changes.
    ''' </summary>
    Private _registerGoodsRow(-1) As RegisterGoodsRow                   '商品行
    Private _visibleRow As Integer = 2                                  '表示行数
    ''' <summary>
    ''' Number of written rows plus one, so 1 means empty and rows 1.._filledRow-1 hold data.
    ''' </summary>
    Private _filledRow As Integer = 1                                   '設定済行数（行番号は1起算）
    ''' <summary>
    ''' 0 selects the title row; n selects array element n-1.
    ''' </summary>
    Private _selectedRow As Integer = 0                                 '選択中行
    Private _scrollFlag As Boolean = False                              'スクロールフラグ
    Private _scrollBaseY As Integer = 0                                 'スクロール基点（Ｙ軸）
    Private _scrollBasePosition As Integer = 0                          '表示基点カレント
    ''' <summary>
    ''' Row number at the top of the visible area; valid values run from 1 to
    ''' RowLength-VisibleRow+1.
    ''' </summary>
    Private _currentPosition As Integer = 1                             '表示基点カレント

    '各行の幅
    Private barHeight As Integer = 29

    '行数変更イベント
    Public Event RowLengthChanged(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs)
    '表示行数変更イベント
    Public Event VisibleRowChanged(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs)
    '選択行数変更イベント
    Public Event SelectedRowChanged(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs)

#Region "プロパティ"

    ''' <summary>
    ''' Delegated to the title row control; this table keeps no copy of it.
    ''' </summary>
    <DefaultValue(0)> _
    <RefreshPropertiesAttribute(RefreshProperties.Repaint)> _
    Public Property RowForeColor() As Color
        Get
            Return Me.RegisterGoodsRowTitle1.RowForeColor
        End Get
        Set(ByVal value As Color)
            Me.RegisterGoodsRowTitle1.RowForeColor = value
        End Set
    End Property


    <DefaultValue("商品名")> _
    <RefreshPropertiesAttribute(RefreshProperties.Repaint)> _
    Public Property RowTitleLabel3() As String
        Get
            Return Me.RegisterGoodsRowTitle1.GoodsNameText
        End Get
        Set(ByVal value As String)
            Me.RegisterGoodsRowTitle1.GoodsNameText = value
        End Set
    End Property

    ''' <summary>
    ''' Shows or hides the thumb together with its four border labels. The getter reports only the
    ''' thumb, and the track and buttons are not affected.
    ''' </summary>
    <DefaultValue(True)> _
    <RefreshPropertiesAttribute(RefreshProperties.Repaint)> _
    Public Property VScrollVisible() As Boolean
        Get
            Return Me.VScrollBarValueLabel.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.VScrollBarValueLabel.Visible = value
            Me.Label1.Visible = value
            Me.Label2.Visible = value
            Me.Label3.Visible = value
            Me.Label4.Visible = value
        End Set
    End Property


    <DefaultValue(2)> _
    <RefreshPropertiesAttribute(RefreshProperties.Repaint)> _
    Public Property RowLength() As Integer
        Get
            Return _rowLength
        End Get
        Set(ByVal value As Integer)
            ' Rejects values below 2 or below VisibleRow, so the title row plus at least all
            ' visible rows always exist.
            If _rowLength = value Or value < 2 Or value < VisibleRow Then Exit Property
            _rowLength = value
            SetRow()
            RaiseEvent RowLengthChanged(Me, New System.EventArgs())
        End Set
    End Property

    <DefaultValue(2)> _
    <RefreshPropertiesAttribute(RefreshProperties.Repaint)> _
    Public Property VisibleRow() As Integer
        Get
            Return _visibleRow
        End Get
        Set(ByVal value As Integer)
            ' Values under 2 are raised to 2, so at least one data row is visible.
            If value < 2 Then value = 2
            If _visibleRow <> value Then
                _visibleRow = value
                SetHeight()
                RaiseEvent VisibleRowChanged(Me, New EventArgs)
                If DesignMode = True AndAlso _createdHandleFlag = True Then
                End If
                ' After the height is set, RowLength follows VisibleRow but never drops below
                ' FilledRow, which is the title plus the written rows. Example: visible 5, filled
                ' 3, length 8 gives length 5; visible 2, filled 4 gives length 4.
                If value > _rowLength Then
                    Me.RowLength = value
                ElseIf value < FilledRow Then
                    Me.RowLength = FilledRow
                Else
                    Me.RowLength = value
                End If

            End If
        End Set
    End Property

    <DefaultValue(1)> _
    <RefreshPropertiesAttribute(RefreshProperties.Repaint)> _
    Public ReadOnly Property FilledRow() As Integer
        Get
            Return _filledRow
        End Get
    End Property

    ''' <summary>
    ''' Setting this scrolls the row into view through SetSelectedRow and raises SelectedRowChanged.
    ''' </summary>
    <DefaultValue(2)> _
    <RefreshPropertiesAttribute(RefreshProperties.Repaint)> _
    Public Property SelectedRow() As Integer
        Get
            Return _selectedRow

        End Get
        Set(ByVal value As Integer)
            If _selectedRow <> value Then
                If value < 0 Then Exit Property
                ' Only the title (0) or a written row can be selected; other values are ignored
                ' without an error.
                If value > _filledRow - 1 Then Exit Property
                ' Clears the highlight on the old row before marking the new one. The title row
                ' (0) has no array element, so it is skipped.
                If _selectedRow > 0 Then _registerGoodsRow(_selectedRow - 1).SelectRow = False
                _selectedRow = value
                If _selectedRow >= 0 Then SetSelectedRow(_selectedRow, True)
                RaiseEvent SelectedRowChanged(Me, New System.EventArgs())
            End If
        End Set
    End Property

#End Region

#Region "メソッド"

    ''' <summary>
    ''' Appends a row at FilledRow and returns 0.
    ''' </summary>
    Public Function WriteRowText(ByVal attribute As RegisterGoodsRow.AttributeType, _
                                           ByVal goodsName As String, _
                                           ByVal goodsPrice As Long, _
                                           ByVal goodsQuantity As Integer, _
                                           ByVal discountType As RegisterGoodsRow.DiscountAmountType, _
                                           ByVal discountAmount As Long, _
                                           ByVal amount As Long, _
                                           ByVal tax As RegisterGoodsRow.TaxType) As Integer


        Dim result As Integer = 0
        ' When every data row is written (FilledRow = RowLength), one more row is added first
        ' through the RowLength setter, which builds it in SetRow.
        If FilledRow = RowLength Then RowLength += 1

        If _filledRow > 0 Then
            '書き込み処理
            _registerGoodsRow(_filledRow - 1).RowNumber = _filledRow
            _registerGoodsRow(_filledRow - 1).Attribute = attribute
            _registerGoodsRow(_filledRow - 1).GoodsName = goodsName
            _registerGoodsRow(_filledRow - 1).GoodsPrice = goodsPrice
            _registerGoodsRow(_filledRow - 1).DiscountType = discountType
            _registerGoodsRow(_filledRow - 1).DiscountAmount = discountAmount
            _registerGoodsRow(_filledRow - 1).GoodsQuantity = goodsQuantity
            _registerGoodsRow(_filledRow - 1).Amount = amount
            _registerGoodsRow(_filledRow - 1).Tax = tax
            _registerGoodsRow(_filledRow - 1).VisibleContent = True
            ' Moves the append point so that the next call writes the following row.
            _filledRow += 1
        End If
        Return result
    End Function

    ''' <summary>
    ''' Overwrites the content of an already written row, given by its 1-based number, and returns
    ''' 0. Unlike the append overload, it leaves RowNumber and VisibleContent unchanged, and it
    ''' ignores any number from FilledRow upward.
    ''' </summary>
    Public Function WriteRowText(ByVal number As Integer, _
                                           ByVal attribute As RegisterGoodsRow.AttributeType, _
                                           ByVal goodsName As String, _
                                           ByVal goodsPrice As Integer, _
                                           ByVal goodsQuantity As Integer, _
                                           ByVal discountType As RegisterGoodsRow.DiscountAmountType, _
                                           ByVal discountAmount As Integer, _
                                           ByVal amount As Integer, _
                                           ByVal tax As RegisterGoodsRow.TaxType) As Integer

        Dim result As Integer = 0

        If number < _filledRow Then
            '書き込み処理
            _registerGoodsRow(number - 1).Attribute = attribute
            _registerGoodsRow(number - 1).GoodsName = goodsName
            _registerGoodsRow(number - 1).GoodsPrice = goodsPrice
            _registerGoodsRow(number - 1).DiscountType = discountType
            _registerGoodsRow(number - 1).DiscountAmount = discountAmount
            _registerGoodsRow(number - 1).GoodsQuantity = goodsQuantity
            _registerGoodsRow(number - 1).Amount = amount
            _registerGoodsRow(number - 1).Tax = tax
        End If

        Return result
    End Function

    ''' <summary>
    ''' Empties every written row and resets the append point to 1. Row controls stay in place, so
    ''' RowLength is unchanged; returns 0.
    ''' </summary>
    Public Function ClearRowTextAll() As Integer
        Dim resullt As Integer = 0

        If _filledRow > 1 Then
            Dim i As Integer
            ' Position 0 is below the valid range, so the next SetScroll clamps it back to 1.
            _currentPosition = 0
            SetRow()
            ' Scrolls the rows back to the top.
            TableBasePanel.Top = 0
            For i = 1 To _filledRow - 1
                '書き込み処理
                _registerGoodsRow(i - 1).RowNumber = 0
                _registerGoodsRow(i - 1).Attribute = RegisterGoodsRow.AttributeType.none
                _registerGoodsRow(i - 1).GoodsName = ""
                _registerGoodsRow(i - 1).GoodsPrice = 0
                _registerGoodsRow(i - 1).DiscountType = RegisterGoodsRow.DiscountAmountType.priceOff
                _registerGoodsRow(i - 1).DiscountAmount = 0
                _registerGoodsRow(i - 1).GoodsQuantity = 0
                _registerGoodsRow(i - 1).Amount = 0
                _registerGoodsRow(i - 1).Tax = RegisterGoodsRow.TaxType.none
                _registerGoodsRow(i - 1).VisibleContent = False
            Next
            _filledRow = 1


        End If
        Return resullt
    End Function

    ''' <summary>
    ''' With number equal to FilledRow, clears the last written row. Example: FilledRow 4 clears
    ''' array index 2 (row 3) and leaves FilledRow at 3; returns 0.
    ''' </summary>
    Public Function ClearRowText(ByVal number As Integer) As Integer
        Dim resullt As Integer = 0

        ' Does nothing when no row is written or when number is past the append point.
        If _filledRow > 1 AndAlso number <= _filledRow Then
            '書き込み処理
            _registerGoodsRow(number - 2).RowNumber = 0
            _registerGoodsRow(number - 2).Attribute = RegisterGoodsRow.AttributeType.none
            _registerGoodsRow(number - 2).GoodsName = ""
            _registerGoodsRow(number - 2).GoodsPrice = 0
            _registerGoodsRow(number - 2).DiscountType = RegisterGoodsRow.DiscountAmountType.priceOff
            _registerGoodsRow(number - 2).DiscountAmount = 0
            _registerGoodsRow(number - 2).GoodsQuantity = 0
            _registerGoodsRow(number - 2).Amount = 0
            _registerGoodsRow(number - 2).Tax = RegisterGoodsRow.TaxType.none
            _registerGoodsRow(number - 2).VisibleContent = False

            _filledRow -= 1

        End If
        Return resullt
    End Function

#End Region

    ''' <summary>
    ''' Brings the array into line with _rowLength by creating or disposing row controls, then
    ''' resizes TableBasePanel and the thumb.
    ''' </summary>
    Private Sub SetRow()
        If _rowLength > 1 Then
            Dim newRow As RegisterGoodsRow
            Dim i As Integer
            ' Grows when the array is shorter than _rowLength-1. Example: length 3 and _rowLength
            ' 6 creates indices 3 and 4.
            If _rowLength - 1 > _registerGoodsRow.Length Then
                Me.SuspendLayout()
                For i = _registerGoodsRow.Length To _rowLength - 2
                    newRow = New RegisterGoodsRow
                    _registerGoodsRow = ConcatRegisterGoodsRowArray(_registerGoodsRow, newRow)
                    ' Each row sits one 29-pixel bar plus a 1-pixel gap below the previous one, so
                    ' index i is at y = 30*i.
                    _registerGoodsRow(i).Location = New Point(0, (barHeight + 1) * i)
                    _registerGoodsRow(i).Width = RegisterGoodsRowTitle1.Width
                    AddHandler _registerGoodsRow(i).RowClick, AddressOf Me._registerGoodsRow_RowClick
                    AddHandler _registerGoodsRow(i).MouseMove, AddressOf Me.Controls_MouseMove
                    _registerGoodsRow(i).TabStop = False
                    _registerGoodsRow(i).TabIndex = RegisterGoodsRowTitle1.TabIndex + i
                    _registerGoodsRow(i).RowNumber = i + 1
                Next
                ' Panel height covers all rows with the gaps between them but none after the last.
                ' Example: 5 data rows give 30*4+29 = 149.
                Me.TableBasePanel.Height = (barHeight + 1) * (_rowLength - 2) + barHeight
                Me.TableBasePanel.Controls.AddRange(_registerGoodsRow)
                Me.SetScroll()
            ElseIf _rowLength - 1 < _registerGoodsRow.Length Then
                ' Shrinks by unhooking and disposing the surplus controls from index _rowLength-1
                ' upward.
                For i = _rowLength - 1 To _registerGoodsRow.Length - 1
                    RemoveHandler _registerGoodsRow(i).RowClick, AddressOf Me._registerGoodsRow_RowClick
                    RemoveHandler _registerGoodsRow(i).MouseMove, AddressOf Me.Controls_MouseMove
                    Me.Controls.Remove(_registerGoodsRow(i))
                    _registerGoodsRow(i).Dispose()
                    _registerGoodsRow(i) = Nothing
                    ' Each removed row that held data lowers the append point, so FilledRow never
                    ' exceeds RowLength.
                    If _filledRow > _rowLength Then _filledRow -= 1
                Next
                Me.TableBasePanel.Height = (barHeight + 1) * (_rowLength - 2) + barHeight
                ' Upper bound _rowLength-2 leaves exactly _rowLength-1 elements.
                ReDim Preserve _registerGoodsRow(_rowLength - 2)
                Me.SetScroll()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fits the control height to whole rows for _visibleRow, including the title, and places the
    ''' down button and the track to match.
    ''' </summary>
    Private Sub SetHeight()
        ' Border and other non-client height, added back so that the client area gets the computed
        ' size.
        Dim balanceHeight As Integer = Me.Height - Me.ClientSize.Height

        ' Puts the down button flush with the bottom of the last visible row. The track then fills
        ' the space between the header area and that button.
        DownButtonLabel.Top = 3 + barHeight + 3 + (barHeight + 1) * (_visibleRow - 1) + 2 - DownButtonLabel.Height - 3
        VScrollBarBaseLabel.Height = DownButtonLabel.Top - (3 + barHeight + 3 + 3)
        Me.TablePanel.Height = 3 + barHeight + 3 + (barHeight + 1) * (_visibleRow - 1) - 1 - 3
        ' Example: _visibleRow 4 gives 3+29+3+90+2 = 127 plus the border height.
        Me.Height = 3 + barHeight + 3 + (barHeight + 1) * (_visibleRow - 1) + 2 + balanceHeight
        SetScroll()
    End Sub

    ''' <summary>
    ''' Sizes the thumb to the visible fraction, clamps _currentPosition, and moves the thumb and
    ''' its border labels to it without moving the rows.
    ''' </summary>
    Private Sub SetScroll()
        Dim selectPosition As Integer

        ' Thumb height is the visible data rows over all data rows. Example: track 120, VisibleRow
        ' 3, RowLength 5 gives 118*2/4 = 59.
        VScrollBarValueLabel.Height = CInt((VScrollBarBaseLabel.Height - 2) * ((VisibleRow - 1) / (RowLength - 1)))

        '基点の補正
        Dim maxPosition As Integer
        ' Highest top row that still fills the view. Example: RowLength 6, VisibleRow 4 gives 3,
        ' showing rows 3 to 5.
        maxPosition = RowLength - VisibleRow + 1
        selectPosition = _currentPosition
        If selectPosition > maxPosition Then
            selectPosition = maxPosition
        ElseIf selectPosition < 1 Then
            selectPosition = 1
        End If

        'Position位置へ移動
        VScrollBarValueLabel.Top = CInt(VScrollBarBaseLabel.Top + ((selectPosition - 1) * (VScrollBarBaseLabel.Height / (RowLength - 1)))) + 1

        _currentPosition = selectPosition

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
    ''' Sets the highlight on row idx, then scrolls only when the selected row lies outside the
    ''' visible rows.
    ''' </summary>
    Private Sub SetSelectedRow(ByVal idx As Integer, ByVal flag As Boolean)
        If idx > 0 Then
            _registerGoodsRow(idx - 1).SelectRow = flag
        End If

        Dim selectPosition As Integer
        selectPosition = _currentPosition
        ' A row above the view is brought to the top. A row at or below
        ' currentPosition+visibleRow-1 is also set as the top, then clamped. Example: current 1,
        ' VisibleRow 4, RowLength 6, selecting 4 gives top 3.
        If _selectedRow < _currentPosition Then
            selectPosition = SelectedRow
        ElseIf _selectedRow >= _currentPosition + _visibleRow - 1 Then
            selectPosition = SelectedRow
        End If

        Dim maxPosition As Integer
        maxPosition = RowLength - VisibleRow + 1
        ' Selecting the title (0) makes the top position 0, which is clamped to 1.
        If selectPosition > maxPosition Then
            selectPosition = maxPosition
        ElseIf selectPosition < 1 Then
            selectPosition = 1
        End If

        'Position位置へ移動
        If selectPosition <> _currentPosition Then
            Dim saveTop As Integer = VScrollBarValueLabel.Top
            'ラベルのポジション

            VScrollBarValueLabel.Top = CInt(VScrollBarBaseLabel.Top + ((selectPosition - 1) * (VScrollBarBaseLabel.Height / (RowLength - 1)))) + 1
            _currentPosition = selectPosition
            ' Scrolls the rows by moving their panel up 30 pixels per row.
            TableBasePanel.Top = -(barHeight + 1) * (selectPosition - 1)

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
    ''' Returns a new array one longer than src with add appended; src itself is not resized.
    ''' </summary>
    Private Shared Function ConcatRegisterGoodsRowArray(ByVal src() As RegisterGoodsRow, ByVal add As RegisterGoodsRow) As RegisterGoodsRow()
        Try
            Dim l As New List(Of RegisterGoodsRow)
            l.AddRange(src)
            l.Add(add)
            Return l.GetRange(0, src.Length + 1).ToArray
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Must run after InitializeComponent, because it measures and lays out the designer controls.
    ''' </summary>
    Private Sub Init()
        ' Width kept for everything beside the title row; the Resize handler keeps the title at
        ' Width minus this.
        _baseWidth = Me.Width - Me.RegisterGoodsRowTitle1.Width
        ' Set before SetRow and SetHeight. Changing Height in SetHeight can raise Resize, and the
        ' Resize handler then runs its layout on the array SetRow has just built.
        _initializedComponentFlag = True

        SetRow()
        SetHeight()

        Dim ctrl As Control
        ' Forwards mouse moves from child controls to this control's own MouseMove. SetRow hooks
        ' each row the same way.
        For Each ctrl In Me.Controls
            AddHandler ctrl.MouseMove, AddressOf Me.Controls_MouseMove
        Next

        AddHandler Me.TableBasePanel.MouseMove, AddressOf Me.Controls_MouseMove

    End Sub

    Public Sub New()
        InitializeComponent()
        Init()

    End Sub


    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
        MyBase.OnHandleCreated(e)
        _createdHandleFlag = True
    End Sub
    ''' <summary>
    ''' Keeps the title width tied to the control width and lines the scroll bar up 3 pixels to its
    ''' right. It then derives VisibleRow from the client height.
    ''' </summary>
    Private Sub RegisterGoodsTable_Resize(ByVal sender As Object, _
                                          ByVal e As System.EventArgs) Handles Me.Resize
        If _initializedComponentFlag Then

            ' _baseWidth is set in Init, so this handler does nothing until the initialized flag
            ' is true.
            Me.RegisterGoodsRowTitle1.Width = Me.Width - _baseWidth

            Me.UpButtonLabel.Left = RegisterGoodsRowTitle1.Left + RegisterGoodsRowTitle1.Width + 3
            Me.VScrollBarBaseLabel.Left = UpButtonLabel.Left
            Me.VScrollBarValueLabel.Left = UpButtonLabel.Left + 1

            Me.DownButtonLabel.Left = UpButtonLabel.Left

            If _rowLength > 1 Then
                Dim i As Integer

                For i = 0 To _rowLength - 2
                    _registerGoodsRow(i).Width = Me.RegisterGoodsRowTitle1.Width
                Next
                Me.TableBasePanel.Width = Me.RegisterGoodsRowTitle1.Width
                Me.TablePanel.Width = Me.RegisterGoodsRowTitle1.Width
            End If

            ' Counts the rows that fit under the 35-pixel header area, plus the title. Example:
            ' client 140 with a 29-pixel title gives Int(105/30+1) = 4.
            Me.VisibleRow = CInt(Int((Me.ClientSize.Height - (3 + barHeight + 3)) / (RegisterGoodsRowTitle1.Height + 1) + 1))
            ' Snaps the height to whole rows. The resulting Resize computes the same VisibleRow,
            ' so no further change follows.
            SetHeight()
            Me.Invalidate()
            Me.PerformLayout()
        End If

    End Sub

    ''' <summary>
    ''' Clicking the title selects row 0 and removes the highlight from any row.
    ''' </summary>
    Private Sub RegisterGoodsRowTitle1_RowTitleClick(ByVal sender As Object, _
                                                     ByVal e As System.EventArgs) Handles RegisterGoodsRowTitle1.RowTitleClick
        SelectedRow = 0
    End Sub


    ''' <summary>
    ''' Selects by the clicked row's RowNumber. A row never written cannot be selected, because the
    ''' setter's FilledRow check rejects it, and a row reset to RowNumber 0 selects the title.
    ''' </summary>
    Private Sub _registerGoodsRow_RowClick(ByVal sender As Object, _
                                         ByVal e As System.EventArgs)

        '選択された行を取得
        Dim rowClick As RegisterGoodsRow = DirectCast(sender, RegisterGoodsRow)
        '選択イベント
        Me.SelectedRow = rowClick.RowNumber

    End Sub

    ''' <summary>
    ''' A drag starts only with the left button and only when there are more rows than fit. e.Y is
    ''' relative to the thumb.
    ''' </summary>
    Private Sub VScrollBarValueLabel_MouseDown(ByVal sender As Object, _
                                               ByVal e As System.Windows.Forms.MouseEventArgs) Handles VScrollBarValueLabel.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso RowLength > VisibleRow Then
            _scrollFlag = True
            _scrollBaseY = e.Y
            _scrollBasePosition = _currentPosition
        End If

    End Sub

    ''' <summary>
    ''' While dragging, moves the view by whole rows according to how far the pointer has travelled,
    ''' then keeps the selection inside the view.
    ''' </summary>
    Private Sub VScrollBarValueLabel_MouseMove(ByVal sender As Object, _
                                               ByVal e As System.Windows.Forms.MouseEventArgs) Handles VScrollBarValueLabel.MouseMove
        If _scrollFlag Then
            Dim selectPosition As Integer
            Dim maxPosition As Integer
            Dim scrollHeight As Double
            Dim scrollfig As Integer
            Dim mvcnt As Integer
            maxPosition = RowLength - VisibleRow + 1
            ' Track pixels per one-row step.
            scrollHeight = VScrollBarBaseLabel.Height / (RowLength - 1)
            ' Fraction of a step left over, in percent. Moves happen only between 10 and 90.
            ' Example: step 30, offset 45 gives 50, so it moves Fix(1.5) = 1 row; offset 62 gives
            ' 7, so nothing moves.
            scrollfig = System.Math.Abs(CInt(((e.Y - _scrollBaseY) Mod scrollHeight) / scrollHeight * 100))
            mvcnt = 0
            If scrollfig >= 10 AndAlso scrollfig <= 90 Then
                mvcnt = CInt(Fix((e.Y - _scrollBaseY) / scrollHeight))
            End If
            selectPosition = _currentPosition + mvcnt

            If selectPosition > maxPosition Then
                selectPosition = maxPosition
            ElseIf selectPosition < 1 Then
                selectPosition = 1
            End If

            If selectPosition <> _currentPosition Then
                Dim saveTop As Integer = VScrollBarValueLabel.Top

                'ラベルのポジション
                VScrollBarValueLabel.Top = CInt(VScrollBarBaseLabel.Top + ((selectPosition - 1) * (VScrollBarBaseLabel.Height / (RowLength - 1)))) + 1
                _currentPosition = selectPosition
                ' The thumb has moved under the pointer, so the base is shifted by the same
                ' distance. The pointer at the same screen spot then counts as zero offset.
                _scrollBaseY = e.Y - (VScrollBarValueLabel.Top - saveTop)

                'テーブル自身のポジション
                TableBasePanel.Top = -(barHeight + 1) * (selectPosition - 1)

                Label1.Left = VScrollBarValueLabel.Left - 1
                Label1.Top = VScrollBarValueLabel.Top
                Label1.Height = VScrollBarValueLabel.Height

                Label2.Left = VScrollBarValueLabel.Left
                Label2.Top = VScrollBarValueLabel.Top - 1
                Label2.Width = VScrollBarValueLabel.Width

                Label3.Left = VScrollBarValueLabel.Left + 1
                Label3.Top = VScrollBarValueLabel.Top + VScrollBarValueLabel.Height - 1
                Label3.Width = VScrollBarValueLabel.Width - 1

                Label4.Left = VScrollBarValueLabel.Left + VScrollBarValueLabel.Width - 1
                Label4.Top = VScrollBarValueLabel.Top + 1
                Label4.Height = VScrollBarValueLabel.Height - 1
            End If

            'selectedrowのカレントの設定
            If _selectedRow < _currentPosition Then
                ' Pulls the selection to the top or bottom visible row, and off the title. The
                ' setter ignores this if that row is not written. Example: VisibleRow 4, position
                ' 3, selection 1 moves to 3.
                SelectedRow = _currentPosition
            ElseIf _selectedRow >= _currentPosition + _visibleRow - 1 Then
                SelectedRow = _currentPosition + _visibleRow - 2
            End If
        End If

    End Sub


    ''' <summary>
    ''' Ends the drag; later mouse moves over the thumb no longer scroll.
    ''' </summary>
    Private Sub VScrollBarValueLabel_MouseUp(ByVal sender As Object, _
                                             ByVal e As System.Windows.Forms.MouseEventArgs) Handles VScrollBarValueLabel.MouseUp
        _scrollFlag = False

    End Sub

    ''' <summary>
    ''' Steps the selection up. Going below the title is ignored by the setter, and the view scrolls
    ''' along.
    ''' </summary>
    Private Sub UpButtonLabel_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles UpButtonLabel.Click
        SelectedRow = SelectedRow - 1
    End Sub


    ''' <summary>
    ''' Steps the selection down; the setter stops it at the last written row.
    ''' </summary>
    Private Sub DownButtonLabel_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles DownButtonLabel.Click
        SelectedRow = SelectedRow + 1
    End Sub

    ''' <summary>
    ''' Highlights the button or thumb under the pointer.
    ''' </summary>
    Private Sub ButtonLabel_MouseEnter(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles UpButtonLabel.MouseEnter, DownButtonLabel.MouseEnter, VScrollBarValueLabel.MouseEnter
        Dim sndr As Label = DirectCast(sender, Label)
        sndr.BackColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Restores the resting color: the thumb uses its own color, and the buttons share another.
    ''' </summary>
    Private Sub ButtonLabel_MouseLeave(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles UpButtonLabel.MouseLeave, DownButtonLabel.MouseLeave, VScrollBarValueLabel.MouseLeave
        Dim sndr As Label = DirectCast(sender, Label)
        If Not sndr.Equals(VScrollBarValueLabel) Then
            sndr.BackColor = Color.WhiteSmoke
        Else
            sndr.BackColor = Color.Lavender
        End If
    End Sub


    ''' <summary>
    ''' Raises this control's MouseMove for moves over child controls and rows, with coordinates
    ''' still relative to the child.
    ''' </summary>
    Private Sub Controls_MouseMove(ByVal sender As Object, _
                             ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.OnMouseMove(e)
    End Sub
End Class
