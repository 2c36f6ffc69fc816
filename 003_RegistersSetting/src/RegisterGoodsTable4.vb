''' <summary>
''' A scrollable table control of goods stock rows: a fixed title row (RegisterGoodsRowTitle1) sits
''' above a panel of RegisterGoodsRow4 controls, beside a scrollbar drawn from labels. RowLength
''' counts the title plus the data rows and sizes the row array through SetRow, and VisibleRow sets
''' the control height through SetHeight. Both end in SetScroll, which clamps the top row
''' _currentPosition and moves the panel and the thumb. WriteRowText appends or overwrites rows,
''' growing RowLength when every row is filled, and SelectedRow highlights one filled row and
''' scrolls it into view. Row numbers are 1-based with 0 meaning the title, so row n lives at array
''' index n - 1.
''' </summary>
Public Class RegisterGoodsTable4

    Private _initializedComponentFlag As Boolean
    Private _createdHandleFlag As Boolean
    ''' <summary>
    ''' Width of everything beside the title row, taken once in Init; Resize keeps the title width
    ''' at Width minus this.
    ''' </summary>
    Private _baseWidth As Integer = 0
    ''' <summary>
    ''' Counts the title row too, so the row array always holds _rowLength - 1 data rows.
    ''' </summary>
    Private _rowLength As Integer = 2
    Private _registerGoodsRow() As RegisterGoodsRow4 = New RegisterGoodsRow4() {}
    ''' <summary>
    ''' Also counts the title row, so _visibleRow - 1 data rows fit in view.
    ''' </summary>
    Private _visibleRow As Integer = 2
    ''' <summary>
    ''' Number of the next row to fill; rows 1 to _filledRow - 1 hold data, so 1 means empty.
    ''' </summary>
    Private _filledRow As Integer = 1
    ''' <summary>
    ''' 0 selects the title, that is no data row; otherwise a row number between 1 and _filledRow -
    ''' 1.
    ''' </summary>
    Private _selectedRow As Integer = 0
    ''' <summary>
    ''' Thumb drag state: set on MouseDown, used by MouseMove, cleared on MouseUp.
    ''' </summary>
    Private _scrollFlag As Boolean = False
    Private _scrollBaseY As Integer = 0
    Private _scrollBasePosition As Integer = 0
    ''' <summary>
    ''' Number of the data row shown at the top, kept between 1 and _rowLength - _visibleRow + 1 by
    ''' SetScroll.
    ''' </summary>
    Private _currentPosition As Integer = 1
    ''' <summary>
    ''' Pixel height of one row; rows are spaced barHeight + 1 apart, so 33 pixels.
    ''' </summary>
    Private barHeight As Integer = 32

    Public Event RowLengthChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event VisibleRowChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event SelectedRowChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    <System.ComponentModel.DefaultValueAttribute(2)> _
    <System.ComponentModel.RefreshPropertiesAttribute(System.ComponentModel.RefreshProperties.Repaint)> _
    Public Property RowLength() As Integer
        Get
            Return _rowLength
        End Get
        Set(ByVal value As Integer)
            '値の再設定時に行う処理を記述する
            If _rowLength = value Or value < 2 Or value < Me.VisibleRow Then
                Return
            End If

            _rowLength = value
            ' SetRow creates or disposes row controls so the array matches the new count.
            SetRow()
            RaiseEvent RowLengthChanged(Me, New System.EventArgs)
        End Set
    End Property

    <System.ComponentModel.DefaultValueAttribute(2)> _
    <System.ComponentModel.RefreshPropertiesAttribute(System.ComponentModel.RefreshProperties.Repaint)> _
    Public Property VisibleRow() As Integer
        Get
            Return _visibleRow
        End Get
        Set(ByVal value As Integer)
            '値の再設定時に行う処理を記述する
            If value < 2 Then
                value = 2
            End If
            If _visibleRow = value Then
                Return
            End If

            _visibleRow = value
            SetHeight()
            RaiseEvent VisibleRowChanged(Me, New System.EventArgs)

            ' Resizes RowLength to fit: it grows to the visible count, is never cut below the
            ' filled rows, and otherwise shrinks to the visible count. Example: with RowLength 10
            ' and FilledRow 4, VisibleRow 6 gives RowLength 6, but VisibleRow 3 gives RowLength 4.
            If value > _rowLength Then
                RowLength = value
            ElseIf value < Me.FilledRow Then
                Me.RowLength = Me.FilledRow
            Else
                RowLength = value
            End If
        End Set
    End Property

    <System.ComponentModel.DefaultValueAttribute(1)> _
    <System.ComponentModel.RefreshPropertiesAttribute(System.ComponentModel.RefreshProperties.Repaint)> _
    Public ReadOnly Property FilledRow() As Integer
        Get
            Return _filledRow
        End Get
    End Property

    <System.ComponentModel.DefaultValueAttribute(2)> _
    <System.ComponentModel.RefreshPropertiesAttribute(System.ComponentModel.RefreshProperties.Repaint)> _
    Public Property SelectedRow() As Integer
        Get
            Return _selectedRow
        End Get
        Set(ByVal value As Integer)
            ' Only 0 or a filled row is accepted; anything else is dropped without an event, which
            ' stops the Up and Down buttons at both ends.
            If _selectedRow = value Then Return
            If value < 0 Then Return
            If value > _filledRow - 1 Then Return

            ' Clears the highlight of the old row; the title (0) has no row control to clear.
            If _selectedRow > 0 Then _registerGoodsRow(_selectedRow - 1).SelectRow = False
            _selectedRow = value
            ' SetSelectedRow highlights the row and scrolls so it is in view.
            If _selectedRow >= 0 Then SetSelectedRow(_selectedRow, True)
            RaiseEvent SelectedRowChanged(Me, New System.EventArgs)
        End Set
    End Property

    Public Function WriteRowText(ByVal goodsName As String, ByVal capacity As Double, ByVal caseAmount As Integer, _
                                 ByVal lastMonthStock As Double, ByVal receiptStock As Double, ByVal soldStock As Double, _
                                 ByVal calcStock As Double, ByVal realStockPrint As Boolean, ByVal realStock As Double, ByVal differenceStock As Double, _
                                 ByVal realstockinputday As Date, ByVal inputDayStock As Double) As Integer
        Dim functionReturnValue As Integer = 0


        ' When every data row is full, the table grows by one row. _currentPosition is set past
        ' the end first so the SetScroll inside SetRow clamps it to the last page. Example:
        ' RowLength 5, VisibleRow 3 gives a top row of 6 - 3 + 1 = 4.
        If Me.FilledRow = Me.RowLength Then
            Me._currentPosition = Me.RowLength  'touroku
            Me.RowLength += 1
        End If
        If Me._filledRow > 0 Then
            ' Writes into the next empty row through the numbered overload, which accepts number
            ' equal to _filledRow for this reason.
            Me._registerGoodsRow(_filledRow - 1).RowNumber = Me._filledRow
            Me.WriteRowText(Me._filledRow, Me._filledRow, goodsName, capacity, caseAmount, lastMonthStock, receiptStock, soldStock, _
                            calcStock, realStockPrint, realStock, differenceStock, realstockinputday, inputDayStock)
            Me._registerGoodsRow(_filledRow - 1).VisibleContent = True
            ' Only after the row is written is it counted as filled; the return value is always 0.
            Me._filledRow += 1
        End If

        Return functionReturnValue
    End Function

    Public Function WriteRowText(ByVal number As Integer, ByVal printNumber As Integer, ByVal goodsName As String, ByVal capacity As Double, ByVal caseAmount As Integer, _
                                 ByVal lastMonthStock As Double, ByVal receiptStock As Double, ByVal soldStock As Double, _
                                 ByVal calcStock As Double, ByVal realStockPrint As Boolean, ByVal realStock As Double, ByVal differenceStock As Double, _
                                 ByVal realstockinputday As Date, ByVal inputDayStock As Double) As Integer
        Dim functionReturnValue As Integer = 0

        ' number is 1-based and only the upper bounds are checked, so callers pass 1 or more.
        ' Writing is allowed up to _filledRow, the next empty row, but this overload never changes
        ' _filledRow.
        If number <= Me._filledRow AndAlso number <= Me._registerGoodsRow.Length Then
            ' A printNumber of 0 or less keeps the row's current displayed number.
            If printNumber > 0 AndAlso printNumber <> Me._registerGoodsRow(number - 1).RowNumber Then
                Me._registerGoodsRow(number - 1).RowNumber = printNumber
            End If
            Me._registerGoodsRow(number - 1).GoodsName = goodsName
            Me._registerGoodsRow(number - 1).Capacity = capacity
            Me._registerGoodsRow(number - 1).CaseAmount = caseAmount
            Me._registerGoodsRow(number - 1).LastMonthStock = lastMonthStock
            Me._registerGoodsRow(number - 1).ReceiptStock = receiptStock
            Me._registerGoodsRow(number - 1).SoldStock = soldStock
            Me._registerGoodsRow(number - 1).CalcStock = calcStock
            Me._registerGoodsRow(number - 1).RealStockPrint = realStockPrint
            Me._registerGoodsRow(number - 1).RealStock = realStock
            Me._registerGoodsRow(number - 1).DifferenceStock = differenceStock
            Me._registerGoodsRow(number - 1).RealStockInputDay = realstockinputday
            Me._registerGoodsRow(number - 1).InputDayStock = inputDayStock


        End If

        Return functionReturnValue
    End Function


    Public Function ClearRowTextAll() As Integer
        Dim functionReturnValue As Integer = 0

        Dim I As Integer
        ' Only acts when at least one row is filled. Row controls stay in place: RowLength is not
        ' reduced, only their contents are blanked.
        If Me._filledRow > 1 Then
            ' Selecting the title clears the highlight before the rows are blanked.
            Me.SelectedRow = 0
            Me._currentPosition = 1
            SetRow()
            ' SetRow only rescrolls when the row count changes, so the view is put back at the
            ' top directly.
            SetScroll()
            For I = 1 To Me._filledRow - 1
                Me.WriteRowText(I, I, "", 0, 0, 0, 0, 0, 0, False, 0, 0, #12:00:00 AM#, 0)
                ' The blanking write above sets RowNumber to I, so it is zeroed afterwards; a
                ' click on a cleared row then selects 0.
                Me._registerGoodsRow(I - 1).RowNumber = 0
            Next

            ' The next WriteRowText append starts again at row 1.
            Me._filledRow = 1
        End If

        Return functionReturnValue
    End Function

    ''' <summary>
    ''' Scrolls the view by one row while leaving the selection unchanged; SetScroll clamps the
    ''' position, so calls past either end do nothing.
    ''' </summary>
    Public Sub ScrollUpNonSelect()
        _currentPosition -= 1
        SetScroll()
    End Sub

    Public Sub ScrollDownNonSelect()
        _currentPosition += 1
        SetScroll()
    End Sub

    Public Sub ScrollEndNonSelect()
        ' Any value past the end works, because SetScroll clamps it to the last page.
        _currentPosition = _rowLength
        SetScroll()
    End Sub

    Private Sub SetRow()
        Dim i As Integer

        ' Nothing happens when the array already holds _rowLength - 1 rows.
        If _rowLength > 1 Then
            If _rowLength - 1 > _registerGoodsRow.Length Then
                Me.SuspendLayout()
                ' Each new row is placed at (barHeight + 1) * i inside TableBasePanel. It forwards
                ' clicks to the selection logic and mouse moves to the control. It gets the next
                ' row number.
                For i = _registerGoodsRow.Length To _rowLength - 2
                    Dim registerGoodsRow As RegisterGoodsRow4 = New RegisterGoodsRow4
                    ' Each call copies the whole array to add one row.
                    _registerGoodsRow = ConcatRegisterGoodsRowArray(_registerGoodsRow, registerGoodsRow)
                    _registerGoodsRow(i).Location = New Point(0, (barHeight + 1) * i)
                    _registerGoodsRow(i).Width = Me.RegisterGoodsRowTitle1.Width
                    AddHandler _registerGoodsRow(i).RowClick, AddressOf _registerGoodsRow_RowClick
                    AddHandler _registerGoodsRow(i).MouseMove, AddressOf Controls_MouseMove

                    _registerGoodsRow(i).TabStop = False
                    _registerGoodsRow(i).TabIndex = Me.RegisterGoodsRowTitle1.TabIndex + i
                    _registerGoodsRow(i).RowNumber = i + 1

                Next
                ' Panel height for n = _rowLength - 1 rows is 33 * (n - 1) + 32. Example:
                ' RowLength 5 gives 4 rows and 131 pixels.
                Me.TableBasePanel.Height = (barHeight + 1) * (_rowLength - 2) + barHeight
                Me.TableBasePanel.Controls.AddRange(Me._registerGoodsRow)
                SetScroll()
            ElseIf _rowLength - 1 < _registerGoodsRow.Length Then
                ' Surplus rows are unhooked and disposed from the end. _filledRow drops with each
                ' one while it exceeds _rowLength, so at most every remaining row counts as
                ' filled.
                For i = _rowLength - 1 To _registerGoodsRow.Length - 1
                    RemoveHandler _registerGoodsRow(i).RowClick, AddressOf _registerGoodsRow_RowClick
                    RemoveHandler _registerGoodsRow(i).MouseMove, AddressOf Controls_MouseMove
                    Me.Controls.Remove(_registerGoodsRow(i))
                    _registerGoodsRow(i).Dispose()
                    _registerGoodsRow(i) = Nothing
                    If _filledRow > _rowLength Then
                        _filledRow -= 1
                    End If
                Next
                Me.TableBasePanel.Height = (barHeight + 1) * (_rowLength - 2) + barHeight
                ' An upper bound of _rowLength - 2 leaves an array length of _rowLength - 1.
                ReDim Preserve _registerGoodsRow(_rowLength - 2)
                SetScroll()
            End If

        End If

    End Sub

    Private Sub SetHeight()
        Dim loadSpace As Integer = 0

        ' Border and caption height, kept so the client area gets exactly the rows' height.
        loadSpace = Me.Height - Me.ClientSize.Height
        ' Client layout: 3 pixels of margin, the 32-pixel title, 3 pixels of gap, 33 pixels per
        ' visible data row, and 2 more. Example: VisibleRow 5 gives 3 + 32 + 3 + 132 + 2 = 172.
        ' The down button sits 3 pixels above that bottom, and the scrollbar track fills the space
        ' from pixel 41 down to the button.
        DownButtonLabel.Top = 3 + barHeight + 3 + (barHeight + 1) * (_visibleRow - 1) + 2 - DownButtonLabel.Height - 3
        VScrollBarBaseLabel.Height = DownButtonLabel.Top - (3 + barHeight + 3 + 3)
        TablePanel.Height = 3 + barHeight + 3 + (barHeight + 1) * (_visibleRow - 1) - 1 - 3
        Me.Height = 3 + barHeight + 3 + (barHeight + 1) * (_visibleRow - 1) + 2 + loadSpace
        SetScroll()
    End Sub

    Private Sub SetScroll()
        ' Thumb height is the track height times the share of data rows in view. Example: track
        ' 100, VisibleRow 5, RowLength 9 gives 98 * 4 / 8 = 49. RowLength is at least 2, so the
        ' divisor is never zero.
        VScrollBarValueLabel.Height = CInt((VScrollBarBaseLabel.Height - 2) * ((_visibleRow - 1) / (_rowLength - 1)))
        Dim tmpPosition As Integer
        Dim tmpMaxPosition As Integer = _rowLength - _visibleRow + 1

        tmpPosition = _currentPosition

        If tmpPosition > tmpMaxPosition Then
            tmpPosition = tmpMaxPosition
        ElseIf tmpPosition < 1 Then
            tmpPosition = 1
        End If

        ' Each row step moves the thumb by the track height / (RowLength - 1). With the numbers
        ' above, top row 3 puts the thumb 2 * 12.5 + 1 = 26 pixels below the track top.
        VScrollBarValueLabel.Top = CInt(VScrollBarBaseLabel.Top + (tmpPosition - 1) * (VScrollBarBaseLabel.Height / (_rowLength - 1))) + 1
        _currentPosition = tmpPosition

        ' Scrolls by shifting the whole row panel up by 33 pixels per hidden row.
        TableBasePanel.Top = (-(barHeight + 1)) * (tmpPosition - 1)

        ' Label1 to Label4 are placed along the left, top, bottom and right edges of the thumb,
        ' framing it.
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

    Private Sub SetSelectedRow(ByVal idx As Integer, ByVal flag As Boolean)
        Dim tmpPosition As Integer

        If idx > 0 Then _registerGoodsRow(idx - 1).SelectRow = flag
        tmpPosition = _currentPosition

        ' The data rows in view run from _currentPosition to _currentPosition + _visibleRow - 2. A
        ' selection outside that range is scrolled to the top of the view, then clamped. Example:
        ' top row 1, VisibleRow 5, selecting row 5 moves the top row to 5 or to the last page.
        ' Selecting 0 clamps to 1.
        If _selectedRow < _currentPosition Then
            tmpPosition = SelectedRow
        ElseIf _selectedRow >= _currentPosition + _visibleRow - 1 Then
            tmpPosition = SelectedRow
        End If

        Dim tmpMaxPosition As Integer = _rowLength - _visibleRow + 1
        If tmpPosition > tmpMaxPosition Then
            tmpPosition = tmpMaxPosition
        ElseIf tmpPosition < 1 Then
            tmpPosition = 1
        End If

        ' Unlike SetScroll, this leaves the thumb height alone, because the row counts have not
        ' changed.
        If tmpPosition <> _currentPosition Then
            Dim baseTop As Integer = VScrollBarValueLabel.Top
            VScrollBarValueLabel.Top = CInt(VScrollBarBaseLabel.Top + (tmpPosition - 1) * (VScrollBarBaseLabel.Height / (_rowLength - 1))) + 1
            _currentPosition = tmpPosition
            TableBasePanel.Top = (-(barHeight + 1)) * (tmpPosition - 1)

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
    ''' Returns a new array with add after every element of src; the Catch only rethrows.
    ''' </summary>
    Private Shared Function ConcatRegisterGoodsRowArray(ByVal src As RegisterGoodsRow4(), ByVal add As RegisterGoodsRow4) As RegisterGoodsRow4()
        Try
            ' 結合作業用のオブジェクトを生成する
            Dim lst As New List(Of RegisterGoodsRow4)
            ' 配列を追加する
            lst.AddRange(src)
            ' 項目を追加する
            lst.Add(add)
            ' 結合された配列を返す
            Return lst.GetRange(0, src.Length + 1).ToArray()
        Catch ex As Exception
            Throw
        Finally

        End Try
    End Function

    Private Sub Init()
        ' Must run after InitializeComponent, because it reads the designer's widths.
        Me._baseWidth = Me.Width - Me.RegisterGoodsRowTitle1.Width

        ' Set before SetHeight, so the Resize that SetHeight's height change raises is already
        ' handled by the resize handler.
        Me._initializedComponentFlag = True
        SetRow()
        SetHeight()

        Dim ctrl As Control
        ' Every direct child, and the row panel, passes mouse moves up to the control's own
        ' MouseMove.
        For Each ctrl In Me.Controls
            AddHandler ctrl.MouseMove, AddressOf Controls_MouseMove
        Next
        AddHandler Me.TableBasePanel.MouseMove, AddressOf Controls_MouseMove
    End Sub

    Public Sub New()

        ' この呼び出しは、Windows フォーム コントロール デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Init()

    End Sub

    Protected Overrides Sub OnHandleCreated(ByVal e As System.EventArgs)
        MyBase.OnHandleCreated(e)
        Me._createdHandleFlag = True
    End Sub

    Private Sub RegisterGoodsTable_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Ignored until Init has run, because the row array and _baseWidth are not ready before
        ' then.
        If Me._initializedComponentFlag Then
            ' Only the title and the row widths stretch; the scrollbar column keeps its width and
            ' moves to 3 pixels right of the title.
            Me.RegisterGoodsRowTitle1.Width = Me.Width - Me._baseWidth
            Me.UpButtonLabel.Left = Me.RegisterGoodsRowTitle1.Left + Me.RegisterGoodsRowTitle1.Width + 3
            Me.VScrollBarBaseLabel.Left = UpButtonLabel.Left
            Me.VScrollBarValueLabel.Left = Me.UpButtonLabel.Left + 1
            Me.DownButtonLabel.Left = Me.UpButtonLabel.Left
            If Me._rowLength > 1 Then
                For i As Integer = 0 To Me._rowLength - 2
                    Me._registerGoodsRow(i).Width = Me.RegisterGoodsRowTitle1.Width
                Next
                Me.TableBasePanel.Width = Me.RegisterGoodsRowTitle1.Width
                Me.TablePanel.Width = Me.RegisterGoodsRowTitle1.Width

            End If
            ' Fits as many whole rows as the client height allows. Example: client height 172 with
            ' a 32-pixel title gives Int((172 - 38) / 33) + 1 = 5.
            Me.VisibleRow = CInt(Int((Me.ClientSize.Height - (3 + barHeight + 3)) / (Me.RegisterGoodsRowTitle1.Height + 1) + 1))
            ' Also snaps the height when VisibleRow did not change. The nested Resize this raises
            ' computes the same VisibleRow when the title height equals barHeight: 40 + 33 * (v -
            ' 1) gives back v. So it settles.
            SetHeight()

            Me.Invalidate()
            Me.PerformLayout()


        End If
    End Sub

    Private Sub RegisterGoodsRowTitle1_RowTitleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RegisterGoodsRowTitle1.RowTitleClick
        Me.SelectedRow = 0
    End Sub

    Private Sub _registerGoodsRow_RowClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim registerGoodsRow As RegisterGoodsRow4 = CType(sender, RegisterGoodsRow4)
        ' The row's RowNumber is its position only while filled. The setter ignores rows that are
        ' unfilled or whose number was cleared to 0.
        Me.SelectedRow = registerGoodsRow.RowNumber
    End Sub

    Private Sub VScrollBarValueLabel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VScrollBarValueLabel.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Dragging starts only when some rows are out of view.
            If Me.RowLength > Me.VisibleRow Then
                Me._scrollFlag = True
                Me._scrollBaseY = e.Y
                Me._scrollBasePosition = Me._currentPosition
            End If
        End If
    End Sub

    Private Sub VScrollBarValueLabel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VScrollBarValueLabel.MouseMove
        If Me._scrollFlag Then
            Dim tmpPosition As Integer
            Dim tmpMinPosition As Integer = 1
            Dim tmpMaxPosition As Integer = Me._rowLength - Me._visibleRow + 1
            Dim scrollSize As Integer
            Dim move As Integer
            Dim b As Integer
            ' Pixels of track per row, at least 1. b is the drag remainder past whole rows, as a
            ' percent of one row.
            scrollSize = Math.Max(1, CInt(Int(VScrollBarBaseLabel.Height / (_rowLength - 1))))
            b = Math.Abs(CInt(((e.Y - _scrollBaseY) Mod scrollSize) / scrollSize * 100))

            ' Moves by whole rows only when the remainder lies between 10% and 90%. Example: with
            ' 20 pixels per row, a drag of 25 gives b 25 and a move of 1. A drag of 21 gives b 5
            ' and no move, and a drag of 10 gives Fix(0.5), also no move.
            If b >= 10 AndAlso b <= 90 Then
                move = CInt(Fix((e.Y - _scrollBaseY) / scrollSize))
            Else
                move = 0
            End If
            tmpPosition = _currentPosition + move
            If tmpPosition > tmpMaxPosition Then
                tmpPosition = tmpMaxPosition
            ElseIf tmpPosition < tmpMinPosition Then
                tmpPosition = tmpMinPosition
            End If

            If tmpPosition <> _currentPosition Then
                Dim baseTop As Integer = Me.VScrollBarValueLabel.Top
                VScrollBarValueLabel.Top = CInt(VScrollBarBaseLabel.Top + (tmpPosition - 1) * (VScrollBarBaseLabel.Height / (_rowLength - 1))) + 1
                _currentPosition = tmpPosition
                ' Shifts the drag origin by the distance the thumb moved, so later moves are
                ' measured from the thumb's new place.
                _scrollBaseY = e.Y - (VScrollBarValueLabel.Top - baseTop)
                TableBasePanel.Top = (-(barHeight + 1)) * (tmpPosition - 1)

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

            ' Keeps the selection among the rows in view: the top row, or the last one shown. The
            ' SelectedRow setter ignores either if that row is unfilled.
            If _selectedRow < _currentPosition Then
                SelectedRow = _currentPosition
            ElseIf Me._selectedRow >= Me._currentPosition + Me._visibleRow - 1 Then
                SelectedRow = Me._currentPosition + Me._visibleRow - 2
            End If
        End If
    End Sub


    Private Sub VScrollBarValueLabel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VScrollBarValueLabel.MouseUp
        Me._scrollFlag = False
    End Sub


    Private Sub UpButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpButtonLabel.Click
        ' The setter rejects -1 and rows past the filled ones, so the selection stops at the title
        ' and at the last filled row.
        Me.SelectedRow = Me.SelectedRow - 1
    End Sub

    Private Sub DownButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DownButtonLabel.Click
        Me.SelectedRow = Me.SelectedRow + 1
    End Sub


    Private Sub ButtonLabel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpButtonLabel.MouseEnter, _
    DownButtonLabel.MouseEnter, VScrollBarValueLabel.MouseEnter
        CType(sender, Label).BackColor = Color.Blue
    End Sub

    Private Sub ButtonLabel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpButtonLabel.MouseLeave, _
    DownButtonLabel.MouseLeave, VScrollBarValueLabel.MouseLeave
        ' Buttons return to WhiteSmoke and the thumb to Lavender after the blue hover color.
        If Not CType(sender, Label).Equals(VScrollBarValueLabel) Then
            CType(sender, Label).BackColor = Color.WhiteSmoke
        Else
            CType(sender, Label).BackColor = Color.Lavender
        End If
    End Sub


    Private Sub Controls_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The event arguments are passed as received, so their coordinates are relative to the
        ' child control that raised them.
        Me.OnMouseMove(e)
    End Sub
End Class
