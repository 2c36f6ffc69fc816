' Shows a modal dialog for entering or correcting one register line, either a section entry with a
' typed name or a goods item, and hands the edited Register.goodsItemStructure back to the caller.
' ShowForm copies the caller's structure into shared state, fills the section list from
' DB.GetSectionInfo, picks an initial mode from the codes already set, then blocks on ShowDialog.
' The list selection handlers write section or goods data into that shared copy, the two digit
' boxes take price and quantity, and Enter on the quantity box commits and closes. Shift+Enter
' moves focus back a field, and Escape closes without committing.
Imports Utility

Public Class GoodsManualInputForm
    ''' <summary>
    ''' Working copy of the caller's line. Handlers edit this copy, and ShowForm copies it back only
    ''' when ok is 1.
    ''' </summary>
    Private Shared order As Register.goodsItemStructure
    ''' <summary>
    ''' Set to 1 only by DigitTextBox2_PressEnter when the line has a goods or section code.
    ''' ShowForm resets it to 0 each time it runs.
    ''' </summary>
    Private Shared ok As Integer = 0
    ''' <summary>
    ''' Chooses the goods price column: 1 uses Price1, 2 uses Price2, and any other value (or a null
    ''' column) uses Price.
    ''' </summary>
    Private Shared priceNumber As Integer = 0
    ''' <summary>
    ''' Section rows, in the same order as the ListBox1 items, so a ListBox1 index reads the
    ''' matching row.
    ''' </summary>
    Private Shared sectionDR() As DataRow = Nothing
    Private Shared goodsDR() As DataRow = Nothing
    ' 商品コードでのソート用文字列
    Private listKey As String = Nothing
    ''' <summary>
    ''' Measures the gap between digit keys in the lists. ListBox_KeyPress restarts it after each
    ''' digit.
    ''' </summary>
    Private sw As Stopwatch = Stopwatch.StartNew()
    ''' <summary>
    ''' Numeric section codes parallel to the ListBox1 items, used by the typed-digit lookup. A code
    ''' that fails to parse stays 0 and can never match, because the lookup needs a key above 0.
    ''' </summary>
    Private Shared listIndex() As Double = Nothing

    ''' <summary>
    ''' Returns 0 and writes the edited line back through order when the user confirms with Enter on
    ''' the quantity box. Otherwise it returns 1 and leaves the caller's order unchanged.
    ''' </summary>
    Public Shared Function ShowForm(ByRef order As Register.goodsItemStructure, Optional ByVal touchKey As Boolean = False) As Integer
        Dim ret As Integer = 1
        ok = 0
        GoodsManualInputForm.order = order

        With GoodsManualInputForm
            .Text = "入力画面"

            ' コントロールの値をクリアする
            .TextBox1.Clear()
            .TextBox1.ReadOnly = False
            .DigitTextBox1.Value = Nothing
            .DigitTextBox2.Value = Nothing

            ' リストボックスの上に現在入っている情報を設定
            .ListBox1.Items.Clear()
            .ListBox2.Items.Clear()
            '' セクションリスト
            ' enabledがFalseだと後ろの処理でコントロールがクリアされる
            .ListBox1.Enabled = False
            listIndex = Nothing
            ' The list is filled only when GetSectionInfo returns 0 and yields at least one row.
            ' Otherwise ListBox1 stays empty and listIndex stays Nothing.
            If DB.GetSectionInfo(sectionDR) = 0 Then
                If Not sectionDR Is Nothing AndAlso sectionDR.Length > 0 Then
                    ReDim listIndex(sectionDR.Length - 1)
                    For i As Integer = 0 To sectionDR.Length - 1
                        ' Each item shows the code right-aligned in 10 characters, a bar, then the
                        ' name padded to 20 so the columns line up.
                        .ListBox1.Items.Add(sectionDR(i)("SectionCode").ToString().PadLeft(10) & " | " & MyString.PadRight(sectionDR(i)("SectionName").ToString(), 20))
                        Double.TryParse(sectionDR(i)("SectionCode").ToString(), listIndex(i))
                    Next
                    '20141001 仕入返品対応 検討項目No5 改修ここから
                    .ListBox1.Select()
                    '20141001 仕入返品対応 検討項目No5 改修ここまで
                End If
            End If
            ' keyを信じない
            .ListBox1.Enabled = True
            '' 商品リスト
            goodsDR = Nothing
            .ListBox2.Enabled = False
            .ListBox2.Visible = False


            ''' どちらも選択されていない時はセクションへ戻る
            If order.goodsCode = 0 AndAlso order.sectionCode > 0 Then
                If Not sectionDR Is Nothing AndAlso sectionDR.Length > 0 Then
                    For i As Integer = 0 To sectionDR.Length - 1
                        If CInt(sectionDR(i)("SectionCode")) = order.sectionCode Then
                            .Text = "修正画面"
                            .ListBox1.SelectedIndex = i
                            .ListBox1.TopIndex = i
                            .DigitTextBox1.Value = order.goodsPrice.ToString()
                            .DigitTextBox2.Value = order.goodsQuantity.ToString()
                            .DigitTextBox1.Select()
                            .ListBox1.Enabled = False
                            Exit For
                        End If
                    Next
                End If
            ElseIf order.goodsCode > 0 Then
                ' Goods rows are searched here only if goodsDR holds rows. The match selects the
                ' goods row, which fires ListBox2_SelectedIndexChanged to reload the code, name
                ' and price.
                If Not goodsDR Is Nothing AndAlso goodsDR.Length > 0 Then
                    For i As Integer = 0 To goodsDR.Length - 1
                        If CInt(goodsDR(i)("GoodsCode")) = order.goodsCode Then
                            .Text = "修正画面"
                            .ListBox2.TopIndex = i

                            .ListBox2.SelectedIndex = i
                            .DigitTextBox1.Value = order.goodsPrice.ToString()
                            .DigitTextBox2.Value = order.goodsQuantity.ToString()
                            .DigitTextBox1.Focus()
                            .DigitTextBox1.Select()
                            .ActiveControl = .DigitTextBox1
                            .ListBox1.Enabled = True
                            Exit For
                        End If

                    Next
                Else
                    ' Goods line with no matching row: the stored name is shown read-only, price
                    ' and quantity stay editable, and the section list is locked.
                    .Text = "修正画面"
                    .TextBox1.Text = order.goodsName
                    .TextBox1.ReadOnly = True
                    .DigitTextBox1.Value = order.goodsPrice.ToString()
                    .DigitTextBox2.Value = order.goodsQuantity.ToString()
                    .DigitTextBox1.Select()
                    .ListBox1.Enabled = False
                End If

            Else
                ' New entry: only positive carried-over price and quantity are shown. Selecting
                ' row 0 fires the section handler, so order starts out holding the first section's
                ' data.
                If order.goodsPrice > 0 Then
                    .DigitTextBox1.Value = order.goodsPrice.ToString()
                End If
                If order.goodsQuantity > 0 Then
                    .DigitTextBox2.Value = order.goodsQuantity.ToString()
                End If
                If .ListBox1.Items.Count > 0 Then
                    .ListBox1.SelectedIndex = 0
                End If
            End If

            'タッチボタンが有効で場合の処理
            If touchKey Then
                ' Touch mode widens the window from 517 to 811 pixels and enlarges the list font
                ' from 12 to 18 so the ten-key label fits and rows are easier to tap.
                .ListBox1.Font = New Font(.ListBox1.Font.FontFamily, 18, .ListBox1.Font.Style)
                .ClientSize = New System.Drawing.Size(811, 727)
                .TenKeyButtonLabel1.Visible = True
            Else
                .ListBox1.Font = New Font(.ListBox1.Font.FontFamily, 12, .ListBox1.Font.Style)
                .ClientSize = New System.Drawing.Size(517, 727)
                .TenKeyButtonLabel1.Visible = False
            End If
            ' Blocks until one of the handlers calls Close. Handlers update order and ok while it
            ' is open.
            .ShowDialog()
        End With

        If ok = 1 Then
            ret = 0
            order = GoodsManualInputForm.order
        End If
        Return ret
    End Function

    ''' <summary>
    ''' キー押し込み処理(Form)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected shiftFlag As Boolean = False
    ''' <summary>
    ''' Records a held Shift so the Enter handlers can move focus backward instead of forward.
    ''' </summary>
    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles Me.KeyDown
        ScreenControl.SetNonTouchTime(0)

        If e.Shift Then
            shiftFlag = True
        End If

        ScreenControl.SetNonTouchTime(0)
    End Sub

    ''' <summary>
    ''' キー押し込み解除処理(Form)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ScreenControl.SetNonTouchTime(0)
        ' The flag clears only on a key release with Shift no longer down. Releasing a letter
        ' while Shift is still held keeps backward navigation active.
        If shiftFlag Then
            If Not e.Shift Then
                shiftFlag = False
            End If
        End If

        ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter moves to price, or back to the section list with Shift. Escape closes without
        ' setting ok. Marking the key handled stops the text box from processing it further.
        If e.KeyChar = Chr(Keys.Enter) OrElse e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            If e.KeyChar = Chr(Keys.Enter) Then
                If Not shiftFlag Then
                    DigitTextBox1.Select()
                    DigitTextBox1.Focus()

                    ' Only section lines (goods code 0) take the typed name. A goods item keeps
                    ' the name from its row.
                    If order.goodsCode = 0.0 Then
                        ' 商品名の変更をソースへ反映
                        order.goodsName = TextBox1.Text
                    End If
                Else
                    ListBox1.Select()
                    ListBox1.Focus()
                End If
            Else
                Me.Close()
            End If
        End If
    End Sub

    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter
        If Not shiftFlag Then
            DigitTextBox2.Select()
            DigitTextBox2.Focus()
        Else
            TextBox1.Select()
            TextBox1.Focus()
        End If
    End Sub



    ''' <summary>
    ''' Commit point for the dialog. Shift+Enter only returns focus to the price box.
    ''' </summary>
    Private Sub DigitTextBox2_PressEnter() Handles DigitTextBox2.PressEnter
        If Not shiftFlag Then
            If DigitTextBox1.Value IsNot Nothing AndAlso DigitTextBox1.Value <> "" Then
                ' One typed price fills the price, net price and non-member price. An empty box
                ' zeroes only goodsPrice, so the other two keep their earlier values.
                order.goodsPrice = CLng(DigitTextBox1.Value)
                order.netGoodsPrice = CLng(DigitTextBox1.Value)
                order.goodsPriceNonMember = CLng(DigitTextBox1.Value)
            Else
                order.goodsPrice = 0
            End If
            If DigitTextBox2.Value IsNot Nothing AndAlso DigitTextBox2.Value <> "" Then
                order.goodsQuantity = CInt(DigitTextBox2.Value)
            Else
                order.goodsQuantity = 0
            End If

            'ADD 2013/05/17 BMS対応 ---------------------------------------------------------------------------------------------->>>>>
            If order.goodsCaseQuantity <> 0 Then
                ' The case quantity follows the typed quantity only when it was already non-zero,
                ' so lines without one stay at 0.
                order.goodsCaseQuantity = order.goodsQuantity
            End If
            'ADD 2013/05/17 BMS対応 ----------------------------------------------------------------------------------------------<<<<<

            order.goodsAmount = (order.goodsPrice - order.discountAmount) * order.goodsQuantity

            ' A line with neither a goods nor a section code closes without ok, so ShowForm
            ' returns 1 and discards the edits.
            If order.goodsCode <> 0 OrElse order.sectionCode <> 0 Then
                ok = 1
            End If
            ListBox1.Focus()
            Me.Close()
        Else
            DigitTextBox1.Select()
            DigitTextBox1.Focus()
        End If

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' The Enabled check keeps selections made while the list is being filled or locked from
        ' writing into order.
        If ListBox1.Enabled AndAlso ListBox1.SelectedIndex >= 0 Then
            ' 同時に選択されないようにする
            ListBox2.SelectedIndex = -1
            order.goodsCode = 0.0
            order.goodsName = sectionDR(ListBox1.SelectedIndex)("SectionName").ToString()
            order.sectionCode = CInt(sectionDR(ListBox1.SelectedIndex)("SectionCode"))
            order.sectionName = order.goodsName
            If sectionDR(ListBox1.SelectedIndex)("TaxConfig") IsNot DBNull.Value Then
                Dim tmp As Integer = order.taxConfig
                ' The tax setting changes only when the column parses to 0, 1 or 2. Any other
                ' value keeps the previous setting.
                If Integer.TryParse(sectionDR(ListBox1.SelectedIndex)("TaxConfig").ToString(), tmp) Then
                    If tmp >= 0 AndAlso tmp <= 2 Then
                        order.taxConfig = tmp
                    End If
                End If
            End If
            ' A null point column gives the default 1.0. A value that fails to parse leaves
            ' sectionPoint at 0, because Double.TryParse writes 0 on failure.
            If sectionDR(ListBox1.SelectedIndex)("Point") IsNot DBNull.Value Then
                Double.TryParse(sectionDR(ListBox1.SelectedIndex)("Point").ToString(), order.sectionPoint)
            Else
                order.sectionPoint = 1.0
            End If
            TextBox1.Text = order.goodsName
            DigitTextBox1.Value = order.goodsPrice.ToString()
            ' Selecting all the text lets typing replace the section name as the line name at
            ' once.
            TextBox1.SelectAll()
        End If
    End Sub


    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged
        If ListBox2.SelectedIndex >= 0 Then
            ' 同時に選択されないようにする
            ListBox1.SelectedIndex = -1
            ' Picking a goods row clears the section selection and takes the code, name and price
            ' from the row. The price column is chosen by priceNumber.
            order.goodsCode = CDbl(goodsDR(ListBox2.SelectedIndex)("GoodsCode"))
            order.goodsName = goodsDR(ListBox2.SelectedIndex)("GoodsName").ToString()
            ' 価格の設定
            If priceNumber = 1 AndAlso goodsDR(ListBox2.SelectedIndex)("Price1") IsNot DBNull.Value Then
                order.goodsPrice = CLng(goodsDR(ListBox2.SelectedIndex)("Price1"))
            ElseIf priceNumber = 2 AndAlso goodsDR(ListBox2.SelectedIndex)("Price2") IsNot DBNull.Value Then
                order.goodsPrice = CLng(goodsDR(ListBox2.SelectedIndex)("Price2"))
            Else
                order.goodsPrice = CLng(goodsDR(ListBox2.SelectedIndex)("Price"))
            End If
            TextBox1.Text = order.goodsName
            DigitTextBox1.Value = order.goodsPrice.ToString()
        End If
    End Sub


    ''' <summary>
    ''' Clicking either list moves straight to the name box, unless Shift is held.
    ''' </summary>
    Private Sub ListBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.Click, ListBox1.Click
        If Not shiftFlag Then
            TextBox1.Select()
            TextBox1.Focus()
        End If
    End Sub

    Private Sub ListBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox2.KeyPress, ListBox1.KeyPress
        If e.KeyChar = Chr(Keys.Enter) OrElse e.KeyChar = ChrW(Keys.Escape) Then
            If e.KeyChar = Chr(Keys.Enter) Then
                If Not shiftFlag Then
                    TextBox1.Select()
                    TextBox1.Focus()
                End If
            Else
                Me.Close()
            End If
        ElseIf "0"c > e.KeyChar OrElse e.KeyChar > "9"c Then
            listKey = ""
        Else
            ' Digits typed less than 2000 ms apart build one code. For example, "1" then "2"
            ' selects section 12, while "3" after a pause starts again with 3. Enter and Leave
            ' reset the stopwatch to 0 elapsed, so the first digit appends to the emptied key.
            If sw.ElapsedMilliseconds < 2000 Then
                listKey += e.KeyChar
            Else
                listKey = CStr(e.KeyChar)
            End If
            Dim key As Integer = -1
            ' Only a positive code is looked up, so "0" or "00" selects nothing. Matching always
            ' changes ListBox1, whichever list received the key.
            If Integer.TryParse(listKey, key) AndAlso key > 0 _
                AndAlso Not listIndex Is Nothing AndAlso listIndex.Length > 0 Then
                For i As Integer = 0 To listIndex.Length - 1
                    If listIndex(i) = key Then
                        ListBox1.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If
            sw.Reset()
            sw.Start()
        End If
    End Sub

    ''' <summary>
    ''' Escape in either digit box closes without setting ok, so edits are discarded.
    ''' </summary>
    Private Sub DigitTextBox1_PressEscape() Handles DigitTextBox1.PressEscape, DigitTextBox2.PressEscape
        Me.Close()
    End Sub

    ''' <summary>
    ''' Entering or leaving the section list drops any partly typed code.
    ''' </summary>
    Private Sub ListBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.Enter
        sw.Reset()
        listKey = ""
    End Sub

    Private Sub ListBox1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.Leave
        sw.Reset()
        listKey = ""
    End Sub
End Class
