''' <summary>
''' Shows a scrollable table of goods rows under a fixed title row, with its own scroll bar built
''' from labels, and lets callers append, overwrite and clear row contents. Row counts include the
''' title row, so RowLength n means n - 1 data row controls. SelectedRow and the scroll position are
''' 1-based data row numbers, and 0 means the title. Setting RowLength builds or disposes row
''' controls in SetRow, and setting VisibleRow or resizing snaps the height to whole rows in
''' SetHeight. Both then call SetScroll, which clamps the position and moves the row panel and the
''' thumb. Clicks, the arrow labels and thumb drags all select through the SelectedRow setter, which
''' also scrolls the chosen row into view.
''' </summary>
Public Class RegisterGoodsTable3

#Region " フィールド "

    ''' <summary>
    ''' Set by Init before its first layout pass; until then the Resize handler returns at once.
    ''' </summary>
    Private _initializedComponentFlag As Boolean
    Private _createdHandleFlag As Boolean
    ''' <summary>
    ''' Width of everything right of the title row, taken once in Init; Resize keeps it fixed and
    ''' gives the title row the rest.
    ''' </summary>
    Private _baseWidth As Integer = 0
    ''' <summary>
    ''' Total rows including the title row, never below 2 through the property; the data row
    ''' controls number one less.
    ''' </summary>
    Private _rowLength As Integer = 2
    ''' <summary>
    ''' Data row controls only; index i holds row number i + 1 and sits at y = 36 * i inside
    ''' TableBasePanel.
    ''' </summary>
    Private _registerGoodsRow() As RegisterGoodsRow3 = New RegisterGoodsRow3() {}
    ''' <summary>
    ''' Rows that fit in the height, title included; 5 means four data rows are shown at a time.
    ''' </summary>
    Private _visibleRow As Integer = 2
    ''' <summary>
    ''' One more than the count of written data rows, i.e. the number of the next row to write; 1
    ''' means nothing is written.
    ''' </summary>
    Private _filledRow As Integer = 1
    ''' <summary>
    ''' 1-based number of the highlighted data row; 0 means the title row and no highlight.
    ''' </summary>
    Private _selectedRow As Integer = 0

    ''' <summary>
    ''' Drag state for the scroll thumb: the flag is set only between a left MouseDown and MouseUp,
    ''' and the base Y is the pointer position in thumb coordinates from which step offsets are
    ''' measured.
    ''' </summary>
    Private _scrollFlag As Boolean = False
    Private _scrollBaseY As Integer = 0
    Private _scrollBasePosition As Integer = 0
    ''' <summary>
    ''' 1-based number of the data row shown at the top, kept between 1 and RowLength - VisibleRow +
    ''' 1 by each routine that applies it.
    ''' </summary>
    Private _currentPosition As Integer = 1

#End Region

#Region " 定数 "

    ''' <summary>
    ''' Height of one row in pixels; rows are spaced barHeight + 1 apart, the extra pixel being the
    ''' gap between them.
    ''' </summary>
    Private barHeight As Integer = 35

#End Region

