' Shows a paged stock-taking grid where the user enters a counted stock for each goods row and
' then saves the entered counts. ShowForm resets the form, loads the goods rows into the item
' array and draws the first page. Stock figures for a page are read from DB only the first time
' that page is drawn, and pageCheck records which pages are done. Selecting a row copies that item
' into the add buffer and the input boxes. Enter in StockBox writes the buffer back through SetRow
' and moves on, and F10 saves every edited item through DB.PutStock.
Option Explicit On 

Public Class InputStockMasterForm
    Inherits BaseFButtonForm1

    ''' <summary>
    ''' Holds every goods row loaded by PutItem; absolute row number N (1-based, across pages) maps
    ''' to item(N - 1).
    ''' </summary>
    Private item() As goodsItemStructure = Nothing
    ''' <summary>
    ''' Edit buffer for the selected row: PrintItem copies an item in, SetRow copies it back. A
    ''' goodsCode of 0 here makes SetRow do nothing.
    ''' </summary>
    Private add As New goodsItemStructure
    ''' <summary>
    ''' Absolute row currently shown in the input boxes, so the row-change handler can skip
    ''' reloading the same row.
    ''' </summary>
    Private rowIndex As Integer = 0
    Private currentPage As Integer = 0
    ''' <summary>
    ''' Number of pages, not rows: for example 25 items give (25 - 1) \ 10 + 1 = 3.
    ''' </summary>
    Private pageSize As Integer = 0

    ''' <summary>
    ''' One flag per page; 1 means that page's stock figures were already read from DB, so redrawing
    ''' the page keeps entered counts instead of reloading them.
    ''' </summary>
    Private pageCheck As Integer()

    ''' <summary>
    ''' Goods code, name, capacity, case amount and the two JAN values are filled by PutItem; the
    ''' stock fields are filled page by page in PrintTableItem.
    ''' </summary>
    Public Structure goodsItemStructure '商品項目
        Public goodsCode As Double
        Public goodsName As String
        Public capacity As Double '容量
        Public caseAmount As Integer '入数
        Public lastMonthStock As Double
        Public receiptStock As Double '仕入
        Public soldStock As Double '売上
        Public calcStock As Double '帳簿在庫
        Public realStock As Double
        Public differenceStock As Double '差異
        Public realStockInputDay As DateTime
        ''' <summary>
        ''' Non-zero marks a row whose count was entered in SetRow; F10 saves only such rows.
        ''' </summary>
        Public edit As Double
        Public preRealStockInputDay As DateTime
        Public preRealStockInputStock As Double '前回実棚数

        Public plu1 As Double
        Public plu2 As Double

        Public setGoodsCode() As Double
        Public setGoodsStock() As Double
    End Structure

    Private inputDay As DateTime = Nothing

    ''' <summary>
    ''' Grouped mode: when set, each item's figures include its set parts, and F10 also writes stock
    ''' for those parts.
    ''' </summary>
    Private matome As Boolean = False

    '-------------------------------------------------------
    '機能：商品受払一覧入力フォーム表示
    '
    '引数：parent   - 親フォーム
    '-------------------------------------------------------
    Public Overloads Sub ShowForm(ByVal parent As Form, ByVal inputDay As DateTime, ByVal goodsDr As DataRow(), ByVal matome As Boolean)

        'スプラッシュ表示
        PutCloseNotify(True)
        Cursor = Cursors.WaitCursor
        Me.matome = matome

        '初期設定
        SetInitial(True)
        Width = 1280

        'Fキー設定
        PutF6Text("指定ページ移動")
        PutF6Enabled(True)
        PutF7Text("<< 前ページ")
        PutF7Enabled(True)
        PutF8Text(">> 次ページ")
        PutF8Enabled(True)
        PutF9Text("指定行番号移動")
        PutF9Enabled(True)
        PutF10Text("登録")
        PutF10Enabled(True)
        PutF12Text("閉じる")
        PutF13Text("商品登録...")
        PutF13Enabled(True)

        'ステータスバー表示
        WriteStatusBar(" ", Color.Black, 1)
        WriteStatusBar(" ", Color.Black, 2)
        Cursor = Cursors.Hand

        ' Clears any previous table and buffer state. This must run before PutItem, because it
        ' sets item back to Nothing.
        F5Button_Click()

        ' inputDay must be set before PrintTableItem runs, since the stock queries and the month
        ' boundary are based on it.
        Me.inputDay = inputDay
        Label2.Text = "棚卸日 " & inputDay.ToString("yyyy/MM/dd")

        '値を設定
        PutItem(goodsDr)
        If Not item Is Nothing AndAlso item.Length > 0 Then
            ' The first page is drawn with init True, so its rows go through the table's
            ' WriteRowText overload that takes no row index.
            pageSize = (item.Length - 1) \ pageItemSize + 1
            currentPage = 1

            ReDim pageCheck(pageSize - 1)

            PrintTableItem(currentPage, True)
            RegisterGoodsTable1.SelectedRow = 1
            Label1.Text = CStr(currentPage) + " / " + CStr(pageSize) + "ページ"
        End If

        StockBox.Select()
        StockBox.Focus()
        Show()
    End Sub

    '-------------------------------------------------------
    '機能：キーが押された時の処理
    '
    '引数：e    - イベント
    '-------------------------------------------------------
    Protected Overrides Sub Form_KeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.PageUp Then
            RegisterGoodsTable1.ScrollUpNonSelect()
        ElseIf e.KeyCode = Keys.PageDown Then
            RegisterGoodsTable1.ScrollDownNonSelect()
        ElseIf e.KeyCode = Keys.Up Then
            ' Up on the first visible row goes to the previous page and selects its last row. On
            ' page 1 nothing changes.
            If RegisterGoodsTable1.SelectedRow = 1 Then
                If currentPage > 1 Then
                    currentPage -= 1
                    PrintTableItem(currentPage)
                    RegisterGoodsTable1.SelectedRow = pageItemSize
                End If
            Else
                RegisterGoodsTable1.SelectedRow -= 1
            End If
        ElseIf e.KeyCode = Keys.Down Then
            ' Down on row 10 goes to the next page. Otherwise the cursor moves only while the
            ' absolute row is below item.Length, so it never lands on the blank rows of the last
            ' page. With 25 items, row 5 of page 3 is 25 and stays put.
            If RegisterGoodsTable1.SelectedRow = pageItemSize Then
                If currentPage < pageSize Then
                    currentPage += 1
                    PrintTableItem(currentPage)
                    RegisterGoodsTable1.SelectedRow = 1
                End If
            Else
                If Not item Is Nothing AndAlso (currentPage - 1) * pageItemSize + RegisterGoodsTable1.SelectedRow < item.Length Then
                    RegisterGoodsTable1.SelectedRow += 1
                End If
            End If
        End If
    End Sub

    Protected Overrides Sub F1Button_Click()
    End Sub

    Protected Overrides Sub F2Button_Click()
    End Sub

    Protected Overrides Sub F3Button_Click()
    End Sub

    Protected Overrides Sub F4Button_Click()
    End Sub

    Protected Overrides Sub F5Button_Click()
        ' テーブル内容等初期化
        item = Nothing
        add = New goodsItemStructure
        rowIndex = 0
        pageSize = 0
        currentPage = 0
        Label1.Text = ""
        Label3.Text = "容量：" & vbCrLf & "入数："
        Label4.Text = ""
        RegisterGoodsTable1.SelectedRow = 0
        RegisterGoodsTable1.ClearRowTextAll()
        If RegisterGoodsTable1.RowLength > RegisterGoodsTable1.VisibleRow Then
            RegisterGoodsTable1.RowLength = RegisterGoodsTable1.VisibleRow
        End If
        GoodsCodeBox.Text = ""
        GoodsNameBox.Text = ""
        StockBox.Value = ""
        StockBox.Select()
        StockBox.Focus()
        StockBox.Text = ""
    End Sub

    Protected Overrides Sub F6Button_Click()
        Dim pageInt As Integer
        Dim ret As Integer

        'ページ入力
        pageInt = currentPage
        ' pageInt is passed in as the current page and read back as the chosen page; a return of 0
        ' is taken as a confirmed input.
        ret = InputPageForm.ShowForm(Me, pageInt, 1, pageSize, "指定ページ移動", "移動先ページ")

        ' 入力した結果を取得
        If ret = 0 Then
            If pageInt >= 1 AndAlso pageInt <= pageSize Then
                currentPage = pageInt
                PrintTableItem(currentPage)
                RegisterGoodsTable1.SelectedRow = 1
                ' PrintItem is called directly so the boxes show the new page's first row, since
                ' SelectedRow may already have been 1.
                PrintItem((currentPage - 1) * pageItemSize + RegisterGoodsTable1.SelectedRow)
            End If
        End If
    End Sub

    Protected Overrides Sub F7Button_Click()
        If currentPage > 1 Then
            currentPage -= 1
            PrintTableItem(currentPage)
            RegisterGoodsTable1.SelectedRow = 1
            PrintItem((currentPage - 1) * pageItemSize + RegisterGoodsTable1.SelectedRow)
        End If
    End Sub

    Protected Overrides Sub F8Button_Click()
        If currentPage < pageSize Then
            currentPage += 1
            PrintTableItem(currentPage)
            RegisterGoodsTable1.SelectedRow = 1
            PrintItem((currentPage - 1) * pageItemSize + RegisterGoodsTable1.SelectedRow)
        End If
    End Sub

    Protected Overrides Sub F9Button_Click()
        Dim rowCount As Integer
        Dim ret As Integer

        '行数取得
        rowCount = (currentPage - 1) * pageItemSize + RegisterGoodsTable1.SelectedRow

        If item Is Nothing Then
            Exit Sub
        End If

        ret = InputPageForm.ShowForm(Me, rowCount, 1, item.Length, "指定行番号移動", "移動先行番号")
        If ret = 0 Then
            If rowCount >= 1 AndAlso rowCount <= item.Length Then
                ' Splits an absolute row into page and row. For row 23: page (22 \ 10) + 1 = 3,
                ' row (22 Mod 10) + 1 = 3.
                currentPage = (rowCount - 1) \ pageItemSize + 1
                PrintTableItem(currentPage)
                RegisterGoodsTable1.SelectedRow = (rowCount - 1) Mod 10 + 1
                PrintItem((currentPage - 1) * pageItemSize + RegisterGoodsTable1.SelectedRow)
            End If
        End If
    End Sub

    Protected Overrides Sub F10Button_Click()
        Dim i As Integer
        Dim j As Integer
        If Not item Is Nothing AndAlso item.Length > 0 Then
            ' A return of 2 is the second button, the save choice; any other answer leaves without
            ' writing.
            If MsgBoxForm.ShowBox(Me, "保存", "登録しますか", "取消", "保存", 0, 0) = 2 Then
                Dim watch As Stopwatch = Stopwatch.StartNew()

                CalcForm.ShowForm(Me, "保存中", False)
                Dim updateCount As Integer = 0
                For i = 0 To item.Length - 1
                    ' Progress text is the elapsed time as hh:mm:ss over the current and total row
                    ' count. DoEvents lets the progress form repaint during the loop.
                    CalcForm.SetText(String.Format("{0:00}:{1:00}:{2:00}", watch.Elapsed.Hours, watch.Elapsed.Minutes, watch.Elapsed.Seconds) + vbCrLf + (i + 1).ToString() + "/" + item.Length.ToString)
                    Windows.Forms.Application.DoEvents()

                    If item(i).edit <> 0 Then
                        ' Writes the counted stock with its input day and the book stock shown on
                        ' screen.
                        DB.PutStock(Config.GetStoreNo, item(i).goodsCode, item(i).realStock, item(i).realStockInputDay, item(i).calcStock)
                        If matome Then
                            Dim goodsCode As Double = item(i).goodsCode
                            If Not item(i).setGoodsCode Is Nothing AndAlso item(i).setGoodsCode.Length > 0 Then
                                For j = 0 To item(i).setGoodsCode.Length - 1
                                    ' In grouped mode each part of the set is written with a
                                    ' counted stock of 0 and its set-count-multiplied book stock,
                                    ' which PrintTableItem captured when the page was drawn.
                                    DB.PutStock(Config.GetStoreNo, item(i).setGoodsCode(j), 0, item(i).realStockInputDay, item(i).setGoodsStock(j))
                                Next
                            End If
                        End If
                    End If
                Next
                CalcForm.CloseForm()

                MsgBoxForm.ShowBox(Me, "登録", "完了しました", "了解", 0, 0)
            End If
        End If
    End Sub

    Protected Overrides Sub F11Button_Click()
    End Sub

    Protected Overrides Sub F12Button_Click()
        ' Closes only when the first button is chosen, which returns 1.
        If Not MsgBoxForm.ShowBox(Me, "終了確認", "閉じますか？", "はい", "いいえ", 0, 0) = 1 Then
            Return
        End If
        CloseForm()
    End Sub

    Protected Overrides Sub F13Button_Click()
        Cursor = Cursors.WaitCursor
        ' The button is disabled and the form hidden while the goods master form is open, so it
        ' cannot be opened twice.
        PutF13Enabled(False)

        AddHandler GoodsMasterForm.ClosedForm, AddressOf F13Closed
        GoodsMasterForm.ShowForm(Me)
        Visible = False
    End Sub

    Private Sub F13Closed(ByVal sender As Object, ByVal e As EventArgs)
        Cursor = Cursors.Hand
        ' The handler is detached on each close so that the next F13 does not add a second one.
        RemoveHandler GoodsMasterForm.ClosedForm, AddressOf F13Closed
        PutF13Enabled(True)
        Visible = True
        Focus()
    End Sub

    Private Sub GoodsCodeBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles GoodsCodeBox.KeyPress
        InputBox_KeyPress(1, e)
    End Sub

    Private Sub GoodsNameBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles GoodsNameBox.KeyPress
        InputBox_KeyPress(2, e)
    End Sub

    Private Sub StockBox_PressEnter() Handles StockBox.PressEnter
        InputBox_KeyPress(3)
    End Sub

    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As KeyPressEventArgs)
        ' Enter and Escape are marked handled so the box does not process them itself. Only Enter
        ' moves on.
        If e.KeyChar = ChrW(13) OrElse e.KeyChar = ChrW(27) Then
            e.Handled = True
            If e.KeyChar = ChrW(13) Then
                InputBox_KeyPress(type)
            End If
        End If
    End Sub

    Private Sub InputBox_KeyPress(ByVal type As Integer)
        If type = 1 Then
            ' Enter in the code or name box jumps to StockBox unless ShiftKey is set.
            If Not ShiftKey Then
                StockBox.Select()
                StockBox.Focus()
            End If
        ElseIf type = 2 Then
            If Not ShiftKey Then
                StockBox.Select()
                StockBox.Focus()
            End If
        ElseIf type = 3 Then
            SetRow()
        End If
    End Sub

    Private Sub SetRow()
        Dim rowNumber As Integer
        ' No item is loaded into the buffer, for example after F5 or when a blank row is selected.
        If add.goodsCode = 0 Then
            Exit Sub
        End If

        ' If the text does not parse, realStock becomes 0.
        Double.TryParse(StockBox.Value, add.realStock)

        ' An empty StockBox withdraws the row's count: the edit flag is cleared and the previous
        ' input day is restored. Otherwise the difference is counted minus book stock, for example
        ' 42 - 45 = -3, dated on inputDay.
        If StockBox.IsNull Then
            add.edit = 0
            add.differenceStock = 0
            add.realStockInputDay = add.preRealStockInputDay
        Else
            add.edit = 1
            add.differenceStock = add.realStock - add.calcStock
            add.realStockInputDay = inputDay
        End If

        rowNumber = (currentPage - 1) * pageItemSize + RegisterGoodsTable1.SelectedRow
        If rowNumber > 0 AndAlso rowNumber <= item.Length Then
            item(rowNumber - 1) = add
            WriteTableRow(add, RegisterGoodsTable1.SelectedRow)
        End If

        ' Clearing the buffer means a second Enter does nothing until another row is loaded.
        add = New goodsItemStructure

        ' On the last item the selection stays, and the saved row is loaded back into the boxes.
        If (currentPage - 1) * pageItemSize + RegisterGoodsTable1.SelectedRow >= item.Length Then
            PrintItem(rowNumber)
            Exit Sub
        End If

        ' Row 10 is the bottom of a page, so moving on means turning to the next page.
        If RegisterGoodsTable1.SelectedRow = 10 Then
            F8Button_Click()
        Else
            RegisterGoodsTable1.SelectedRow += 1
            RegisterGoodsTable1.ScrollEndNonSelect()
        End If
    End Sub

    Private Sub PutItem(ByVal goodsDR As DataRow())

        ' Returns with item Nothing when there are no rows, and ShowForm then draws nothing.
        item = Nothing

        If goodsDR Is Nothing OrElse goodsDR.Length < 1 Then
            Exit Sub
        End If
        ReDim item(goodsDR.Length - 1)

        Dim storeNo As Integer = Config.GetStoreNo
        Dim inputMonthStartDay As New DateTime(inputDay.Year, inputDay.Month, 1)
        Dim lastMonthDay As DateTime = inputMonthStartDay.AddDays(-1)

        Dim receiptStock As Double = 0
        Dim soldStock As Double = 0
        Dim preRealStockInputStock As Double = 0
        Dim differenceStock As Double = 0
        Dim i As Integer

        For i = 0 To goodsDR.Length - 1
            ' Each DBNull column becomes 0 or an empty name; a value that fails to parse also ends
            ' as 0.
            If goodsDR(i).Item("GoodsCode") IsNot DBNull.Value Then
                Double.TryParse(goodsDR(i).Item("GoodsCode").ToString, item(i).goodsCode)
            Else
                item(i).goodsCode = 0
            End If

            If goodsDR(i).Item("GoodsName") IsNot DBNull.Value Then
                item(i).goodsName = goodsDR(i).Item("GoodsName").ToString
            Else
                item(i).goodsName = ""
            End If

            If goodsDR(i).Item("Capacity") IsNot DBNull.Value Then
                Double.TryParse(goodsDR(i).Item("Capacity").ToString, item(i).capacity)
            Else
                item(i).capacity = 0
            End If

            If goodsDR(i).Item("CaseAmount") IsNot DBNull.Value Then
                Integer.TryParse(goodsDR(i).Item("CaseAmount").ToString, item(i).caseAmount)
            Else
                item(i).caseAmount = 0
            End If

            If goodsDR(i).Item("JanCode1") IsNot DBNull.Value Then
                Double.TryParse(goodsDR(i).Item("JanCode1").ToString, item(i).plu1)
            Else
                item(i).plu1 = 0
            End If

            If goodsDR(i).Item("JanCode2") IsNot DBNull.Value Then
                Double.TryParse(goodsDR(i).Item("JanCode2").ToString, item(i).plu2)
            Else
                item(i).plu2 = 0
            End If
        Next
    End Sub

    Private Const pageItemSize As Integer = 10

    Private Sub PrintTableItem(ByVal page As Integer, Optional ByVal init As Boolean = False)
        ' Pages outside 1..pageSize are ignored, which also covers pageSize 0 when no items were
        ' loaded.
        If page <= 0 OrElse page > pageSize Then
            Exit Sub
        End If

        Label1.Text = CStr(currentPage) + " / " + CStr(pageSize) + "ページ"

        Dim i As Integer
        Dim storeNo As Integer = Config.GetStoreNo
        Dim inputMonthStartDay As New DateTime(inputDay.Year, inputDay.Month, 1)
        Dim lastMonthDay As DateTime = inputMonthStartDay.AddDays(-1)

        Dim RowCount As Integer = 0
        ' RowCount is the last row index on the page. For 25 items the last page gets (25 - 1) Mod
        ' 10 = 4, that is rows 0 to 4.
        If page = pageSize Then
            RowCount = (item.Length - 1) Mod 10
        Else
            RowCount = 10 - 1
        End If

        For i = 0 To RowCount
            ' Stock is read only on a page's first visit; later visits just redraw the stored item
            ' values.
            If pageCheck(page - 1) <> 1 Then
                Dim goodsCode As Double = item((page - 1) * pageItemSize + i).goodsCode
                Dim calcStock As Double = 0
                Dim preRealStockInputStock As Double = 0
                Dim receiptStock As Double = 0
                Dim soldStock As Double = 0
                ' Part lists are rebuilt on each read, so an item with no parts leaves them
                ' Nothing and F10 writes no parts for it.
                item((page - 1) * pageItemSize + i).setGoodsCode = Nothing
                item((page - 1) * pageItemSize + i).setGoodsStock = Nothing
                ' In grouped mode, the stock of each part of a set is multiplied by the set count
                ' and added to the set's own figures further down. For example, a part stock of 4 with
                ' count 2 adds 8.
                If matome Then
                    Dim partsGoodsCode() As Double = Nothing
                    Dim setGoodsCount() As Integer = Nothing
                    ' Parts are added only when the lookup returns 0 and both output arrays are
                    ' non-empty.
                    If Not goodsCode = 0 AndAlso DB.GetSetGoodsByPartsGoodsCode(Config.GetStoreNo, goodsCode, partsGoodsCode, setGoodsCount) = 0 AndAlso Not partsGoodsCode Is Nothing AndAlso partsGoodsCode.Length > 0 AndAlso Not setGoodsCount Is Nothing AndAlso setGoodsCount.Length > 0 Then
                        Dim chk_CalcStock As Double = 0
                        Dim chk_lastMonthDay As DateTime = Nothing
                        Dim chk_preRealStockInputStock As Double = 0
                        Dim chk_receiptStock As Double = 0
                        Dim chk_soldStock As Double = 0
                        ReDim item((page - 1) * pageItemSize + i).setGoodsCode(partsGoodsCode.Length - 1)
                        ReDim item((page - 1) * pageItemSize + i).setGoodsStock(partsGoodsCode.Length - 1)
                        For j As Integer = 0 To partsGoodsCode.Length - 1
                            ' The part's own input day goes to chk_lastMonthDay and is not kept;
                            ' only the four quantities are summed.
                            DB.GetStock(storeNo, partsGoodsCode(j), inputDay, chk_CalcStock, chk_lastMonthDay, chk_preRealStockInputStock, lastMonthDay, chk_receiptStock, chk_soldStock, 0)
                            calcStock += chk_CalcStock * setGoodsCount(j)
                            preRealStockInputStock += chk_preRealStockInputStock * setGoodsCount(j)
                            receiptStock += chk_receiptStock * setGoodsCount(j)
                            soldStock += chk_soldStock * setGoodsCount(j)

                            item((page - 1) * pageItemSize + i).setGoodsCode(j) = partsGoodsCode(j)
                            item((page - 1) * pageItemSize + i).setGoodsStock(j) = chk_CalcStock * setGoodsCount(j)
                        Next
                    End If
                End If
                ' GetStock fills the item's book stock, last input day, previous counted stock,
                ' receipts and sales in place. If it does not return 0, the part sums are not
                ' added and the row's flags are left as they were.
                If DB.GetStock(storeNo, goodsCode, inputDay, item((page - 1) * pageItemSize + i).calcStock, item((page - 1) * pageItemSize + i).realStockInputDay, _
                    item((page - 1) * pageItemSize + i).preRealStockInputStock, lastMonthDay, _
                    item((page - 1) * pageItemSize + i).receiptStock, item((page - 1) * pageItemSize + i).soldStock, 0) = 0 Then
                    If matome Then
                        item((page - 1) * pageItemSize + i).calcStock += calcStock
                        item((page - 1) * pageItemSize + i).preRealStockInputStock += preRealStockInputStock
                        item((page - 1) * pageItemSize + i).receiptStock += receiptStock
                        item((page - 1) * pageItemSize + i).soldStock += soldStock
                    End If
                    ' Stock at the end of last month is derived backwards: book 50 - receipts 20 +
                    ' sales 15 = 45.
                    item((page - 1) * pageItemSize + i).lastMonthStock = item((page - 1) * pageItemSize + i).calcStock - item((page - 1) * pageItemSize + i).receiptStock + item((page - 1) * pageItemSize + i).soldStock

                    item((page - 1) * pageItemSize + i).edit = 0
                    ' preRealStockInputDay keeps the loaded input day so SetRow can restore it
                    ' when a count is cleared.
                    item((page - 1) * pageItemSize + i).preRealStockInputDay = item((page - 1) * pageItemSize + i).realStockInputDay
                End If
            End If
            If init Then
                WriteTableRow(item((page - 1) * pageItemSize + i))
            Else
                WriteTableRow(item((page - 1) * pageItemSize + i), i + 1)
            End If
        Next i
        ' The page is marked as loaded only after all its rows have been read.
        If pageCheck(page - 1) <> 1 Then
            pageCheck(page - 1) = 1
        End If

        ' This local empty item shadows the buffer field and is used only to blank the unused rows
        ' of a short last page.
        Dim add As New goodsItemStructure
        If RowCount < 9 Then
            For i = RowCount + 1 To 10 - 1
                If init Then
                    WriteTableRow(add)
                Else
                    WriteTableRow(add, i + 1)
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' idx -1 uses the table's overload without a row index. Otherwise row idx is written with the
    ''' absolute row number, for example idx 2 on page 3 shows 22.
    ''' </summary>
    Private Sub WriteTableRow(ByVal line As goodsItemStructure, Optional ByVal idx As Integer = -1)
        Dim edit As Boolean = False
        If line.edit <> 0 Then
            edit = True
        End If

        If idx = -1 Then
            RegisterGoodsTable1.WriteRowText(line.goodsName, line.capacity, line.caseAmount, line.lastMonthStock, line.receiptStock, line.soldStock, line.calcStock, edit, line.realStock, line.differenceStock, line.realStockInputDay, line.preRealStockInputStock)
        Else
            RegisterGoodsTable1.WriteRowText(idx, (currentPage - 1) * pageItemSize + idx, line.goodsName, line.capacity, line.caseAmount, line.lastMonthStock, line.receiptStock, line.soldStock, line.calcStock, edit, line.realStock, line.differenceStock, line.realStockInputDay, line.preRealStockInputStock)
        End If
    End Sub

    Private Sub PrintItem(ByVal rowNumber As Integer)
        ' Out-of-range rows are ignored, and the buffer and boxes keep their current contents.
        If rowNumber <= 0 OrElse rowNumber > item.Length Then
            Exit Sub
        End If

        rowIndex = rowNumber
        ' The buffer is a copy of the item, so edits reach item only when SetRow stores it back.
        add = item(rowNumber - 1)
        GoodsCodeBox.Text = add.goodsCode.ToString
        GoodsNameBox.Text = add.goodsName

        ' StockBox uses a different format string for rows without an entered count than for
        ' edited rows.
        If add.edit = 0 Then
            StockBox.Format = " 0"
        Else
            StockBox.Format = "0"
        End If
        StockBox.Value = add.realStock.ToString
        StockBox.Enabled = True
        StockBox.Select()
        StockBox.Focus()

        Label3.Text = "容量：" + add.capacity.ToString + vbCrLf + "入数：" + add.caseAmount.ToString
        ' Shows the two JAN values read from JanCode1 and JanCode2.
        Label4.Text = add.plu1.ToString + vbCrLf + add.plu2.ToString
    End Sub

    Private Sub RegisterGoodsTable_SelectedRowChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RegisterGoodsTable1.SelectedRowChanged
        Dim rowNumber As Integer

        rowNumber = (currentPage - 1) * pageItemSize + RegisterGoodsTable1.SelectedRow

        If rowNumber > 0 AndAlso rowNumber <= item.Length Then
            ' Reloading is skipped when the same row is selected again, so StockBox keeps what is
            ' being typed.
            If rowIndex <> rowNumber Then
                PrintItem(rowNumber)
            End If
        Else
            ' Selecting a blank or out-of-range row clears the buffer and disables StockBox, so
            ' SetRow cannot store anything for it.
            rowIndex = rowNumber
            add = New goodsItemStructure
            GoodsCodeBox.Text = ""
            GoodsNameBox.Text = ""
            StockBox.Value = ""
            StockBox.Enabled = False
            Label3.Text = "容量：" & vbCrLf & "入数："
            Label4.Text = ""
        End If
    End Sub

End Class
