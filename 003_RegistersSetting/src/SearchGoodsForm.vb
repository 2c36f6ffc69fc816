''' <summary>
''' Shows a modal goods-search dialog, kept as one shared instance, from which a caller picks one
''' goods code or several. ShowForm resets the controls, opens the form with ShowDialog and, once it
''' closes, reads back the shared goodsCode array and okFlag that AddGoods filled in. Searches start
''' from the goods-code, section, name, capacity and JAN boxes. Each search fills ListBox1 with one
''' pipe-separated, fixed-width text line per goods row, and can reprice rows from a per-store price
''' table. ListBox1_DrawItem12 paints those lines, and AddGoods reads the codes back out of the
''' first field of each selected line.
''' </summary>
Public NotInheritable Class SearchGoodsForm
    Inherits BaseSmallForm2

    ''' <summary>
    ''' The one form object reused by every ShowForm call. The constructor is private, so no other
    ''' code can create another instance, and ShowForm clears this form's boxes and list on each
    ''' call instead of building a new form.
    ''' </summary>
    Private Shared _instance As SearchGoodsForm = New SearchGoodsForm
    ''' <summary>OKなら１</summary>
    Private Shared okFlag As Integer = 0
    ''' <summary>
    ''' Shared between ShowForm and AddGoods. ShowForm stores the caller's array here, AddGoods
    ''' replaces it with the codes parsed from the selected lines, and ShowForm hands it back only
    ''' when okFlag is 1.
    ''' </summary>
    Private Shared goodsCode As Double() = Nothing
    Private Shared setType As Integer = 0
    ''' <summary>
    ''' Store filter and price source for every search. ShowForm sets it from its storeCode
    ''' argument, which defaults to -1. Any value above 0 hides goods that have no nonzero store
    ''' Price or CasePrice for this store, and shows those store prices in place of the goods row's
    ''' own.
    ''' </summary>
    Private Shared storeCode As Integer = 0
    ''' <summary>
    ''' Key state for the name box, shared by its KeyDown, KeyUp and KeyPress handlers. It is 0 when
    ''' idle and 1 after an IME-processed key (code 229). It is 2 after a period is seen in Hiragana
    ''' mode and Enter has been sent. It is 3 when the next Return, period or decimal key-up should
    ''' run NameSearch.
    ''' </summary>
    Private Shared editFlag As Integer = 0
    ''' <summary>
    ''' Set by the change handlers of the section, name and capacity boxes and cleared by
    ''' CapacityBox_PressEnter after it searches. As a result, Enter in the capacity box searches
    ''' only when one of those inputs changed since the last such search.
    ''' </summary>
    Private Shared sectionGoodsNameCapacityChanged As Boolean = False

    Private Sub New()
        ' この呼び出しはデザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Single-selection wrapper. It runs the array overload with SelectionMode.One and no store,
    ''' then copies the first returned code into goodsCode. goodsCode is zeroed first, so it stays 0
    ''' when the dialog closes without a choice. The return value is the array overload's: 0 on a
    ''' choice, 1 otherwise.
    ''' </summary>
    Public Shared Function ShowForm(ByVal parent As Form _
                                , ByRef goodsCode As Double _
                                , Optional ByVal setType As Integer = -1 _
                                ) As Integer
        Dim goodsCodes() As Double = Nothing
        goodsCode = 0
        Dim retInt As Integer = SearchGoodsForm.ShowForm(parent _
                                    , goodsCodes _
                                    , SelectionMode.One _
                                    , -1 _
                                    , setType _
                                    )
        ' Only a 0 result means AddGoods confirmed a choice. Even then the array is checked before
        ' use, and only its first element is taken because One mode allows a single selected line.
        If retInt = 0 Then
            If goodsCodes IsNot Nothing AndAlso goodsCodes.Length > 0 Then
                goodsCode = goodsCodes(0)
            End If
        End If

        Return retInt

    End Function
    Private Delegate Sub SetShowDialogInvoker(ByVal owner As Form)
    ''' <summary>
    ''' Opens the form modally on the UI thread. When called from another thread it re-enters itself
    ''' through Invoke, which waits until the dialog closes, so in either case ShowForm reads okFlag
    ''' only after the user is done.
    ''' </summary>
    Private Sub SetShowDialog(ByVal owner As Form)
        ' The MyLog calls trace each branch with fixed tags; they do not change the result.
        MyLog.WriteLog("SearchGoodsForm:0-1", MyLog.LogType.Info)
        If Me.InvokeRequired Then
            MyLog.WriteLog("SearchGoodsForm:0-1-1-0", MyLog.LogType.Info)
            Me.Invoke(New SetShowDialogInvoker(AddressOf SetShowDialog), New Object() {owner})
            MyLog.WriteLog("SearchGoodsForm:0-1-1-1", MyLog.LogType.Info)
        Else
            MyLog.WriteLog("SearchGoodsForm:0-1-2-0", MyLog.LogType.Info)
            Me.ShowDialog(owner)
            MyLog.WriteLog("SearchGoodsForm:0-1-2-1", MyLog.LogType.Info)
        End If

    End Sub
    ''' <summary>
    ''' Resets the shared state and the form's controls, then shows the dialog modally. It returns
    ''' 0, with goodsCode replaced by the chosen codes, when AddGoods set okFlag to 1. Otherwise it
    ''' returns 1 and leaves the caller's array as it was passed in. selectionMode decides whether
    ''' ListBox1 allows one line or several.
    ''' </summary>
    Public Shared Function ShowForm(ByVal parent As Form _
                                    , ByRef goodsCode() As Double _
                                    , ByVal selectionMode As SelectionMode _
                                    , Optional ByVal storeCode As Integer = -1 _
                                    , Optional ByVal setType As Integer = -1 _
                                    ) As Integer


        Dim retInt As Integer = 1
        ' okFlag must be reset before every showing because the form and its fields are shared
        ' across calls; a 1 left over from the previous call would report a choice the user never
        ' made.
        SearchGoodsForm.okFlag = 0
        SearchGoodsForm.goodsCode = goodsCode
        SearchGoodsForm.storeCode = storeCode

        With SearchGoodsForm._instance
            .Text = "商品検索"
            ' With a positive store code, the store's name is appended to the title. The name is
            ' found by scanning every row from DB.GetStoreName for a matching StoreCode. If no row
            ' matches, or the lookup does not return 0, the plain title stays.
            If storeCode > 0 Then
                Dim drr() As DataRow = Nothing
                If DB.GetStoreName(drr) = 0 Then
                    If drr IsNot Nothing AndAlso drr.Length > 0 Then
                        Dim i As Integer
                        For i = 0 To drr.Length - 1
                            If storeCode = CInt(drr(i)("StoreCode")) Then
                                .Text = "商品検索" & " - " & drr(i)("StoreName").ToString
                                Exit For
                            End If
                        Next i
                    End If
                End If
            End If

            ' Owner drawing makes ListBox1 paint each line through ListBox1_DrawItem12, which
            ' colours rows by goods type and draws the column separators.
            .ListBox1.DrawMode = DrawMode.OwnerDrawFixed
            .GoodsCodeBox.Value = ""
            .SectionBox.Value = ""
            .GoodsNameBox.Text = ""
            .CapacityBox.Value = ""
            .JanCodeBox.Value = ""
            ' Clearing the list and every search box means a reopened dialog never shows the
            ' previous caller's inputs or results.
            .ListBox1.Items.Clear()
            .ListBox1.SelectionMode = selectionMode
            ' The select-all and clear-selection buttons are shown and enabled only for
            ' MultiSimple, where more than one line can be selected.
            If selectionMode = SelectionMode.MultiSimple Then
                .ButtonLabel1.Visible = True
                .ButtonLabel1.Enabled = True
                .ButtonLabel2.Visible = True
                .ButtonLabel2.Enabled = True
            Else
                .ButtonLabel1.Visible = False
                .ButtonLabel1.Enabled = False
                .ButtonLabel2.Visible = False
                .ButtonLabel2.Enabled = False
            End If
            ' All four filter boxes start checked on every opening. Boxes 1 to 3 gate the tax
            ' character in the list-all and JAN pattern loops, and all four reach
            ' DB.SearchGoodsInfoByGoodsName as bits of allFlg in SearchA.
            .CheckBox1.Checked = True
            .CheckBox2.Checked = True
            .CheckBox3.Checked = True
            .CheckBox4.Checked = True
            ' Label2 holds the number of listed lines and is blank when nothing is listed.
            .Label2.Text = ""

            ' Focus starts in the goods-code box. The tooltip lines copy the captions attached to
            ' Label5 and Label4 onto the input boxes, so the section, name and capacity boxes
            ' share Label4's text.
            .GoodsCodeBox.Select()
            .GoodsCodeBox.Focus()
            .GoodsCodeBox.ToolTipCaption = .ToolTip1.GetToolTip(.Label5)
            .SectionBox.ToolTipCaption = .ToolTip1.GetToolTip(.Label4)
            .ToolTip1.SetToolTip(.GoodsNameBox, .ToolTip1.GetToolTip(.Label4))
            .CapacityBox.ToolTipCaption = .ToolTip1.GetToolTip(.Label4)


            ' Blocks until the dialog closes, so okFlag and goodsCode below already hold whatever
            ' AddGoods left.
            .SetShowDialog(parent)

        End With

        ' The caller receives the array AddGoods built, sized to the number of selected lines.
        If SearchGoodsForm.okFlag = 1 Then
            goodsCode = SearchGoodsForm.goodsCode
            retInt = 0
        End If

        Return (retInt)

    End Function

    ''' <summary>
    ''' Paints one list line. When the line's last character is a digit, it is taken as the colour
    ''' key, removed, and the pipe separators are drawn as spaces. Green vertical lines at fixed
    ''' pixel offsets then mark the columns.
    ''' </summary>
    Private Sub ListBox1_DrawItem12(ByVal sender As Object _
                                    , ByVal e As System.Windows.Forms.DrawItemEventArgs _
                                    ) Handles ListBox1.DrawItem
        'インデックスがない場合は中断
        If e.Index = -1 Then
            ' An empty list still raises DrawItem with index -1, and there is no item to read
            ' then.
            Return
        End If

        ' 標準のアイテム(文字列描画やフォーカス枠の描画のみOSに任せる)
        e.DrawBackground()
        If e.Index > -1 Then
            Dim br As Brush
            br = Nothing
            Dim str As String = ""
            Dim w As Integer
            Dim strW As Integer

            ' Odd indexes (1, 3, 5 and so on) that are not selected get an Azure fill, giving
            ' alternating stripes; selected rows keep the highlight that DrawBackground painted.
            If (e.Index Mod 2) = 1 AndAlso (e.State And DrawItemState.Selected) = 0 Then
                e.Graphics.FillRectangle(Brushes.Azure, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            End If

            ' The focused row gets a black dashed frame, 3 pixels on and 3 off. Every other row
            ' gets a white frame drawn over the same bounds, covering any dashed frame painted
            ' there earlier.
            If (e.State And DrawItemState.Focus) Then
                Dim fPen As New System.Drawing.Pen(Color.Black, 1.0)
                fPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Custom
                fPen.DashPattern = New Single() {3.0F, 3.0F}
                e.Graphics.DrawRectangle(fPen, New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                fPen.Dispose()
            Else
                e.Graphics.DrawRectangle(Pens.White, New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            End If

            'フォント色
            br = New SolidBrush(e.ForeColor) 'コントロールの前景色
            str = CType(sender, ListBox).Items(e.Index).ToString

            strW = 0
            ' Worked example: a line ending in 内5 parses 5, drops that digit and is drawn in blue
            ' when not selected. An ending of 内8 gives green, and 内1 gives the list's ForeColor.
            ' Any other final digit keeps e.ForeColor. Only the final character is read, so a
            ' GoodsType of 15 shows as 内1 in blue. A non-digit ending keeps the text unchanged,
            ' pipes included, with strW 1.
            If Integer.TryParse(str.Substring(str.Length - 1), strW) Then
                str = str.Substring(0, str.Length - 1)
                str = str.Replace("|", " ")
            Else
                strW = 1
            End If

            ' The type colours apply only to unselected rows; a selected row is drawn with
            ' e.ForeColor whatever its final digit.
            If (e.State And DrawItemState.Selected) <> DrawItemState.Selected Then
                Select Case strW
                    Case 1
                        br.Dispose()
                        br = New SolidBrush(ListBox1.ForeColor)
                    Case 5
                        br.Dispose()
                        br = New SolidBrush(Color.Blue)
                    Case 8
                        br.Dispose()
                        br = New SolidBrush(Color.Green)
                    Case Else

                End Select
            End If

            ' The whole line is drawn as one string from the row's top-left corner, so the column
            ' positions come only from the fixed field widths built by the searches.
            e.Graphics.DrawString(str, e.Font, br, e.Bounds.X, e.Bounds.Y)

            '' セル区切り線
            w = 0
            ' Twelve separator offsets in pixels from the row's left edge, matching the twelve
            ' pipes in each line. They are constants, so a change to any field width or to the
            ' list's font needs them moved as well.
            w = 109
            e.Graphics.DrawLine(Pens.Green, e.Bounds.X + w, e.Bounds.Y, e.Bounds.X + w, e.Bounds.Y + e.Bounds.Height)
            w = 147
            e.Graphics.DrawLine(Pens.Green, e.Bounds.X + w, e.Bounds.Y, e.Bounds.X + w, e.Bounds.Y + e.Bounds.Height)
            w = 464
            e.Graphics.DrawLine(Pens.Green, e.Bounds.X + w, e.Bounds.Y, e.Bounds.X + w, e.Bounds.Y + e.Bounds.Height)
            w = 534
            e.Graphics.DrawLine(Pens.Green, e.Bounds.X + w, e.Bounds.Y, e.Bounds.X + w, e.Bounds.Y + e.Bounds.Height)
            w = 588
            e.Graphics.DrawLine(Pens.Green, e.Bounds.X + w, e.Bounds.Y, e.Bounds.X + w, e.Bounds.Y + e.Bounds.Height)
            w = 642
            e.Graphics.DrawLine(Pens.Green, e.Bounds.X + w, e.Bounds.Y, e.Bounds.X + w, e.Bounds.Y + e.Bounds.Height)
            w = 750
            e.Graphics.DrawLine(Pens.Green, e.Bounds.X + w, e.Bounds.Y, e.Bounds.X + w, e.Bounds.Y + e.Bounds.Height)
            w = 858
            e.Graphics.DrawLine(Pens.Green, e.Bounds.X + w, e.Bounds.Y, e.Bounds.X + w, e.Bounds.Y + e.Bounds.Height)
            w = 1005
            e.Graphics.DrawLine(Pens.Green, e.Bounds.X + w, e.Bounds.Y, e.Bounds.X + w, e.Bounds.Y + e.Bounds.Height)
            w = 1028
            e.Graphics.DrawLine(Pens.Green, e.Bounds.X + w, e.Bounds.Y, e.Bounds.X + w, e.Bounds.Y + e.Bounds.Height)
            w = 1175
            e.Graphics.DrawLine(Pens.Green, e.Bounds.X + w, e.Bounds.Y, e.Bounds.X + w, e.Bounds.Y + e.Bounds.Height)
            w = 1198
            e.Graphics.DrawLine(Pens.Green, e.Bounds.X + w, e.Bounds.Y, e.Bounds.X + w, e.Bounds.Y + e.Bounds.Height)

            ' br is a SolidBrush created in this call in every case, either the first one or its
            ' replacement, so it is disposed once here.
            br.Dispose()
        End If

        'フォーカス枠が変わった場合に再描画
        e.DrawFocusRectangle()

    End Sub
    ''' <summary>
    ''' The F1 button confirms the selection in the same way as the Add label, Enter in the list and
    ''' a double-click.
    ''' </summary>
    Protected Overrides Sub F1Button_Click()
        AddGoods()

    End Sub
    Protected Overrides Sub F2Button_Click()
        InsertSection()

    End Sub
    ''' <summary>
    ''' F12, Escape and the Close label close without setting okFlag, so ShowForm returns 1 and
    ''' leaves the caller's array unchanged.
    ''' </summary>
    Protected Overrides Sub F12Button_Click()
        Me.Close()

    End Sub

    Protected Overrides Sub EscapeKeyPress()
        Me.Close()

    End Sub

    Private Sub AddButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButtonLabel.Click
        AddGoods()

    End Sub
    Private Sub SectionButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SectionButtonLabel.Click
        InsertSection()

    End Sub
    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Me.Close()

    End Sub
    ''' <summary>
    ''' Confirms the selection. It does nothing when no line is selected. Otherwise it fills the
    ''' shared goodsCode array from the selected lines, sets okFlag to 1 and closes the form, which
    ''' lets ShowDialog in ShowForm return.
    ''' </summary>
    Private Sub AddGoods()
        If ListBox1.SelectedIndex >= 0 Then
            ' The array is resized to the selected-line count, which is 1 in One mode.
            ReDim SearchGoodsForm.goodsCode(ListBox1.SelectedItems.Count - 1)
            Dim p As Integer
            For p = 0 To SearchGoodsForm.goodsCode.Length - 1
                ' The first field is the goods code, padded left to 13 characters. InStr is
                ' 1-based, so InStr - 1 is the length before the first pipe. Example: a line
                ' starting "      1234567|" gives that 13-character prefix, which Double.TryParse
                ' reads as 1234567 because leading spaces are allowed. A prefix that fails to
                ' parse leaves 0 in that slot.
                Double.TryParse(ListBox1.SelectedItems(p).ToString.Substring(0, InStr(ListBox1.SelectedItems(p).ToString, "|") - 1), SearchGoodsForm.goodsCode(p))
            Next
            SearchGoodsForm.okFlag = 1

            MyLog.WriteLog("SearchGoodsForm:AddGoods:0", MyLog.LogType.Info)
            Me.Close()
            MyLog.WriteLog("SearchGoodsForm:AddGoods:1", MyLog.LogType.Info)
        End If

    End Sub
    ''' <summary>
    ''' Opens SelectSectionForm, seeded with the section box's current number, or 0 when the box is
    ''' empty or not numeric. The picked code is written back and focused only when the picker
    ''' returns 0 with a code above 0.
    ''' </summary>
    Private Sub InsertSection()
        Dim sectionCode As Double = 0.0
        If Not SectionBox.Value Is Nothing AndAlso SectionBox.Value.Length > 0 Then
            Double.TryParse(SectionBox.Value, sectionCode)
        End If
        If SelectSectionForm.ShowForm(Me, sectionCode) = 0 _
        AndAlso sectionCode > 0.0 Then
            SectionBox.Value = sectionCode.ToString
            SectionBox.Focus()
            SectionBox.Select()
        End If


    End Sub
    ''' <summary>
    ''' Goods-code search, run by Tab or period in the box and by Enter when nothing in it is
    ''' selected. It first clears the other boxes and the count. A positive code lists at most one
    ''' line, and 0 lists every goods row. A negative number leaves the list as it was, and text
    ''' that is not a number is cleared. An empty box only clears the section, name, capacity and
    ''' JAN boxes.
    ''' </summary>
    Private Sub GoodsCodeBox_PressTab() Handles GoodsCodeBox.PressTab _
                                            , GoodsCodeBox.PressPeriod
        If Not GoodsCodeBox.Value Is Nothing AndAlso GoodsCodeBox.Value.Length > 0 Then

            Label2.Text = ""
            SectionBox.Value = ""
            GoodsNameBox.Text = ""
            CapacityBox.Value = ""
            JanCodeBox.Value = ""

            Dim goodsCode As Double = 0.0
            If Double.TryParse(GoodsCodeBox.Value, goodsCode) Then
                If goodsCode > 0.0 Then
                    '１件検索モード
                    ListBox1.Items.Clear()
                    Label2.Text = ""

                    Dim i As Integer
                    Dim goodsPrice As Double = 0.0
                    Dim goodsCasePrice As Double = 0.0

                    Dim drAll As DataRow = Nothing
                    Dim drGoods As DataRow = Nothing
                    Dim goodsStorePrice As Double = 0.0
                    Dim goodsStoreCasePrice As Double = 0.0
                    Dim drr() As DataRow = Nothing

                    ' With a store set, the store price rows for this code are scanned, and the
                    ' row whose StoreCode matches supplies Price and CasePrice. If several rows
                    ' match, the last one wins. A value that fails TryParse leaves 0.
                    If storeCode > 0 _
                    AndAlso DB.GetGoodsStorePriceByGoodsCode(goodsCode.ToString, drr) = 0 _
                    AndAlso Not drr Is Nothing AndAlso drr.Length > 0 Then
                        For i = 0 To drr.Length - 1
                            If CInt(drr(i)("StoreCode")) = storeCode Then
                                Double.TryParse(drr(i)("Price").ToString, goodsStorePrice)
                                Double.TryParse(drr(i)("CasePrice").ToString, goodsStoreCasePrice)
                            End If
                        Next i
                    End If

                    ' The goods row is listed only when no store is set or the store gives a
                    ' nonzero price or case price; a store item with both prices 0 or missing is
                    ' hidden. altFlag supplies the Boolean argument of the lookup, the same value
                    ' SearchA receives as deleteSearchFlag.
                    If (storeCode <= 0 OrElse storeCode > 0 AndAlso (goodsStorePrice <> 0.0 OrElse goodsStoreCasePrice <> 0.0)) _
                    AndAlso DB.GetGoodsInfo(goodsCode.ToString, IIf(altFlag, True, False), drGoods) = 0 _
                    And Not drGoods Is Nothing _
                    AndAlso DB.GetGoodsInfoNewDR(drAll) = 0 Then
                        ' The values are copied through ItemArray into a row obtained from
                        ' DB.GetGoodsInfoNewDR. The store prices and null replacements below are
                        ' written into that copy, not into drGoods.
                        drAll.ItemArray = drGoods.ItemArray
                        If storeCode > 0 Then
                            drAll("Price") = goodsStorePrice
                            drAll("CasePrice") = goodsStoreCasePrice
                        End If

                        goodsPrice = 0
                        goodsCasePrice = 0

                        ' A DBNull price stays 0, and 0 prints as an empty price column in the
                        ' line.
                        If drAll.Item("Price") IsNot System.DBNull.Value Then
                            Double.TryParse(drAll.Item("Price").ToString, goodsPrice)
                        End If
                        If drAll.Item("CasePrice") IsNot System.DBNull.Value Then
                            Double.TryParse(drAll.Item("CasePrice").ToString, goodsCasePrice)
                        End If

                        ' Null Capacity and SectionCode become 0 so that CDbl and ToString below
                        ' do not meet DBNull. A 0 capacity then prints blank through the "#"
                        ' format, while a 0 section prints as 0.
                        If drAll.Item("Capacity") Is System.DBNull.Value Then
                            drAll.Item("Capacity") = 0
                        End If
                        If drAll.Item("SectionCode") Is System.DBNull.Value Then
                            drAll.Item("SectionCode") = 0
                        End If

                        Dim caseAmount As Double = 0.0
                        Dim caseGoodsCount As Double = 0.0
                        Dim setGoodsCodes() As Double = Nothing
                        Dim setGoodsCounts() As Integer = Nothing
                        Dim setType As Integer = 0
                        ' When DB.GetPartsGoodsBySetGoodsCode returns 0, the first entry of
                        ' setGoodsCounts fills the case-goods-count column. Otherwise that column
                        ' stays 0 and prints blank. CaseAmount is read in both branches whenever
                        ' it is not null.
                        If DB.GetPartsGoodsBySetGoodsCode(setType, drAll.Item("GoodsCode"), setGoodsCodes, setGoodsCounts) = 0 Then
                            If drAll.Item("CaseAmount") IsNot System.DBNull.Value Then
                                Double.TryParse(drAll.Item("CaseAmount").ToString, caseAmount)
                            End If
                            caseGoodsCount = setGoodsCounts(0)
                        ElseIf drAll.Item("CaseAmount") IsNot System.DBNull.Value Then
                            Double.TryParse(drAll.Item("CaseAmount").ToString, caseAmount)
                        End If
                        ' A null GoodsType becomes 1, so the line ends in 1 and
                        ' ListBox1_DrawItem12 draws it in the list's ForeColor.
                        If drAll.Item("GoodsType") Is System.DBNull.Value Then
                            drAll.Item("GoodsType") = 1
                        End If

                        ' TaxConfig maps to one character: "0" to 非, "1" to 外, and "2", any other
                        ' value or null to 内. In the list-all and JAN pattern loops this character
                        ' is checked against CheckBox1 to CheckBox3. This single-code path does
                        ' not filter on it.
                        Dim taxFlagChar As String = "内"
                        If drAll.Item("TaxConfig") IsNot System.DBNull.Value Then
                            Select Case drAll.Item("TaxConfig").ToString()
                                Case "0"
                                    taxFlagChar = "非"
                                Case "1"
                                    taxFlagChar = "外"
                                Case "2"
                                    taxFlagChar = "内"
                                Case Else
                                    taxFlagChar = "内"
                            End Select
                        End If
                        ' Fields are joined by pipes in this order: code padded to 13, section to
                        ' 4, and name padded right to 40 by MyString.PadRight. Then come capacity
                        ' to 8, case amount and case goods count to 6 each, and both JAN codes to
                        ' 13 each. Price and case price are padded to 18, each followed by a
                        ' two-space field, and the line ends with the tax character and GoodsType.
                        ' Zero numbers print blank, and a price of 1234.5 prints as \1,234.50
                        ' right-aligned in 18 places.
                        ListBox1.Items.Add(drAll.Item("GoodsCode").ToString.PadLeft(13) _
                                            & "|" _
                                            & drAll.Item("SectionCode").ToString.PadLeft(4) _
                                            & "|" _
                                            & MyString.PadRight(drAll.Item("GoodsName").ToString, 40) _
                                            & "|" _
                                            & CDbl(drAll.Item("Capacity")).ToString("#").PadLeft(8) _
                                            & "|" _
                                            & caseAmount.ToString("#").PadLeft(6) _
                                            & "|" _
                                            & caseGoodsCount.ToString("#").PadLeft(6) _
                                            & "|" _
                                            & drAll.Item("JanCode1").ToString.PadLeft(13) _
                                            & "|" _
                                            & drAll.Item("JanCode2").ToString.PadLeft(13) _
                                            & "|" _
                                            & CStr(IIf(goodsPrice <> 0, "\" & goodsPrice.ToString("#,0.00"), "")).PadLeft(18) _
                                            & "|" _
                                            & "  " _
                                            & "|" _
                                            & CStr(IIf(goodsCasePrice <> 0, "\" & goodsCasePrice.ToString("#,0.00"), "")).PadLeft(18) _
                                            & "|" _
                                            & "  " _
                                            & "|" _
                                            & taxFlagChar _
                                            & drAll.Item("GoodsType").ToString() _
                                            )

                        ' The count is set to 1 only when the line was added. A hidden or missing
                        ' goods row leaves the list empty and the count blank.
                        Label2.Text = "1"
                    End If
                    ' Selecting the box text means the next Enter here moves on to the section box
                    ' instead of searching again, because GoodsCodeBox_PressEnter searches only
                    ' when nothing in the box is selected.
                    GoodsCodeBox.SelectAll()

                ElseIf goodsCode = 0.0 Then
                    'すべて検索モード
                    ListBox1.Items.Clear()
                    Label2.Text = ""
                    Dim i As Integer
                    Dim drAll() As DataRow = Nothing
                    Dim drGoods() As DataRow = Nothing
                    Dim drAllPos As Integer = 0
                    Dim goodsPrice As Double = 0.0
                    Dim goodsCasePrice As Double = 0.0

                    Dim drr() As DataRow = Nothing
                    Dim goodsStorePrice As Double = 0.0
                    Dim goodsStoreCasePrice As Double = 0.0

                    ' List-all mode for code 0. Every row from DB.GetGoodsInfo(drGoods, False)
                    ' goes through the same store filter, copy and formatting as the single-code
                    ' path, and then through the tax-character check boxes.
                    If DB.GetGoodsInfo(drGoods, False) = 0 _
                    AndAlso Not drGoods Is Nothing _
                    AndAlso drGoods.Length > 0 _
                    Then
                        ' drAll is sized for every source row, but drAllPos advances only when a
                        ' line is actually added. A row rejected by the store filter or the check
                        ' boxes leaves its slot free for the next row.
                        ReDim drAll(0 To drGoods.Length - 1)
                        For i = 0 To drGoods.Length - 1

                            ' The store prices and drr are reset for each row. With a store set, a
                            ' row that has no matching store price row is therefore judged on 0
                            ' and 0 and hidden.
                            goodsStorePrice = 0.0
                            goodsStoreCasePrice = 0.0
                            drr = Nothing
                            If storeCode > 0 _
                            AndAlso DB.GetGoodsStorePriceByGoodsCode(drGoods(i)("GoodsCode").ToString, drr) = 0 _
                            AndAlso Not drr Is Nothing AndAlso drr.Length > 0 Then
                                Dim ii As Integer
                                For ii = 0 To drr.Length - 1
                                    If CInt(drr(ii)("StoreCode")) = storeCode Then
                                        Double.TryParse(drr(ii)("Price").ToString, goodsStorePrice)
                                        Double.TryParse(drr(ii)("CasePrice").ToString, goodsStoreCasePrice)
                                    End If
                                Next ii
                            End If

                            If storeCode <= 0 OrElse _
                               storeCode > 0 AndAlso (goodsStorePrice <> 0.0 OrElse goodsStoreCasePrice <> 0.0) Then

                                If DB.GetGoodsInfoNewDR(drAll(drAllPos)) = 0 Then
                                    drAll(drAllPos).ItemArray = drGoods(i).ItemArray
                                    If storeCode > 0 Then
                                        drAll(drAllPos)("Price") = goodsStorePrice
                                        drAll(drAllPos)("CasePrice") = goodsStoreCasePrice
                                    End If

                                    goodsPrice = 0
                                    goodsCasePrice = 0

                                    If drAll(drAllPos).Item("Price") IsNot System.DBNull.Value Then
                                        Double.TryParse(drAll(drAllPos).Item("Price").ToString, goodsPrice)
                                    End If
                                    If drAll(drAllPos).Item("CasePrice") IsNot System.DBNull.Value Then
                                        Double.TryParse(drAll(drAllPos).Item("CasePrice").ToString, goodsCasePrice)
                                    End If

                                    If drAll(drAllPos).Item("Capacity") Is System.DBNull.Value Then
                                        drAll(drAllPos).Item("Capacity") = 0
                                    End If
                                    If drAll(drAllPos).Item("SectionCode") Is System.DBNull.Value Then
                                        drAll(drAllPos).Item("SectionCode") = 0
                                    End If

                                    Dim caseAmount As Double = 0.0
                                    Dim caseGoodsCount As Double = 0.0
                                    Dim setGoodsCodes() As Double = Nothing
                                    Dim setGoodsCounts() As Integer = Nothing
                                    Dim setType As Integer = 0
                                    If DB.GetPartsGoodsBySetGoodsCode(setType, drAll(drAllPos).Item("GoodsCode"), setGoodsCodes, setGoodsCounts) = 0 Then
                                        If drAll(drAllPos).Item("CaseAmount") IsNot System.DBNull.Value Then
                                            Double.TryParse(drAll(drAllPos).Item("CaseAmount").ToString, caseAmount)
                                        End If
                                        caseGoodsCount = setGoodsCounts(0)
                                    ElseIf drAll(drAllPos).Item("CaseAmount") IsNot System.DBNull.Value Then
                                        Double.TryParse(drAll(drAllPos).Item("CaseAmount").ToString, caseAmount)
                                    End If

                                    If drAll(drAllPos).Item("GoodsType") Is System.DBNull.Value Then
                                        drAll(drAllPos).Item("GoodsType") = 1
                                    End If

                                    Dim taxFlagChar As String = "内"
                                    If drAll(drAllPos).Item("TaxConfig") IsNot System.DBNull.Value Then
                                        Select Case drAll(drAllPos).Item("TaxConfig").ToString()
                                            Case "0"
                                                taxFlagChar = "非"
                                            Case "1"
                                                taxFlagChar = "外"
                                            Case "2"
                                                taxFlagChar = "内"
                                            Case Else
                                                taxFlagChar = "内"
                                        End Select
                                    End If

                                    ' --- 02 --->>>
                                    If (taxFlagChar = "非") AndAlso (CheckBox1.Checked = True) Then
                                        ' OK
                                    ElseIf (taxFlagChar = "内") AndAlso (CheckBox2.Checked = True) Then
                                        ' OK
                                    ElseIf (taxFlagChar = "外") AndAlso (CheckBox3.Checked = True) Then
                                        ' OK
                                    Else
                                        ' Skipping here jumps past drAllPos += 1, so the row is
                                        ' not listed and its drAll slot is overwritten by the next
                                        ' row. Example: with only CheckBox2 checked, rows whose
                                        ' tax character is 非 or 外 are dropped.
                                        Continue For
                                    End If
                                    ' ---<<< 02 ----

                                    ListBox1.Items.Add(drAll(drAllPos).Item("GoodsCode").ToString.PadLeft(13) _
                                                        & "|" _
                                                        & drAll(drAllPos).Item("SectionCode").ToString.PadLeft(4) _
                                                        & "|" _
                                                        & MyString.PadRight(drAll(drAllPos).Item("GoodsName").ToString, 40) _
                                                        & "|" _
                                                        & CDbl(drAll(drAllPos).Item("Capacity")).ToString("#").PadLeft(8) _
                                                        & "|" _
                                                        & caseAmount.ToString("#").PadLeft(6) _
                                                        & "|" _
                                                        & caseGoodsCount.ToString("#").PadLeft(6) _
                                                        & "|" _
                                                        & drAll(drAllPos).Item("JanCode1").ToString.PadLeft(13) _
                                                        & "|" _
                                                        & drAll(drAllPos).Item("JanCode2").ToString.PadLeft(13) _
                                                        & "|" _
                                                        & CStr(IIf(goodsPrice <> 0, "\" & goodsPrice.ToString("#,0.00"), "")).PadLeft(18) _
                                                        & "|" _
                                                        & "  " _
                                                        & "|" _
                                                        & CStr(IIf(goodsCasePrice <> 0, "\" & goodsCasePrice.ToString("#,0.00"), "")).PadLeft(18) _
                                                        & "|" _
                                                        & "  " _
                                                        & "|" _
                                                        & taxFlagChar _
                                                        & drAll(drAllPos).Item("GoodsType").ToString() _
                                                        )
                                    drAllPos += 1
                                End If
                            End If
                        Next
                        ' When no row was kept, drAllPos is 0 and the bounds 0 To -1 give an empty
                        ' array.
                        ReDim drAll(0 To drAllPos - 1)
                        Label2.Text = IIf(ListBox1.Items.Count > 0, ListBox1.Items.Count, "").ToString

                    End If
                    ' As in the single-code mode, the selected text turns the next Enter into a
                    ' move to the section box.
                    GoodsCodeBox.SelectAll()
                End If
            Else
                ' A code that does not parse as a number is wiped, and the list stays as it was.
                GoodsCodeBox.Value = ""
            End If

        Else
            ' An empty code box only clears the other search inputs; the list and count stay.
            SectionBox.Value = ""
            GoodsNameBox.Text = ""
            CapacityBox.Value = ""
            JanCodeBox.Value = ""
        End If

    End Sub
    ''' <summary>
    ''' Reads section, name and capacity together, blanks any box whose value cannot be used, and
    ''' runs the parameterised SearchA with them. CapacityBox_PressEnter calls it after one of those
    ''' boxes changed.
    ''' </summary>
    Private Sub SearchA()
        '有効な部門コードが入力されていなかったらクリアする
        Dim sectionCode As Integer = 0
        ' The section must parse as an Integer above 0; anything else, an empty box included,
        ' clears the box.
        If SectionBox.Value Is Nothing OrElse SectionBox.Value.Length <= 0 OrElse Not Integer.TryParse(SectionBox.Value, sectionCode) OrElse sectionCode <= 0 Then
            SectionBox.Value = ""
        End If
        '有効な商品名が入力されていなかったらクリアする
        Dim goodsName As String = GoodsNameBox.Text.TrimStart().TrimEnd()
        If goodsName.Length > 0 Then
            ' The name becomes a LIKE pattern fragment. Apostrophes are doubled, and each run of
            ' whitespace (full-width spaces included, since \s matches them) becomes %' AND
            ' GoodsName LIKE '%, so inside a quoted LIKE pattern each word is a separate
            ' condition. Example: "green  tea" gives %green%' AND GoodsName LIKE '%tea%. An empty
            ' name stays empty.
            goodsName = "%" + New System.Text.RegularExpressions.Regex("\s+") _
                                                .Replace(goodsName.Replace("'", "''"), "%' AND GoodsName LIKE '%") + "%"
        End If
        '有効な容量が入力されていなかったらクリアする
        Dim capacity As Double = 0.0
        ' The capacity must parse and be above 0. The empty Then branch keeps the box as it is,
        ' and the Else branch clears it.
        If Not CapacityBox.Value Is Nothing AndAlso CapacityBox.Value.Length > 0 _
        AndAlso Double.TryParse(CapacityBox.Value, capacity) AndAlso capacity > 0 Then

        Else
            CapacityBox.Value = ""
        End If

        ' altFlag supplies deleteSearchFlag; the goods-code and JAN boxes are cleared by the
        ' search itself.
        SearchA(sectionCode, capacity, goodsName, IIf(altFlag, True, False))
    End Sub
    ''' <summary>
    ''' Section search on Tab or period. It runs only with a positive integer section, adding the
    ''' current name and a valid capacity as further conditions, then selects the section text. A
    ''' non-numeric or non-positive section is cleared, and an empty box does nothing.
    ''' </summary>
    Private Sub SectionBox_PressTab() Handles SectionBox.PressPeriod, SectionBox.PressTab
        If Not SectionBox.Value Is Nothing AndAlso SectionBox.Value.Length > 0 Then
            '１件検索モード
            Dim sectionCode As Integer = 0
            If Integer.TryParse(SectionBox.Value, sectionCode) AndAlso sectionCode > 0 Then
                Dim goodsName As String = GoodsNameBox.Text.TrimStart().TrimEnd()
                If goodsName.Length > 0 Then
                    goodsName = "%" + New System.Text.RegularExpressions.Regex("\s+") _
                                                                    .Replace(goodsName.Replace("'", "''"), "%' AND GoodsName LIKE '%") + "%"
                End If
                Dim capacity As Double = 0.0
                If Not CapacityBox.Value Is Nothing AndAlso CapacityBox.Value.Length > 0 _
                AndAlso Double.TryParse(CapacityBox.Value, capacity) AndAlso capacity > 0 Then

                Else
                    CapacityBox.Value = ""
                End If

                SearchA(sectionCode, capacity, goodsName, IIf(altFlag, True, False))
                SectionBox.SelectAll()
            Else
                SectionBox.Value = ""
            End If
        End If

    End Sub
    ''' <summary>
    ''' Capacity search on Tab or period. It needs a capacity above 0 and combines it with the
    ''' current name and a valid section, clearing an invalid section box. An unusable capacity is
    ''' cleared, and an empty box does nothing.
    ''' </summary>
    Private Sub CapacityBox_PressTab() Handles CapacityBox.PressPeriod, CapacityBox.PressTab
        If Not CapacityBox.Value Is Nothing AndAlso CapacityBox.Value.Length > 0 Then
            '１件検索モード
            Dim capacity As Double = 0.0
            If Double.TryParse(CapacityBox.Value, capacity) AndAlso capacity > 0.0 Then
                Dim goodsName As String = GoodsNameBox.Text.TrimStart().TrimEnd()
                If goodsName.Length > 0 Then
                    goodsName = "%" + New System.Text.RegularExpressions.Regex("\s+") _
                                                .Replace(goodsName.Replace("'", "''"), "%' AND GoodsName LIKE '%") + "%"
                End If
                '有効な部門コードが入力されていなかったらクリア
                Dim sectionCode As Integer = 0
                If SectionBox.Value Is Nothing OrElse SectionBox.Value.Length <= 0 OrElse Not Integer.TryParse(SectionBox.Value, sectionCode) OrElse sectionCode <= 0 Then
                    SectionBox.Value = ""
                End If

                SearchA(sectionCode, capacity, goodsName, IIf(altFlag, True, False))
                CapacityBox.SelectAll()

            Else
                CapacityBox.Value = ""
            End If

        Else
        End If

    End Sub
    ''' <summary>
    ''' Tab in the JAN box beeps through MySound.PlayPi and then runs the same search as period,
    ''' which does not beep.
    ''' </summary>
    Private Sub JanCodeBox_PressTab() Handles JanCodeBox.PressTab
        MySound.PlayPi()
        JanCodeBox_PressPeriod()

    End Sub

    ''' <summary>
    ''' JAN search in two passes. The first pass looks the value up as a number through
    ''' DB.GetGoodsInfoByJanCode and, if the store filter allows it, lists that row first without
    ''' checking the tax boxes. The second pass sends the text, with + turned into %, to the same
    ''' lookup and appends rows that pass the store filter and the tax check boxes. The other search
    ''' boxes are cleared before either pass.
    ''' </summary>
    Private Sub JanCodeBox_PressPeriod() Handles JanCodeBox.PressPeriod
        If Not JanCodeBox.Value Is Nothing AndAlso JanCodeBox.Value.Length > 0 Then

            Dim i As Integer
            Dim ii As Integer

            ListBox1.Items.Clear()
            Label2.Text = ""
            GoodsCodeBox.Value = ""
            SectionBox.Value = ""
            GoodsNameBox.Text = ""
            CapacityBox.Value = ""

            Dim drAll As DataRow = Nothing
            Dim drGoods As DataRow = Nothing
            Dim totalCountFlag As Integer = 0
            Dim goodsPrice As Double = 0.0
            Dim goodsCasePrice As Double = 0.0

            Dim jan As Double = 0.0
            ' The numeric pass needs a value that parses as a Double above 0 and is looked up by
            ' jan.ToString. A value such as 12+ fails TryParse, so only the pattern pass runs.
            If Double.TryParse(JanCodeBox.Value, jan) _
            AndAlso jan > 0.0 _
            AndAlso DB.GetGoodsInfoByJanCode(jan.ToString, IIf(altFlag, True, False), drGoods) = 0 _
            AndAlso Not drGoods Is Nothing _
            Then
                Dim goodsStorePrice As Double = 0.0
                Dim goodsStoreCasePrice As Double = 0.0
                Dim drr() As DataRow = Nothing
                If storeCode > 0 _
                AndAlso DB.GetGoodsStorePriceByGoodsCode(drGoods("GoodsCode").ToString, drr) = 0 _
                AndAlso Not drr Is Nothing AndAlso drr.Length > 0 Then
                    For ii = 0 To drr.Length - 1
                        If CInt(drr(ii)("StoreCode")) = storeCode Then
                            Double.TryParse(drr(ii)("Price").ToString, goodsStorePrice)
                            Double.TryParse(drr(ii)("CasePrice").ToString, goodsStoreCasePrice)
                        End If
                    Next ii
                End If

                If storeCode <= 0 OrElse _
                   storeCode > 0 AndAlso (goodsStorePrice <> 0.0 OrElse goodsStoreCasePrice <> 0.0) Then

                    If DB.GetGoodsInfoNewDR(drAll) = 0 Then
                        drAll.ItemArray = drGoods.ItemArray
                        If storeCode > 0 Then
                            drAll("Price") = goodsStorePrice
                            drAll("CasePrice") = goodsStoreCasePrice
                        End If
                        goodsPrice = 0
                        goodsCasePrice = 0
                        If drAll.Item("Price") IsNot System.DBNull.Value Then
                            Double.TryParse(drAll.Item("Price").ToString, goodsPrice)
                        End If
                        If drAll.Item("CasePrice") IsNot System.DBNull.Value Then
                            Double.TryParse(drAll.Item("CasePrice").ToString, goodsCasePrice)
                        End If

                        If drAll.Item("Capacity") Is System.DBNull.Value Then
                            drAll.Item("Capacity") = 0
                        End If
                        If drAll.Item("SectionCode") Is System.DBNull.Value Then
                            drAll.Item("SectionCode") = 0
                        End If
                        Dim caseAmount As Double = 0.0
                        Dim caseGoodsCount As Double = 0.0
                        Dim setGoodsCodes() As Double = Nothing
                        Dim setGoodsCounts() As Integer = Nothing
                        Dim setType As Integer = 0
                        If DB.GetPartsGoodsBySetGoodsCode(setType, drAll.Item("GoodsCode"), setGoodsCodes, setGoodsCounts) = 0 Then
                            If drAll.Item("CaseAmount") IsNot System.DBNull.Value Then
                                Double.TryParse(drAll.Item("CaseAmount").ToString, caseAmount)
                            End If
                            caseGoodsCount = setGoodsCounts(0)
                        ElseIf drAll.Item("CaseAmount") IsNot System.DBNull.Value Then
                            Double.TryParse(drAll.Item("CaseAmount").ToString, caseAmount)
                        End If
                        If drAll.Item("GoodsType") Is System.DBNull.Value Then
                            drAll.Item("GoodsType") = 1
                        End If

                        Dim taxFlagChar As String = "内"
                        If drAll.Item("TaxConfig") IsNot System.DBNull.Value Then
                            Select Case drAll.Item("TaxConfig").ToString()
                                Case "0"
                                    taxFlagChar = "非"
                                Case "1"
                                    taxFlagChar = "外"
                                Case "2"
                                    taxFlagChar = "内"
                                Case Else
                                    taxFlagChar = "内"
                            End Select
                        End If
                        ListBox1.Items.Add(drAll.Item("GoodsCode").ToString.PadLeft(13) _
                                            & "|" _
                                            & drAll.Item("SectionCode").ToString.PadLeft(4) _
                                            & "|" _
                                            & MyString.PadRight(drAll.Item("GoodsName").ToString, 40) _
                                            & "|" _
                                            & CDbl(drAll.Item("Capacity")).ToString("#").PadLeft(8) _
                                            & "|" _
                                            & caseAmount.ToString("#").PadLeft(6) _
                                            & "|" _
                                            & caseGoodsCount.ToString("#").PadLeft(6) _
                                            & "|" _
                                            & drAll.Item("JanCode1").ToString.PadLeft(13) _
                                            & "|" _
                                            & drAll.Item("JanCode2").ToString.PadLeft(13) _
                                            & "|" _
                                            & CStr(IIf(goodsPrice <> 0, "\" & goodsPrice.ToString("#,0.00"), "")).PadLeft(18) _
                                            & "|" _
                                            & "  " _
                                            & "|" _
                                            & CStr(IIf(goodsCasePrice <> 0, "\" & goodsCasePrice.ToString("#,0.00"), "")).PadLeft(18) _
                                            & "|" _
                                            & "  " _
                                            & "|" _
                                            & taxFlagChar _
                                            & drAll.Item("GoodsType").ToString() _
                                            )

                        ' Records that the numeric pass added a line; the pattern loop below reads
                        ' it.
                        totalCountFlag = 1

                    End If
                End If
            End If

            ' Surrounding spaces are trimmed, and each + becomes %, so + can stand for any run of
            ' characters in the pattern pass. The text is sent even when it already parsed as a
            ' number in the first pass.
            Dim janStr As String = JanCodeBox.Value.TrimStart().TrimEnd()
            If janStr.Length > 0 Then
                janStr = janStr.Replace("+", "%")
            End If
            Dim drAll2() As DataRow = Nothing
            Dim drGoods2() As DataRow = Nothing
            If DB.GetGoodsInfoByJanCode(janStr, IIf(altFlag, True, False), drGoods2) = 0 _
            AndAlso Not drGoods2 Is Nothing AndAlso drGoods2.Length > 0 _
            Then
                Dim drAll2Pos As Integer = 0
                ' As in list-all mode, slots are reused for rows that the store filter or the
                ' check boxes reject, and drAll2Pos counts only the rows added.
                ReDim drAll2(0 To drGoods2.Length - 1)
                For i = 0 To drGoods2.Length - 1
                    ' A row is skipped here only when drGoods is the same DataRow object, by
                    ' reference, as drGoods2(drAll2Pos). The flag is then cleared, so at most one
                    ' row is skipped this way.
                    If totalCountFlag = 1 AndAlso drGoods Is drGoods2(drAll2Pos) Then
                        totalCountFlag = 0
                    Else
                        Dim goodsStorePrice As Double = 0.0
                        Dim goodsStoreCasePrice As Double = 0.0
                        Dim drr() As DataRow = Nothing
                        If storeCode > 0 _
                        AndAlso DB.GetGoodsStorePriceByGoodsCode(drGoods2(i)("GoodsCode").ToString, drr) = 0 _
                        AndAlso Not drr Is Nothing AndAlso drr.Length > 0 Then
                            For ii = 0 To drr.Length - 1
                                If CInt(drr(ii)("StoreCode")) = storeCode Then
                                    Double.TryParse(drr(ii)("Price").ToString, goodsStorePrice)
                                    Double.TryParse(drr(ii)("CasePrice").ToString, goodsStoreCasePrice)
                                End If
                            Next ii
                        End If

                        If storeCode <= 0 OrElse _
                           storeCode > 0 AndAlso (goodsStorePrice <> 0.0 OrElse goodsStoreCasePrice <> 0.0) Then

                            If DB.GetGoodsInfoNewDR(drAll2(drAll2Pos)) = 0 Then
                                drAll2(drAll2Pos).ItemArray = drGoods2(i).ItemArray
                                If storeCode > 0 Then
                                    drAll2(drAll2Pos)("Price") = goodsStorePrice
                                    drAll2(drAll2Pos)("CasePrice") = goodsStoreCasePrice
                                End If
                                goodsPrice = 0
                                goodsCasePrice = 0
                                If drAll2(drAll2Pos).Item("Price") IsNot System.DBNull.Value Then
                                    Double.TryParse(drAll2(drAll2Pos).Item("Price").ToString, goodsPrice)
                                End If
                                If drAll2(drAll2Pos).Item("CasePrice") IsNot System.DBNull.Value Then
                                    Double.TryParse(drAll2(drAll2Pos).Item("CasePrice").ToString, goodsCasePrice)
                                End If

                                If drAll2(drAll2Pos).Item("Capacity") Is System.DBNull.Value Then
                                    drAll2(drAll2Pos).Item("Capacity") = 0
                                End If
                                If drAll2(drAll2Pos).Item("SectionCode") Is System.DBNull.Value Then
                                    drAll2(drAll2Pos).Item("SectionCode") = 0
                                End If
                                Dim caseAmount As Double = 0.0
                                Dim caseGoodsCount As Double = 0.0
                                Dim setGoodsCodes() As Double = Nothing
                                Dim setGoodsCounts() As Integer = Nothing
                                Dim setType As Integer = 0
                                If DB.GetPartsGoodsBySetGoodsCode(setType, drAll2(drAll2Pos).Item("GoodsCode"), setGoodsCodes, setGoodsCounts) = 0 Then
                                    If drAll2(drAll2Pos).Item("CaseAmount") IsNot System.DBNull.Value Then
                                        Double.TryParse(drAll2(drAll2Pos).Item("CaseAmount").ToString, caseAmount)
                                    End If
                                    caseGoodsCount = setGoodsCounts(0)
                                ElseIf drAll2(drAll2Pos).Item("CaseAmount") IsNot System.DBNull.Value Then
                                    Double.TryParse(drAll2(drAll2Pos).Item("CaseAmount").ToString, caseAmount)
                                End If
                                If drAll2(drAll2Pos).Item("GoodsType") Is System.DBNull.Value Then
                                    drAll2(drAll2Pos).Item("GoodsType") = 1
                                End If

                                Dim taxFlagChar As String = "内"
                                If drAll2(drAll2Pos).Item("TaxConfig") IsNot System.DBNull.Value Then
                                    Select Case drAll2(drAll2Pos).Item("TaxConfig").ToString()
                                        Case "0"
                                            taxFlagChar = "非"
                                        Case "1"
                                            taxFlagChar = "外"
                                        Case "2"
                                            taxFlagChar = "内"
                                        Case Else
                                            taxFlagChar = "内"
                                    End Select
                                End If

                                ' --- 02 --->>>
                                If (taxFlagChar = "非") AndAlso (CheckBox1.Checked = True) Then
                                    ' OK
                                ElseIf (taxFlagChar = "内") AndAlso (CheckBox2.Checked = True) Then
                                    ' OK
                                ElseIf (taxFlagChar = "外") AndAlso (CheckBox3.Checked = True) Then
                                    ' OK
                                Else
                                    ' A rejected tax character skips the row without advancing
                                    ' drAll2Pos.
                                    Continue For
                                End If
                                ' ---<<< 02 ----

                                ListBox1.Items.Add(drAll2(drAll2Pos).Item("GoodsCode").ToString.PadLeft(13) _
                                                    & "|" _
                                                    & drAll2(drAll2Pos).Item("SectionCode").ToString.PadLeft(4) _
                                                    & "|" _
                                                    & MyString.PadRight(drAll2(drAll2Pos).Item("GoodsName").ToString, 40) _
                                                    & "|" _
                                                    & CDbl(drAll2(drAll2Pos).Item("Capacity")).ToString("#").PadLeft(8) _
                                                    & "|" _
                                                    & caseAmount.ToString("#").PadLeft(6) _
                                                    & "|" _
                                                    & caseGoodsCount.ToString("#").PadLeft(6) _
                                                    & "|" _
                                                    & drAll2(drAll2Pos).Item("JanCode1").ToString.PadLeft(13) _
                                                    & "|" _
                                                    & drAll2(drAll2Pos).Item("JanCode2").ToString.PadLeft(13) _
                                                    & "|" _
                                                    & CStr(IIf(goodsPrice <> 0, "\" & goodsPrice.ToString("#,0.00"), "")).PadLeft(18) _
                                                    & "|" _
                                                    & "  " _
                                                    & "|" _
                                                    & CStr(IIf(goodsCasePrice <> 0, "\" & goodsCasePrice.ToString("#,0.00"), "")).PadLeft(18) _
                                                    & "|" _
                                                    & "  " _
                                                    & "|" _
                                                    & taxFlagChar _
                                                    & drAll2(drAll2Pos).Item("GoodsType").ToString() _
                                                    )
                                drAll2Pos += 1
                            End If
                        End If
                    End If
                Next
                ReDim drAll2(0 To drAll2Pos - 1)
            End If

            ' Selecting the JAN text means the next Enter in the box moves to the list instead of
            ' searching again.
            JanCodeBox.SelectAll()

            Label2.Text = IIf(ListBox1.Items.Count > 0, ListBox1.Items.Count, "").ToString

        Else
            ' An empty JAN box clears the section, name, capacity and JAN inputs; the list stays
            ' as it was.
            SectionBox.Value = ""
            GoodsNameBox.Text = ""
            CapacityBox.Value = ""
            JanCodeBox.Value = ""
        End If

    End Sub
    ''' <summary>
    ''' Enter, Esc and the three period characters are swallowed so they never reach the name text.
    ''' Enter moves focus to the capacity box, or back to the section box when shiftFlag is set,
    ''' unless editFlag is 3. A period with the IME off sets editFlag to 3 and sends Enter. A period
    ''' in state 2 moves to state 3, arming the key-up search.
    ''' </summary>
    Private Sub GoodsNameBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GoodsNameBox.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) OrElse e.KeyChar = "。" OrElse e.KeyChar = ChrW(Keys.Escape) OrElse e.KeyChar = "." OrElse e.KeyChar = "．" Then
            e.Handled = True
            If e.KeyChar = ChrW(Keys.Enter) Then
                If editFlag <> 3 Then
                    'かなに戻す順番にすること
                    If Not shiftFlag Then
                        CapacityBox.Select()
                        CapacityBox.Focus()
                    Else
                        SectionBox.Select()
                        SectionBox.Focus()
                    End If

                End If
            ElseIf e.KeyChar = "." OrElse e.KeyChar = "。" OrElse e.KeyChar = "．" Then
                ' With the IME off a period cannot be composition input, so the search is armed at
                ' once.
                If GoodsNameBox.ImeMode = Windows.Forms.ImeMode.Off Then
                    editFlag = 3
                    My.Computer.Keyboard.SendKeys("{ENTER}")
                End If
                If editFlag = 2 Then
                    editFlag = 3
                End If
            Else
            End If
        Else
        End If

    End Sub

    ''' <summary>
    ''' Tracks IME use. An IME that is off or disabled resets the state to 0. Key code 229, which
    ''' Windows reports for keys the IME processes, raises the state to 1 unless it is already
    ''' higher.
    ''' </summary>
    Private Sub GoodsNameBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GoodsNameBox.KeyDown

        If DirectCast(sender, TextBox).ImeMode = Windows.Forms.ImeMode.Off Or DirectCast(sender, TextBox).ImeMode = Windows.Forms.ImeMode.Disable Then
            editFlag = 0
        Else
            Select Case e.KeyCode
                Case 229
                    If editFlag < 1 Then
                        editFlag = 1
                    End If
                Case Else
            End Select
        End If
    End Sub

    ''' <summary>
    ''' In state 1 or 2, with the focused control in Hiragana mode, a period or keypad decimal
    ''' key-up sets state 2, sends Enter through WindowsOpe.SendKeyInputEnter and returns. In state
    ''' 3, any key other than NumLock resets the state. A Return, period or decimal key-up in state
    ''' 3 also runs NameSearch.
    ''' </summary>
    Private Sub GoodsNameBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GoodsNameBox.KeyUp
        If editFlag = 1 OrElse editFlag = 2 Then
            If Me.ActiveControl.ImeMode = Windows.Forms.ImeMode.Hiragana Then
                If e.KeyCode = Keys.OemPeriod _
                OrElse e.KeyCode = Keys.Decimal Then
                    editFlag = 2
                    WindowsOpe.SendKeyInputEnter()
                    Return
                End If
            End If
        End If
        If editFlag = 3 Then
            If e.KeyCode <> Keys.NumLock Then
                editFlag = 0
            End If
            If e.KeyCode = Keys.Return _
            OrElse e.KeyCode = Keys.OemPeriod _
            OrElse e.KeyCode = Keys.Decimal Then
                NameSearch()
                editFlag = 0
            End If
        End If

    End Sub
    ''' <summary>
    ''' Name search. It builds the same LIKE fragment as SearchA(), validates section and capacity
    ''' the same way, runs the search and selects the name text. It is reached from the name box's
    ''' key-up and from Label16.
    ''' </summary>
    Private Sub NameSearch()
        Dim goodsName As String = GoodsNameBox.Text.TrimStart().TrimEnd()
        If goodsName.Length > 0 Then
            goodsName = "%" + New System.Text.RegularExpressions.Regex("\s+") _
                                                .Replace(goodsName.Replace("'", "''"), "%' AND GoodsName LIKE '%") + "%"
        End If
        '有効な部門コードが入力されていなかったらクリア
        Dim sectionCode As Integer = 0
        If SectionBox.Value Is Nothing OrElse SectionBox.Value.Length <= 0 OrElse Not Integer.TryParse(SectionBox.Value, sectionCode) OrElse sectionCode <= 0 Then
            SectionBox.Value = ""
        End If
        '有効な容量が入力されていなかったらクリアする
        Dim capacity As Double = 0.0
        If Not CapacityBox.Value Is Nothing AndAlso CapacityBox.Value.Length > 0 _
        AndAlso Double.TryParse(CapacityBox.Value, capacity) AndAlso capacity > 0 Then

        Else
            CapacityBox.Value = ""
        End If

        SearchA(sectionCode, capacity, goodsName, IIf(altFlag, True, False))
        GoodsNameBox.SelectAll()
    End Sub
    ''' <summary>
    ''' Shared list filler for the section, name and capacity searches.
    ''' DB.SearchGoodsInfoByGoodsName receives the section, capacity, name fragment,
    ''' deleteSearchFlag and the check-box bitmask, and each returned row passes the store filter
    ''' before it is formatted like the other searches. The tax character is not re-checked here,
    ''' because the check boxes reach the query through allFlg.
    ''' </summary>
    Private Sub SearchA(ByVal sectionCode As Integer _
                        , ByVal capacity As Double _
                        , ByVal goodsName As String _
                        , ByVal deleteSearchFlag As Boolean _
                        )

        ' The list and count are cleared before the query, so a failed or empty search shows an
        ' empty list and a blank count.
        ListBox1.Items.Clear()
        Label2.Text = ""
        Dim drAll() As DataRow = Nothing
        Dim drGoods() As DataRow = Nothing
        Dim i As Integer
        Dim goodsPrice As Double
        Dim goodsCasePrice As Double
        ' Bitmask of the four check boxes, worth 1, 2, 4 and 8. Example: only CheckBox1 and
        ' CheckBox3 checked gives 1 Or 4 = 5, and all four give 15.
        Dim allFlg As Integer = 0
        If CheckBox1.Checked Then
            allFlg = allFlg Or 1
        End If
        If CheckBox2.Checked Then
            allFlg = allFlg Or 2
        End If
        If CheckBox3.Checked Then
            allFlg = allFlg Or 4
        End If
        If CheckBox4.Checked Then
            allFlg = allFlg Or 8
        End If

        Dim drAllPos As Integer = 0
        goodsPrice = 0.0
        goodsCasePrice = 0.0
        If DB.SearchGoodsInfoByGoodsName(sectionCode, capacity, goodsName, deleteSearchFlag, allFlg, drGoods) = 0 Then
            If Not drGoods Is Nothing AndAlso drGoods.Length > 0 Then
                ReDim drAll(0 To drGoods.Length - 1)
                For i = 0 To drGoods.Length - 1
                    Dim goodsStorePrice As Double = 0.0
                    Dim goodsStoreCasePrice As Double = 0.0
                    Dim drr() As DataRow = Nothing
                    If storeCode > 0 _
                    AndAlso DB.GetGoodsStorePriceByGoodsCode(drGoods(i)("GoodsCode").ToString, drr) = 0 _
                    AndAlso Not drr Is Nothing AndAlso drr.Length > 0 Then
                        Dim ii As Integer
                        For ii = 0 To drr.Length - 1
                            If CInt(drr(ii)("StoreCode")) = storeCode Then
                                Double.TryParse(drr(ii)("Price").ToString, goodsStorePrice)
                                Double.TryParse(drr(ii)("CasePrice").ToString, goodsStoreCasePrice)
                            End If
                        Next ii
                    End If

                    If storeCode <= 0 OrElse _
                       storeCode > 0 AndAlso (goodsStorePrice <> 0.0 OrElse goodsStoreCasePrice <> 0.0) Then

                        If DB.GetGoodsInfoNewDR(drAll(drAllPos)) = 0 Then
                            drAll(drAllPos).ItemArray = drGoods(i).ItemArray
                            If storeCode > 0 Then
                                drAll(drAllPos)("Price") = goodsStorePrice
                                drAll(drAllPos)("CasePrice") = goodsStoreCasePrice
                            End If
                            goodsPrice = 0
                            goodsCasePrice = 0
                            If drAll(drAllPos).Item("Price") IsNot System.DBNull.Value Then
                                Double.TryParse(drAll(drAllPos).Item("Price").ToString, goodsPrice)
                            End If
                            If drAll(drAllPos).Item("CasePrice") IsNot System.DBNull.Value Then
                                Double.TryParse(drAll(drAllPos).Item("CasePrice").ToString, goodsCasePrice)
                            End If
                            If drAll(drAllPos).Item("Capacity") Is System.DBNull.Value Then
                                drAll(drAllPos).Item("Capacity") = 0
                            End If
                            If drAll(drAllPos).Item("SectionCode") Is System.DBNull.Value Then
                                drAll(drAllPos).Item("SectionCode") = 0
                            End If

                            Dim caseAmount As Double = 0.0
                            Dim caseGoodsCount As Double = 0.0
                            Dim setGoodsCodes() As Double = Nothing
                            Dim setGoodsCounts() As Integer = Nothing
                            Dim setType As Integer = 0
                            If DB.GetPartsGoodsBySetGoodsCode(setType, drAll(drAllPos).Item("GoodsCode"), setGoodsCodes, setGoodsCounts) = 0 Then
                                If drAll(drAllPos).Item("CaseAmount") IsNot System.DBNull.Value Then
                                    Double.TryParse(drAll(drAllPos).Item("CaseAmount").ToString, caseAmount)
                                End If
                                caseGoodsCount = setGoodsCounts(0)
                            ElseIf drAll(drAllPos).Item("CaseAmount") IsNot System.DBNull.Value Then
                                Double.TryParse(drAll(drAllPos).Item("CaseAmount").ToString, caseAmount)
                            End If
                            If drAll(drAllPos).Item("GoodsType") Is System.DBNull.Value Then
                                drAll(drAllPos).Item("GoodsType") = 1
                            End If

                            Dim taxFlagChar As String = "内"
                            If drAll(drAllPos).Item("TaxConfig") IsNot System.DBNull.Value Then
                                Select Case drAll(drAllPos).Item("TaxConfig").ToString()
                                    Case "0"
                                        taxFlagChar = "非"
                                    Case "1"
                                        taxFlagChar = "外"
                                    Case "2"
                                        taxFlagChar = "内"
                                    Case Else
                                        taxFlagChar = "内"
                                End Select
                            End If
                            ListBox1.Items.Add(drAll(drAllPos).Item("GoodsCode").ToString.PadLeft(13) _
                                                & "|" _
                                                & drAll(drAllPos).Item("SectionCode").ToString.PadLeft(4) _
                                                & "|" _
                                                & MyString.PadRight(drAll(drAllPos).Item("GoodsName").ToString, 40) _
                                                & "|" _
                                                & CDbl(drAll(drAllPos).Item("Capacity")).ToString("#").PadLeft(8) _
                                                & "|" _
                                                & caseAmount.ToString("#").PadLeft(6) _
                                                & "|" _
                                                & caseGoodsCount.ToString("#").PadLeft(6) _
                                                & "|" _
                                                & drAll(drAllPos).Item("JanCode1").ToString.PadLeft(13) _
                                                & "|" _
                                                & drAll(drAllPos).Item("JanCode2").ToString.PadLeft(13) _
                                                & "|" _
                                                & CStr(IIf(goodsPrice <> 0, "\" & goodsPrice.ToString("#,0.00"), "")).PadLeft(18) _
                                                & "|" _
                                                & "  " _
                                                & "|" _
                                                & CStr(IIf(goodsCasePrice <> 0, "\" & goodsCasePrice.ToString("#,0.00"), "")).PadLeft(18) _
                                                & "|" _
                                                & "  " _
                                                & "|" _
                                                & taxFlagChar _
                                                & drAll(drAllPos).Item("GoodsType").ToString() _
                                                )
                            drAllPos += 1
                        End If

                    End If

                Next
                ReDim drAll(0 To drAllPos - 1)

                Label2.Text = IIf(ListBox1.Items.Count > 0, ListBox1.Items.Count, "").ToString

            End If
            GoodsCodeBox.Value = ""
            JanCodeBox.Value = ""


        Else
            ' The goods-code and JAN boxes are cleared whether or not the query returns 0.
            GoodsCodeBox.Value = ""
            JanCodeBox.Value = ""
        End If

    End Sub

    ''' <summary>
    ''' Enter in the list confirms the selection, or with shiftFlag set moves back to the JAN box.
    ''' Escape closes without a choice.
    ''' </summary>
    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            If Not shiftFlag Then
                AddGoods()
            Else
                JanCodeBox.Select()
                JanCodeBox.Focus()
            End If
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            Me.Close()
        End If

    End Sub
    Private Sub ListBox1_DoubleClick(ByVal sender As Object _
                                    , ByVal e As System.EventArgs _
                                    ) Handles ListBox1.DoubleClick
        AddGoods()

    End Sub
    ''' <summary>
    ''' Enter in the code box searches only when the box has text and nothing in it is selected;
    ''' after a search the text is selected, so a second Enter moves to the section box. With
    ''' shiftFlag set, Enter does nothing here.
    ''' </summary>
    Private Sub GoodsCodeBox_PressEnter() Handles GoodsCodeBox.PressEnter

        If Not shiftFlag Then
            If Not GoodsCodeBox.Value Is Nothing AndAlso GoodsCodeBox.Value.Length > 0 _
            AndAlso GoodsCodeBox.SelectionLength = 0 _
            Then
                GoodsCodeBox_PressTab()
            Else
                SectionBox.Select()
                SectionBox.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter steps forward through the boxes in the order code, section, name, capacity, JAN, list;
    ''' with shiftFlag set it steps back one box.
    ''' </summary>
    Private Sub SectionBox_PressEnter() Handles SectionBox.PressEnter
        If Not shiftFlag Then
            GoodsNameBox.Select()
            GoodsNameBox.Focus()
        Else
            GoodsCodeBox.Select()
            GoodsCodeBox.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Enter in the capacity box searches only when section, name or capacity changed since the
    ''' last search here and at least one of them has text. keyType records the first non-empty box,
    ''' checked in that order, and decides where focus goes after SearchA; otherwise Enter moves on
    ''' to the JAN box. Example: empty section and a changed name give keyType 2, then a search,
    ''' then focus back in the name box.
    ''' </summary>
    Private Sub CapacityBox_PressEnter() Handles CapacityBox.PressEnter
        If Not shiftFlag Then
            Dim keyType As Integer = 0
            If Not SectionBox.Value Is Nothing AndAlso SectionBox.Value.Length > 0 Then
                keyType = 1
            ElseIf Not GoodsNameBox.Text Is Nothing AndAlso GoodsNameBox.Text.Length > 0 Then
                keyType = 2
            ElseIf Not CapacityBox.Value Is Nothing AndAlso CapacityBox.Value.Length > 0 Then
                keyType = 3
            End If

            If sectionGoodsNameCapacityChanged AndAlso keyType > 0 Then
                SearchA()

                If keyType = 1 Then
                    SectionBox.Select()
                    SectionBox.Focus()
                    SectionBox.SelectAll()
                ElseIf keyType = 2 Then
                    GoodsNameBox.Select()
                    GoodsNameBox.Select()
                    GoodsNameBox.Focus()
                End If
                ' The flag is cleared only after a search, so pressing Enter again without edits
                ' moves on to the JAN box.
                sectionGoodsNameCapacityChanged = False
            Else
                JanCodeBox.Select()
                JanCodeBox.Focus()
            End If

        Else
            GoodsNameBox.Select()
            GoodsNameBox.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Enter in the JAN box searches when it has text and nothing in it is selected, and otherwise
    ''' moves to the list. In One mode with any lines listed, the first line is then selected, so
    ''' Enter in the list can confirm it at once. With shiftFlag set, Enter moves back to the
    ''' capacity box.
    ''' </summary>
    Private Sub JanCodeBox_PressEnter() Handles JanCodeBox.PressEnter

        If Not shiftFlag Then
            If Not JanCodeBox.Value Is Nothing AndAlso JanCodeBox.Value.Length > 0 _
            AndAlso JanCodeBox.SelectionLength = 0 _
            Then
                JanCodeBox_PressTab()
            Else
                ListBox1.Select()
                ListBox1.Focus()
            End If
            If ListBox1.SelectionMode = SelectionMode.One _
            AndAlso ListBox1.Items.Count > 0 Then
                ListBox1.SelectedIndex = 0
            End If

        Else
            CapacityBox.Select()
            CapacityBox.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Runs the search for whichever box has focus, matched by control name; with focus anywhere
    ''' else the click does nothing. The name box uses NameSearch and the others use their Tab
    ''' handlers, so the JAN box also beeps.
    ''' </summary>
    Private Sub Label16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label16.Click

        If Me.ActiveControl.Name = "GoodsCodeBox" Then
            GoodsCodeBox_PressTab()
        ElseIf Me.ActiveControl.Name = "SectionBox" Then
            SectionBox_PressTab()
        ElseIf Me.ActiveControl.Name = "CapacityBox" Then
            CapacityBox_PressTab()
        ElseIf Me.ActiveControl.Name = "JanCodeBox" Then
            JanCodeBox_PressTab()
        ElseIf Me.ActiveControl.Name = "GoodsNameBox" Then
            NameSearch()
        Else

        End If

    End Sub

    ''' <summary>
    ''' Selects every line one at a time. The list is hidden meanwhile so it is not repainted after
    ''' each SetSelected. The button is shown only in MultiSimple mode.
    ''' </summary>
    Private Sub ButtonLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel1.Click
        If ListBox1.Items.Count > 0 Then
            ListBox1.Visible = False
            Dim i As Integer
            For i = 0 To ListBox1.Items.Count - 1
                ListBox1.SetSelected(i, True)
            Next
            ListBox1.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Clears every selection, after which AddGoods does nothing until a line is selected again.
    ''' </summary>
    Private Sub ButtonLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel2.Click
        ListBox1.ClearSelected()
    End Sub

    ''' <summary>
    ''' Any edit to section, name or capacity arms the search that Enter in the capacity box runs.
    ''' </summary>
    Private Sub SectionBox_ValueChanged() _
                    Handles SectionBox.ValueChanged
        sectionGoodsNameCapacityChanged = True
    End Sub

    Private Sub GoodsNameBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                        Handles GoodsNameBox.TextChanged
        sectionGoodsNameCapacityChanged = True
    End Sub

    Private Sub CapacityBox_ValueChanged() _
                Handles CapacityBox.ValueChanged
        sectionGoodsNameCapacityChanged = True
    End Sub
End Class