#Region " イベント "

    Public Event RowLengthChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event VisibleRowChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event SelectedRowChanged(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region " コンストラクタ "

    Public Sub New()
        InitializeComponent()
        Init()
    End Sub

#End Region

#Region " プロパティ "

    ''' <summary>
    ''' Changes are ignored when equal, below 2 or below VisibleRow, so the table never has fewer
    ''' rows than fit; an accepted value rebuilds the row controls before the event is raised.
    ''' </summary>
    <System.ComponentModel.DefaultValue(2)> _
        <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
        Public Property [RowLength]() As Integer
        Get
            Return _rowLength
        End Get
        Set(ByVal Value As Integer)
            If _rowLength = Value Or Value < 2 Or Value < Me.VisibleRow Then Return
            _rowLength = Value
            Me.SetRow()
            RaiseEvent RowLengthChanged(Me, New EventArgs())
        End Set
    End Property
    ''' <summary>
    ''' Visible
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
    <System.ComponentModel.DefaultValue(2)> _
    Public Property [VisibleRow]() As Integer
        Get
            Return _visibleRow
        End Get
        Set(ByVal Value As Integer)
            If Value < 2 Then Value = 2
            If _visibleRow = Value Then Return
            _visibleRow = Value
            Me.SetHeight()
            RaiseEvent VisibleRowChanged(Me, New EventArgs())

            ' After the height is set, the row count follows: it grows to fit the view, stays at
            ' FilledRow when the view is smaller than the written rows, and otherwise shrinks to
            ' the view. With RowLength 10 and FilledRow 4, VisibleRow 6 gives RowLength 6 and
            ' VisibleRow 3 gives RowLength 4.
            If Value > _rowLength Then
                Me.RowLength = Value
            ElseIf Value < Me.FilledRow Then
                Me.RowLength = Me.FilledRow
            Else
                Me.RowLength = Value
            End If
        End Set
    End Property
    <System.ComponentModel.DefaultValue(1)> _
        <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
        Public ReadOnly Property [FilledRow]() As Integer
        Get
            Return _filledRow
        End Get
    End Property
    <System.ComponentModel.DefaultValue(2)> _
    <System.ComponentModel.RefreshProperties(System.ComponentModel.RefreshProperties.Repaint)> _
    Public Property [SelectedRow]() As Integer
        Get
            Return _selectedRow
        End Get
        Set(ByVal Value As Integer)
            ' Only 0 to FilledRow - 1 are accepted, so unwritten rows cannot be selected, and
            ' rejected values raise no event. The old highlight is cleared before the new one is
            ' set, and SetSelectedRow then scrolls the new row into view.
            If _selectedRow = Value Then Return
            If Value < 0 Then Return
            If Value > _filledRow - 1 Then Return
            If _selectedRow > 0 Then _registerGoodsRow(_selectedRow - 1).SelectRow = False
            _selectedRow = Value
            If _selectedRow >= 0 Then Me.SetSelectedRow(_selectedRow, True)
            RaiseEvent SelectedRowChanged(Me, New EventArgs())
        End Set
    End Property

#End Region

#Region " メソッド 非公開 "

    ''' <summary>
    ''' コントロールの初期化処理を実行します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init()

        ' _baseWidth must be read before anything resizes the title row. The flag is set before
        ' SetRow and SetHeight because the height change in SetHeight can raise Resize, which then
        ' lays out the scroll bar and row widths.
        Me._baseWidth = Me.Width - Me.RegisterGoodsRowTitle1.Width
        Me._initializedComponentFlag = True

        Me.SetRow()
        Me.SetHeight()

        ' Mouse moves over child controls are forwarded so the control raises its own MouseMove
        ' wherever the pointer is; rows get the same handler when SetRow creates them.
        For Each c As Control In Me.Controls
            AddHandler c.MouseMove, AddressOf Controls_MouseMove
        Next
        AddHandler Me.TableBasePanel.MouseMove, AddressOf Controls_MouseMove
    End Sub

    ''' <summary>
    ''' Brings the number of row controls to RowLength - 1, growing or shrinking from the end, and
    ''' sizes TableBasePanel to hold them. Example: RowLength 4 gives controls at y 0, 36 and 72 and
    ''' a panel height of 36 * 2 + 35 = 107.
    ''' </summary>
    Private Sub SetRow()
        If _rowLength <= 1 Then Exit Sub
        Dim i As Integer
        If _rowLength - 1 > _registerGoodsRow.Length Then
            Me.SuspendLayout()

            Dim r As RegisterGoodsRow3

            ' Each new control is appended by copying the array, then placed, numbered i + 1 and
            ' hooked to the click and mouse-move handlers; tab order follows the title row.
            For i = _registerGoodsRow.Length To _rowLength - 2
                r = New RegisterGoodsRow3()
                _registerGoodsRow = ConcatRegisterGoodsRowArray(_registerGoodsRow, r)

                _registerGoodsRow(i).Location = New Point(0, (barHeight + 1) * i)
                _registerGoodsRow(i).Width = Me.RegisterGoodsRowTitle1.Width
                AddHandler _registerGoodsRow(i).RowClick, AddressOf Me._registerGoodsRow_RowClick
                AddHandler _registerGoodsRow(i).MouseMove, AddressOf Me.Controls_MouseMove
                _registerGoodsRow(i).TabStop = False
                _registerGoodsRow(i).TabIndex = Me.RegisterGoodsRowTitle1.TabIndex + i
                _registerGoodsRow(i).RowNumber = i + 1


            Next i

            Me.TableBasePanel.Height = (barHeight + 1) * (_rowLength - 2) + barHeight

            Me.TableBasePanel.Controls.AddRange(_registerGoodsRow)

            Me.SetScroll()

        ElseIf _rowLength - 1 < _registerGoodsRow.Length Then
            For i = _rowLength - 1 To _registerGoodsRow.Length - 1

                RemoveHandler _registerGoodsRow(i).RowClick, AddressOf Me._registerGoodsRow_RowClick
                RemoveHandler _registerGoodsRow(i).MouseMove, AddressOf Me.Controls_MouseMove
                Me.Controls.Remove(_registerGoodsRow(i))
                _registerGoodsRow(i).Dispose()
                _registerGoodsRow(i) = Nothing

                ' Written rows beyond the new length are dropped from the count, so FilledRow
                ' stays at most RowLength.
                If _filledRow > _rowLength Then
                    _filledRow -= 1
                End If
            Next

            Me.TableBasePanel.Height = (barHeight + 1) * (_rowLength - 2) + barHeight

            ' ReDim takes an upper bound, so this keeps RowLength - 1 elements, the controls that
            ' were not disposed.
            ReDim Preserve _registerGoodsRow(_rowLength - 2)

            Me.SetScroll()

        End If
    End Sub

    ''' <summary>
    ''' Sizes the control for VisibleRow rows: 3 px margin, the 35 px title, 3 px, then 36 px per
    ''' data row and 2 px at the bottom, plus the border height found as Height minus
    ''' ClientSize.Height. With VisibleRow 5 the client height is 3 + 35 + 3 + 144 + 2 = 187, and
    ''' the scroll track runs from below the title to 3 px above the down button.
    ''' </summary>
    Private Sub SetHeight()

        Dim sub_Height As Integer = Me.Height - Me.ClientSize.Height

        Me.DownButtonLabel.Top = 3 + barHeight + 3 + (barHeight + 1) * (_visibleRow - 1) + 2 - Me.DownButtonLabel.Height - 3
        Me.VScrollBarBaseLabel.Height = Me.DownButtonLabel.Top - (3 + barHeight + 3 + 3)

        Me.TablePanel.Height = 3 + barHeight + 3 + (barHeight + 1) * (_visibleRow - 1) - 1 - 3
        Me.Height = 3 + barHeight + 3 + (barHeight + 1) * (_visibleRow - 1) + 2 + sub_Height

        Me.SetScroll()
    End Sub
    ''' <summary>
    ''' Applies _currentPosition after clamping it to 1 .. RowLength - VisibleRow + 1: sizes and
    ''' places the thumb, shifts TableBasePanel up by 36 px per row scrolled and redraws the thumb's
    ''' frame. Callers change _currentPosition first and rely on this clamp.
    ''' </summary>
    Private Sub SetScroll()

        ' Thumb height is the track height less 2 px, scaled by the share of data rows in view:
        ' track 143, VisibleRow 5, RowLength 20 gives 141 * 4 / 19, rounded to 30.
        Me.VScrollBarValueLabel.Height = CInt((Me.VScrollBarBaseLabel.Height - 2) * ((Me.VisibleRow - 1) / (Me.RowLength - 1)))

        Dim maxPosition As Integer = Me.RowLength - Me.VisibleRow + 1
        Dim curPosition As Integer = _currentPosition
        Dim setPosition As Integer

        If curPosition > maxPosition Then
            setPosition = maxPosition
        ElseIf curPosition < 1 Then
            setPosition = 1
        Else
            setPosition = curPosition
        End If

        ' Each position moves the thumb by track height / (RowLength - 1). Position 16 with track
        ' 143 and RowLength 20 puts it 15 * 143 / 19 ≈ 112.9 px down, rounded together with the
        ' track top, plus 1, and the panel moves to -36 * 15 = -540 so row 16 is first in view.
        Me.VScrollBarValueLabel.Top = CInt(Me.VScrollBarBaseLabel.Top + (setPosition - 1) * (Me.VScrollBarBaseLabel.Height / (Me.RowLength - 1))) + 1

        _currentPosition = setPosition

        Me.TableBasePanel.Top = (-1) * (barHeight + 1) * (setPosition - 1)

        'ラベル　上部
        Me.Label1.Left = Me.VScrollBarValueLabel.Left - 1
        ' Label1 to Label4 form the thumb's left, top, bottom and right edges.
        Me.Label1.Top = Me.VScrollBarValueLabel.Top
        Me.Label1.Height = Me.VScrollBarValueLabel.Height

        Me.Label2.Left = Me.VScrollBarValueLabel.Left - 1
        Me.Label2.Top = Me.VScrollBarValueLabel.Top
        Me.Label2.Width = Me.VScrollBarValueLabel.Width

        Me.Label3.Left = Me.VScrollBarValueLabel.Left + 1
        Me.Label3.Top = Me.VScrollBarValueLabel.Top + Me.VScrollBarValueLabel.Height - 1
        Me.Label3.Width = Me.VScrollBarValueLabel.Width - 1


        Me.Label4.Left = Me.VScrollBarValueLabel.Left + Me.VScrollBarValueLabel.Width - 1
        Me.Label4.Top = Me.VScrollBarValueLabel.Top + 1
        Me.Label4.Height = Me.VScrollBarValueLabel.Height - 1

    End Sub
    ''' <summary>
    ''' Highlights row idx, where 0 has no control, and scrolls only when the selection lies outside
    ''' the view, asking to put it at the top; the clamp then keeps the view inside the table. With
    ''' position 1 and VisibleRow 5, rows 1 to 4 are shown, so selecting 5 asks for 5 and clamps to
    ''' the last page, while selecting 0 asks for 0, which clamps to 1.
    ''' </summary>
    Private Sub SetSelectedRow(ByVal idx As Integer, ByVal flag As Boolean)
        If idx > 0 Then
            _registerGoodsRow(idx - 1).SelectRow = flag
        End If

        Dim setPosition As Integer = _currentPosition

        If _selectedRow < _currentPosition Then
            setPosition = Me.SelectedRow
        ElseIf _selectedRow >= _currentPosition + _visibleRow - 1 Then
            setPosition = Me.SelectedRow
        End If


        Dim maxPosition As Integer = Me.RowLength - Me.VisibleRow + 1
        Dim curPosition As Integer = setPosition
        If curPosition > maxPosition Then
            setPosition = maxPosition
        ElseIf curPosition < 1 Then
            setPosition = 1
        Else
            setPosition = curPosition
        End If

        ' Unlike SetScroll, the thumb size is left alone, and nothing moves when the clamped
        ' position is unchanged.
        If setPosition <> _currentPosition Then
            Dim buf As Integer = Me.VScrollBarValueLabel.Top

            Me.VScrollBarValueLabel.Top = CInt(Me.VScrollBarBaseLabel.Top + (setPosition - 1) * (Me.VScrollBarBaseLabel.Height / (Me.RowLength - 1))) + 1

            _currentPosition = setPosition

            Me.TableBasePanel.Top = (-1) * (barHeight + 1) * (setPosition - 1)

            'ラベル　上部
            Me.Label1.Left = Me.VScrollBarValueLabel.Left - 1
            Me.Label1.Top = Me.VScrollBarValueLabel.Top
            Me.Label1.Height = Me.VScrollBarValueLabel.Height

            Me.Label2.Left = Me.VScrollBarValueLabel.Left - 1
            Me.Label2.Top = Me.VScrollBarValueLabel.Top
            Me.Label2.Width = Me.VScrollBarValueLabel.Width

            Me.Label3.Left = Me.VScrollBarValueLabel.Left + 1
            Me.Label3.Top = Me.VScrollBarValueLabel.Top + Me.VScrollBarValueLabel.Height - 1
            Me.Label3.Width = Me.VScrollBarValueLabel.Width - 1


            Me.Label4.Left = Me.VScrollBarValueLabel.Left + Me.VScrollBarValueLabel.Width - 1
            Me.Label4.Top = Me.VScrollBarValueLabel.Top + 1
            Me.Label4.Height = Me.VScrollBarValueLabel.Height - 1

        End If
    End Sub

    ''' <summary>
    ''' 配列の拡張をします。
    ''' </summary>
    ''' <param name="src">元となる配列。</param>
    ''' <param name="add">追加する要素。</param>
    ''' <returns>拡張された配列。</returns>
    ''' <remarks></remarks>
    Private Shared Function ConcatRegisterGoodsRowArray(ByVal src() As RegisterGoodsRow3, ByVal [add] As RegisterGoodsRow3) As RegisterGoodsRow3()
        Try
            Dim list As New List(Of RegisterGoodsRow3)
            list.AddRange(src)
            list.Add([add])
            ' GetRange covers the whole list, so the result is a new array holding src followed by
            ' add.
            Return list.GetRange(0, src.Length + 1).ToArray()

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region " メソッド 公開 "

    ''' <summary>
    ''' Appends after the last written row and returns 0. When every row control is written, the
    ''' position is set past the end and RowLength grows by one, and SetScroll's clamp turns that
    ''' into the last page so the new row is in view. Example: RowLength 5, VisibleRow 5 and
    ''' FilledRow 5 set position 5 and RowLength 6, and the clamp yields 6 - 5 + 1 = 2.
    ''' </summary>
    Public Function WriteRowText(ByVal goodsName As String, ByVal capacity As Double, ByVal caseAmount As Integer, ByVal tax As RegisterGoodsRow3.TaxType, ByVal goodsPrice As Double, ByVal profit As Double, ByVal profitRate As Double, ByVal caseGoodsPrice As Double, ByVal caseProfit As Double, ByVal caseProfitRate As Double) As Integer
        Dim returnValue As Integer = 0

        If Me.FilledRow = Me.RowLength Then
            _currentPosition = RowLength
            Me.RowLength = Me.RowLength + 1
        End If

        If _filledRow > 0 Then
            ' RowNumber is restored here because ClearRowTextAll sets it to 0, and the row click
            ' handler selects by RowNumber.
            Dim longRow As RegisterGoodsRow3 = Me._registerGoodsRow(_filledRow - 1)
            longRow.RowNumber = _filledRow
            Me.WriteRowText(_filledRow, goodsName, capacity, caseAmount, tax, goodsPrice, profit, profitRate, caseGoodsPrice, caseProfit, caseProfitRate)

            ' The row is shown only once written; advancing _filledRow then lets the next append
            ' and the SelectedRow range include it.
            longRow.VisibleContent = True
            _filledRow = _filledRow + 1

        End If

        Return returnValue
    End Function
    ''' <summary>
    ''' number is a 1-based data row number. Values up to _filledRow are accepted, so the row just
    ''' after the filled ones can be written, which the appending overload relies on. Larger numbers,
    ''' and a number with no row yet, are ignored.
    ''' </summary>
    Public Function WriteRowText(ByVal number As Integer, ByVal goodsName As String, ByVal capacity As Double, ByVal caseAmount As Integer, ByVal tax As RegisterGoodsRow3.TaxType, ByVal goodsPrice As Double, ByVal profit As Double, ByVal profitRate As Double, ByVal caseGoodsPrice As Double, ByVal caseProfit As Double, ByVal caseProfitRate As Double) As Integer
        Dim returnValue As Integer = 0
        If number <= _filledRow AndAlso number <= _registerGoodsRow.Length Then
            Dim longRow As RegisterGoodsRow3 = Me._registerGoodsRow(number - 1)
            longRow.[GoodsName] = goodsName
            longRow.[Capacity] = capacity
            longRow.[CaseAmount] = caseAmount
            longRow.[Tax] = tax
            longRow.[GoodsPrice] = goodsPrice
            longRow.[Profit] = profit
            longRow.[ProfitRate] = profitRate
            longRow.[CaseGoodsPrice] = caseGoodsPrice
            longRow.[CaseProfit] = caseProfit
            longRow.[CaseProfitRate] = caseProfitRate

        End If
        Return returnValue
    End Function
    ''' <summary>
    ''' Blanks every written row, zeroes its RowNumber so a click on it selects the title, resets
    ''' _filledRow to 1 and selects 0, which clears any highlight; the row controls themselves stay.
    ''' Returns 0 and does nothing when nothing is written.
    ''' </summary>
    Public Function ClearRowTextAll() As Integer
        Dim returnValue As Integer = 0
        If _filledRow > 1 Then
            ' The next SetScroll clamps 0 to 1. SetRow only scrolls when the row count changed, so
            ' SetScroll is called here directly and the panel is moved to the top.
            _currentPosition = 0
            Me.SetRow()
            Me.SetScroll()
            Me.TableBasePanel.Top = 0

            Dim rowIdx As Integer
            For rowIdx = 1 To _filledRow - 1
                Me.WriteRowText(rowIdx, "", 0, 0, RegisterGoodsRow3.TaxType.none, 0, 0, 0, 0, 0, 0)
                _registerGoodsRow(rowIdx - 1).[RowNumber] = 0
            Next rowIdx
            _filledRow = 1
            Me.SelectedRow = 0
        End If
        Return returnValue
    End Function

    ''' <summary>
    ''' These move the view without touching the selection; SetScroll clamps, so stepping past
    ''' either end, or ScrollEnd's RowLength, lands on the first or last page.
    ''' </summary>
    Public Sub ScrollUpNonSelect()
        _currentPosition = _currentPosition - 1
        Me.SetScroll()
    End Sub
    Public Sub ScrollDownNonSelect()
        _currentPosition = _currentPosition + 1
        Me.SetScroll()
    End Sub
    Public Sub ScrollEndNonSelect()
        _currentPosition = _rowLength
        Me.SetScroll()
    End Sub
#End Region

#Region " コントロールイベント "

    Protected Overrides Sub OnHandleCreated(ByVal e As System.EventArgs)
        MyBase.OnHandleCreated(e)
        _createdHandleFlag = True
    End Sub
    ''' <summary>
    ''' Keeps the scroll bar parts 3 px right of the title row and stretches the title, row controls
    ''' and panels to the remaining width. It then derives VisibleRow from the client height and
    ''' snaps the height with SetHeight. With a 35 px title, client height 200 gives Int(159 / 36 +
    ''' 1) = 5 rows, and SetHeight sets it back to 187.
    ''' </summary>
    Private Sub RegisterGoodsTable_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Not _initializedComponentFlag Then Return

        Me.RegisterGoodsRowTitle1.Width = Me.Width - _baseWidth

        Me.UpButtonLabel.Left = Me.RegisterGoodsRowTitle1.Left + Me.RegisterGoodsRowTitle1.Width + 3
        Me.VScrollBarBaseLabel.Left = Me.UpButtonLabel.Left
        Me.VScrollBarValueLabel.Left = Me.UpButtonLabel.Left + 1
        Me.DownButtonLabel.Left = Me.UpButtonLabel.Left

        If _rowLength > 1 Then
            Dim i As Integer
            For i = 0 To _rowLength - 2
                Me._registerGoodsRow(i).Width = Me.RegisterGoodsRowTitle1.Width
            Next i

            Me.TableBasePanel.Width = Me.RegisterGoodsRowTitle1.Width
            Me.TablePanel.Width = Me.RegisterGoodsRowTitle1.Width
        End If


        Me.VisibleRow = CInt(Int((Me.ClientSize.Height - (3 + barHeight + 3)) / (Me.RegisterGoodsRowTitle1.Height + 1) + 1))

        Me.SetHeight()

        Me.Invalidate()
        Me.PerformLayout()
    End Sub
    ''' <summary>
    ''' Selecting 0 clears the highlight and, through SetSelectedRow, scrolls to the top.
    ''' </summary>
    Private Sub RegisterGoodsRowTitle1_RowTitleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RegisterGoodsRowTitle1.RowTitleClick
        Me.SelectedRow = 0
    End Sub
    ''' <summary>
    ''' Rows are selected by RowNumber; the setter ignores unwritten rows, and cleared rows,
    ''' numbered 0, select the title.
    ''' </summary>
    Private Sub _registerGoodsRow_RowClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim baseRow As RegisterGoodsRow3 = CType(sender, RegisterGoodsRow3)
        Me.SelectedRow = baseRow.[RowNumber]
    End Sub
    ''' <summary>
    ''' A drag starts only with the left button and only when there are more rows than fit.
    ''' </summary>
    Private Sub VScrollBarValueLabel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VScrollBarValueLabel.MouseDown
        If e.Button = MouseButtons.Left AndAlso Me.RowLength > Me.VisibleRow Then
            _scrollFlag = True

            _scrollBaseY = e.Y
            _scrollBasePosition = _currentPosition
        End If
    End Sub
    Private Sub VScrollBarValueLabel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VScrollBarValueLabel.MouseMove
        If _scrollFlag Then
            Dim maxPosition As Integer = Me.RowLength - Me.VisibleRow + 1

            ' Pixels per position, at least 1, e.g. Int(355 / 19) = 18.
            Dim scrollOdd As Integer = Math.Max(1, CInt(Int(Me.VScrollBarBaseLabel.Height / (Me.RowLength - 1))))
            Dim addPosition As Integer
            ' percentage is how far the pointer is into the current step. Only offsets whose
            ' remainder is 10 to 90 percent of a step move the view, by the whole steps dragged.
            ' With 18 px steps, 25 px gives 7 / 18 = 39 percent and one step, while 18 px or 36 px
            ' give 0 percent and no move.
            Dim percentage As Integer = Math.Abs(CInt(((e.Y - _scrollBaseY) Mod scrollOdd) / scrollOdd * 100))

            If percentage >= 10 AndAlso percentage <= 90 Then
                addPosition = CInt(Fix((e.Y - _scrollBaseY) / scrollOdd))
            Else
                addPosition = 0
            End If

            Dim curPosition As Integer = _currentPosition + addPosition
            Dim setPosition As Integer

            If curPosition > maxPosition Then
                setPosition = maxPosition
            ElseIf curPosition < 1 Then
                setPosition = 1
            Else
                setPosition = curPosition
            End If

            If setPosition <> _currentPosition Then
                Dim buf As Integer = VScrollBarValueLabel.Top

                Me.VScrollBarValueLabel.Top = CInt(Me.VScrollBarBaseLabel.Top + (setPosition - 1) * (Me.VScrollBarBaseLabel.Height / (Me.RowLength - 1))) + 1

                _currentPosition = setPosition

                ' e.Y is relative to the thumb, which has just moved; shifting the base by the
                ' same distance makes the next offset count only pointer travel beyond this step.
                _scrollBaseY = e.Y - (Me.VScrollBarValueLabel.Top - buf)
                Me.TableBasePanel.Top = (-1) * (barHeight + 1) * (setPosition - 1)

                'ラベル　上部
                Me.Label1.Left = Me.VScrollBarValueLabel.Left - 1
                Me.Label1.Top = Me.VScrollBarValueLabel.Top
                Me.Label1.Height = Me.VScrollBarValueLabel.Height

                Me.Label2.Left = Me.VScrollBarValueLabel.Left
                Me.Label2.Top = Me.VScrollBarValueLabel.Top - 1
                Me.Label2.Width = Me.VScrollBarValueLabel.Width

                Me.Label3.Left = Me.VScrollBarValueLabel.Left + 1
                Me.Label3.Top = Me.VScrollBarValueLabel.Top + Me.VScrollBarValueLabel.Height - 1
                Me.Label3.Width = Me.VScrollBarValueLabel.Width - 1


                Me.Label4.Left = Me.VScrollBarValueLabel.Left + Me.VScrollBarValueLabel.Width - 1
                Me.Label4.Top = Me.VScrollBarValueLabel.Top + 1
                Me.Label4.Height = Me.VScrollBarValueLabel.Height - 1

            End If

            ' The selection is pulled into view: from above it goes to the first visible row, from
            ' below to the last, position + VisibleRow - 2; the setter still rejects rows not yet
            ' written.
            If _selectedRow < _currentPosition Then
                Me.SelectedRow = _currentPosition
            ElseIf _selectedRow >= _currentPosition + _visibleRow - 1 Then
                Me.SelectedRow = _currentPosition + _visibleRow - 2
            End If

        End If
    End Sub

    Private Sub VScrollBarValueLabel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles VScrollBarValueLabel.MouseUp
        _scrollFlag = False
    End Sub

    ''' <summary>
    ''' The setter rejects -1 and rows past the last written one, so these stop at the title and at
    ''' the last written row; each accepted step scrolls the row into view.
    ''' </summary>
    Private Sub UpButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpButtonLabel.Click
        Me.SelectedRow = Me.SelectedRow - 1
    End Sub
    Private Sub DownButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownButtonLabel.Click
        Me.SelectedRow = Me.SelectedRow + 1
    End Sub
    Private Sub ButtonLabel_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButtonLabel.MouseEnter, DownButtonLabel.MouseEnter, VScrollBarValueLabel.MouseEnter
        CType(sender, Label).BackColor = Color.Blue
    End Sub
    Private Sub ButtonLabel_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButtonLabel.MouseLeave, DownButtonLabel.MouseLeave, VScrollBarValueLabel.MouseLeave
        ' On leave the thumb gets its own resting colour, Lavender, and the two buttons go back to
        ' WhiteSmoke.
        If Not CType(sender, Label).Equals(VScrollBarValueLabel) Then
            CType(sender, Label).BackColor = Color.WhiteSmoke
        Else
            CType(sender, Label).BackColor = Color.Lavender
        End If
    End Sub

    ''' <summary>
    ''' Re-raises a child's MouseMove as this control's own; the arguments pass unchanged, so
    ''' coordinates stay relative to the child that raised them.
    ''' </summary>
    Private Sub Controls_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        OnMouseMove(e)
    End Sub
#End Region


End Class
