' Edits the price and cost fields of the goods master form, shows the profit margin for each cost
' and price pair, loads store-specific prices when a store is picked, and drives Enter and
' Shift+Enter focus movement through the input fields. Loading and editing both end in WriteRate,
' which reads the six price text boxes and the two tax combo boxes and rewrites Label21, so the
' margin display follows whatever the boxes hold. Navigation reads the shared ShiftKey flag to
' choose between the next and the previous field. ComboBox1 and ComboBox5 keep typed-digit buffers
' (listKey1/2), timed by sw1/sw2, that are reset whenever focus enters or leaves.
Imports Reciept

Partial Public Class GoodsMasterForm
    Inherits BaseFButtonForm1

#Region "メンバー"
#End Region

#Region "レート"
    ''' <summary>
    ''' Rebuilds Label21 as four margin rows: piece and case for the first cost set, then piece and
    ''' case for the second. Each row shows price minus cost and the margin percentage 100 -
    ''' cost/price*100. For example, price 200 and cost 150 give "50.00円" and 25.00%. A row keeps
    ''' its blank layout when either of its values is zero, and this also avoids dividing by zero.
    ''' Text that fails to parse counts as 0.
    ''' </summary>
    Private Sub WriteRate()
        Dim taxrate As Double = 0
        ' The rate for the current moment is used. A rate of 0.1 turns a tax-inclusive 110 into
        ' 100 before the margins are computed.
        DB.GetTaxRate(taxrate, Now())

        Dim configCost As Integer = ComboBox4.SelectedIndex

        Dim configPrice As Integer = ComboBox3.SelectedIndex
        Dim cost As Double = 0
        Dim cost2 As Double = 0
        Dim caseCost As Double = 0
        Dim caseCost2 As Double = 0
        Dim price As Double = 0
        Dim casePrice As Double = 0

        Double.TryParse(DigitTextBox6.Value, cost)
        Double.TryParse(DigitTextBox7.Value, cost2)
        Double.TryParse(DigitTextBox13.Value, caseCost)
        Double.TryParse(DigitTextBox14.Value, caseCost2)

        Double.TryParse(DigitTextBox2.Value, price)
        Double.TryParse(DigitTextBox11.Value, casePrice)

        ' Index 2 of a tax combo is treated as tax-inclusive, so the amount is divided by (1 +
        ' rate) to compare net values. Cost and price are converted separately because each has
        ' its own combo box.
        If configCost = 2 Then
            cost = cost * 1.0 / (1.0 + taxrate)
            cost2 = cost2 * 1.0 / (1.0 + taxrate)
            caseCost = caseCost * 1.0 / (1.0 + taxrate)
            caseCost2 = caseCost2 * 1.0 / (1.0 + taxrate)
        End If
        If configPrice = 2 Then
            price = price * 1.0 / (1.0 + taxrate)
            casePrice = casePrice * 1.0 / (1.0 + taxrate)
        End If

        ' Blank rows keep the same label and padding widths as the filled rows, so the four lines
        ' stay aligned whether or not values are present.
        Dim r1 As String = "ﾊﾞﾗ" & MyString.PadLeft("", 14) & "(" & MyString.PadLeft("", 10) & "%)"
        Dim r2 As String = "ｹｰｽ" & MyString.PadLeft("", 14) & "(" & MyString.PadLeft("", 10) & "%)"
        Dim r3 As String = "ﾊﾞﾗ" & MyString.PadLeft("", 14) & "(" & MyString.PadLeft("", 10) & "%)"
        Dim r4 As String = "ｹｰｽ" & MyString.PadLeft("", 14) & "(" & MyString.PadLeft("", 10) & "%)"

        If cost <> 0 AndAlso price <> 0 Then
            r1 = "ﾊﾞﾗ" & MyString.PadLeft((price - cost).ToString("#,0.00円"), 14) & "(" & MyString.PadLeft(((100 - (cost / price * 100)).ToString("0.00")), 10) & "%)"
        End If
        If caseCost <> 0 AndAlso casePrice <> 0 Then
            r2 = "ｹｰｽ" & MyString.PadLeft((casePrice - caseCost).ToString("#,0.00円"), 14) & "(" & MyString.PadLeft(((100 - (caseCost / casePrice * 100)).ToString("0.00")), 10) & "%)"
        End If
        If cost2 <> 0 AndAlso price <> 0 Then
            r3 = "ﾊﾞﾗ" & MyString.PadLeft((price - cost2).ToString("#,0.00円"), 14) & "(" & MyString.PadLeft(((100 - (cost2 / price * 100)).ToString("0.00")), 10) & "%)"
        End If
        If caseCost2 <> 0 AndAlso casePrice <> 0 Then
            r4 = "ｹｰｽ" & MyString.PadLeft((casePrice - caseCost2).ToString("#,0.00円"), 14) & "(" & MyString.PadLeft(((100 - (caseCost2 / casePrice * 100)).ToString("0.00")), 10) & "%)"
        End If

        Label21.Text = r1 & vbCrLf & r2 & vbCrLf & r3 & vbCrLf & r4
    End Sub

#End Region

#Region "店舗コード"

    ''' <summary>
    ''' Finds the store code whose StoreName equals ComboBox2's text. The first match wins. It
    ''' returns 0 when the lookup fails, returns no rows, or finds no name that matches, and callers
    ''' treat 0 as "no store selected".
    ''' </summary>
    Private Function GetStoreCodeFromComboBox() As Integer
        Dim storecode As Integer = 0
        Dim rows As DataRow() = Nothing
        If DB.GetStoreName(rows) = 0 AndAlso rows IsNot Nothing AndAlso rows.Length > 0 Then
            For i As Integer = 0 To rows.Length - 1
                If rows(i).Item("StoreName").ToString = ComboBox2.Text Then
                    storecode = CInt(rows(i).Item("StoreCode"))
                    Exit For
                End If
            Next
        End If
        Return storecode
    End Function

#End Region

#Region "共通価格"
    ''' <summary>
    ''' Reads the goods master row for goodsCode into the six ByRef outputs. It returns 0 when the
    ''' row is found and -1 otherwise, leaving the outputs untouched in that case. A DBNull column
    ''' also leaves its output unchanged. A value that is present but does not parse is set to 0 by
    ''' Double.TryParse.
    ''' </summary>
    Private Function GetCommonPrice(ByVal goodsCode As Double, _
                             ByRef goodsPrice As Double, _
                             ByRef goodsCasePrice As Double, _
                             ByRef costPrice1 As Double, _
                             ByRef costCasePrice1 As Double, _
                             ByRef costPrice2 As Double, _
                             ByRef costCasePrice2 As Double) As Integer
        Dim goodsRow As DataRow = Nothing
        Dim ret As Integer = -1
        If DB.GetGoodsInfo(goodsCode.ToString, True, goodsRow) = 0 AndAlso goodsRow IsNot Nothing Then
            If goodsRow.Item("Price") IsNot DBNull.Value Then Double.TryParse(goodsRow.Item("Price").ToString, goodsPrice)
            If goodsRow.Item("CasePrice") IsNot DBNull.Value Then Double.TryParse(goodsRow.Item("CasePrice").ToString, goodsCasePrice)
            If goodsRow.Item("CostPrice") IsNot DBNull.Value Then Double.TryParse(goodsRow.Item("CostPrice").ToString, costPrice1)
            If goodsRow.Item("CostCasePrice") IsNot DBNull.Value Then Double.TryParse(goodsRow.Item("CostCasePrice").ToString, costCasePrice1)
            If goodsRow.Item("CostPrice2") IsNot DBNull.Value Then Double.TryParse(goodsRow.Item("CostPrice2").ToString, costPrice2)
            If goodsRow.Item("CostCasePrice2") IsNot DBNull.Value Then Double.TryParse(goodsRow.Item("CostCasePrice2").ToString, costCasePrice2)
            ret = 0
        End If
        Return ret
    End Function


#End Region

#Region "店舗価格"

    ''' <summary>
    ''' Reloads the price boxes whenever the store selection changes, but only when a positive goods
    ''' code is entered. All six boxes are cleared first, so values from the previous store cannot
    ''' linger.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Label32.Text = ""
        'コードが入力されているか？
        Dim goodsCode As Double = 0
        Double.TryParse(DigitTextBox1.Value, goodsCode)
        Dim rows As DataRow() = Nothing
        Dim row As DataRow = Nothing
        If goodsCode > 0 Then
            DigitTextBox2.Value = ""
            DigitTextBox11.Value = ""
            DigitTextBox6.Value = ""
            DigitTextBox7.Value = ""
            DigitTextBox13.Value = ""
            DigitTextBox14.Value = ""
            Dim goodsPrice As Double = 0
            Dim goodsCasePrice As Double = 0
            Dim costPrice1 As Double = 0
            Dim costCasePrice1 As Double = 0
            Dim costPrice2 As Double = 0
            Dim costCasePrice2 As Double = 0

            ' The return value is ignored. If the goods row is missing, the common prices stay at
            ' 0.
            GetCommonPrice(goodsCode, goodsPrice, goodsCasePrice, costPrice1, costCasePrice1, costPrice2, costCasePrice2)

            Dim storecode As Integer = GetStoreCodeFromComboBox()
            ' With a store selected, the common prices move into Label32 as a reference, and the
            ' text boxes take the store-specific rows instead. A box stays empty when the store
            ' has no row of its own.
            If storecode > 0 Then
                Label32.Text = "伝票:" & MyString.PadLeft(costPrice1.ToString("#,0.00円"), 14) & "," & MyString.PadLeft(costCasePrice1.ToString("#,0.00円"), 14) _
                    & vbCrLf & "評価:" & MyString.PadLeft(costPrice2.ToString("#,0.00円"), 14) & "," & MyString.PadLeft(costCasePrice2.ToString("#,0.00円"), 14) _
                    & vbCrLf & "販売:" & MyString.PadLeft(goodsPrice.ToString("#,0.00円"), 14) & "," & MyString.PadLeft(goodsCasePrice.ToString("#,0.00円"), 14)
                If DB.GetGoodsCostStorePriceByGoodsCode(storecode, goodsCode, row) = 0 AndAlso row IsNot Nothing Then
                    DigitTextBox6.Value = row.Item("CostPrice").ToString
                    DigitTextBox7.Value = row.Item("CostPrice2").ToString
                    DigitTextBox13.Value = row.Item("CostCasePrice").ToString
                    DigitTextBox14.Value = row.Item("CostCasePrice2").ToString
                End If
                If DB.GetGoodsStorePriceByGoodsCode(goodsCode.ToString, rows) = 0 AndAlso rows IsNot Nothing AndAlso rows.Length > 0 Then
                    For i As Integer = 0 To rows.Length - 1
                        ' There is no Exit For here, so if several rows share the store code, the
                        ' last one determines the two price boxes.
                        If CInt(rows(i).Item("StoreCode")) = storecode Then
                            DigitTextBox2.Value = rows(i).Item("Price").ToString
                            DigitTextBox11.Value = rows(i).Item("CasePrice").ToString
                        End If
                    Next
                End If
            Else
                ' Without a store, the boxes show the common prices, including zeros for values
                ' that were missing.
                DigitTextBox2.Value = goodsPrice.ToString
                DigitTextBox11.Value = goodsCasePrice.ToString
                DigitTextBox6.Value = costPrice1.ToString
                DigitTextBox7.Value = costPrice2.ToString
                DigitTextBox13.Value = costCasePrice1.ToString
                DigitTextBox14.Value = costCasePrice2.ToString
            End If

            ' This runs after every branch so the margin label matches the freshly loaded values.
            WriteRate()
        End If

    End Sub
    ''' <summary>
    ''' Maps ComboBox3's text to 0 for 非課税, 1 for 外税 and 2 for 内税. Any other text, including an
    ''' empty selection, gives -1. GetTaxConfigFromComboBox2 does the same for ComboBox4.
    ''' </summary>
    Private Function GetTaxConfigFromComboBox() As Integer
        Dim r As Integer = -1
        Select Case ComboBox3.Text
            Case "非課税"
                r = 0
            Case "外税"
                r = 1
            Case "内税"
                r = 2
        End Select
        Return r
    End Function

    Private Function GetTaxConfigFromComboBox2() As Integer
        Dim r As Integer = -1
        Select Case ComboBox4.Text
            Case "非課税"
                r = 0
            Case "外税"
                r = 1
            Case "内税"
                r = 2
        End Select
        Return r
    End Function

#End Region

#Region "コンボボックス"

    ''' <summary>
    ''' Enter without Shift runs the goods code's Tab handling first and then moves to TextBox1.
    ''' Shift+Enter does nothing here.
    ''' </summary>
    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter
        If ShiftKey = False Then
            DigitTextBox1_PressTab()
            TextBox1.Select()
            TextBox1.Focus()
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        InputBox_KeyPress(1, e)
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        InputBox_KeyPress(2, e)
    End Sub

    ''' <summary>
    ''' Lets the user pick an item in ComboBox1 by typing its number. Digits typed within 2000 ms of
    ''' the previous one are appended. A longer pause starts a new number. For example, typing 1
    ''' then 2 quickly searches for 12, while pausing and then typing 3 searches for 3. The number
    ''' is looked up in listIndex1, and the first position holding it becomes the selection.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Enter and Escape are handled by the shared navigation first, then the method returns.
        ' That routine has already marked these keys as handled.
        InputBox_KeyPress(3, e)
        If e.KeyChar = Chr(Keys.Enter) OrElse e.KeyChar = Chr(Keys.Escape) Then Exit Sub
        ' Any non-digit key clears the buffer, so the next digit starts a fresh number.
        If e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
            listKey1 = ""
        Else
            If sw1.ElapsedMilliseconds < 2000 Then
                listKey1 &= e.KeyChar
            Else
                listKey1 = e.KeyChar
            End If
            Dim num As Integer = -1
            If Integer.TryParse(listKey1, num) Then
                If num > 0 AndAlso listIndex1 IsNot Nothing AndAlso listIndex1.Length > 0 Then
                    For i As Integer = 0 To listIndex1.Length - 1
                        If listIndex1(i) = num Then
                            ComboBox1.SelectedIndex = i
                            Exit For
                        End If
                    Next
                End If
            End If
            ' The stopwatch restarts after each digit, so the 2000 ms window is measured from the
            ' last keystroke.
            sw1.Reset()
            sw1.Start()
        End If
        ' Marks the key as handled, so the combo box's own typing and search behavior never acts
        ' on these keys.
        e.Handled = True
    End Sub

    Private Sub ComboBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Enter
        ' Preselects the first item when nothing is selected, so Enter always has a value to pass
        ' on.
        If ComboBox1.SelectedIndex = -1 AndAlso ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
        ' After a reset the elapsed time is 0, which is under 2000 ms, but the buffer is also
        ' cleared, so the first digit still starts a new number.
        sw1.Reset()
        listKey1 = ""
    End Sub

    Private Sub ComboBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Leave
        sw1.Reset()
        listKey1 = ""
    End Sub

    ''' <summary>
    ''' Works the same way as ComboBox1's digit selection, but uses listKey2, sw2 and listIndex2.
    ''' </summary>
    Private Sub ComboBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox5.KeyPress
        InputBox_KeyPress(4, e)
        If e.KeyChar = Chr(Keys.Enter) OrElse e.KeyChar = Chr(Keys.Escape) Then Exit Sub
        If e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
            listKey2 = ""
        Else
            If sw2.ElapsedMilliseconds < 2000 Then
                listKey2 &= e.KeyChar
            Else
                listKey2 = e.KeyChar
            End If
            Dim num As Integer = -1
            If Integer.TryParse(listKey2, num) Then
                If num > 0 AndAlso listIndex2 IsNot Nothing AndAlso listIndex2.Length > 0 Then
                    For i As Integer = 0 To listIndex2.Length - 1
                        If listIndex2(i) = num Then
                            ComboBox5.SelectedIndex = i
                            Exit For
                        End If
                    Next
                End If
            End If
            sw2.Reset()
            sw2.Start()
        End If
        e.Handled = True
    End Sub

    Private Sub ComboBox5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.Enter
        sw2.Reset()
        listKey2 = ""
    End Sub

    Private Sub ComboBox5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.Leave
        sw2.Reset()
        listKey2 = ""
    End Sub

#End Region

#Region "TextEnter"

    ''' <summary>
    ''' Shift+Enter goes back to ComboBox5 when ComboBox2 is enabled and to ComboBox1 otherwise.
    ''' This mirrors whether ComboBox5 was part of the forward path.
    ''' </summary>
    Private Sub DigitTextBox3_PressEnter() Handles DigitTextBox3.PressEnter
        If ShiftKey = False Then
            DigitTextBox12.Select()
            DigitTextBox12.Focus()
        Else
            If ComboBox2.Enabled Then
                ComboBox5.Select()
                ComboBox5.Focus()
            Else
                ComboBox1.Select()
                ComboBox1.Focus()
            End If
        End If
    End Sub

    Private Sub DigitTextBox12_PressEnter() Handles DigitTextBox12.PressEnter
        If ShiftKey = False Then
            DigitTextBox4.Select()
            DigitTextBox4.Focus()
        Else
            DigitTextBox3.Select()
            DigitTextBox3.Focus()
        End If
    End Sub

    Private Sub DigitTextBox4_PressEnter() Handles DigitTextBox4.PressEnter
        If ShiftKey = False Then
            DigitTextBox5.Select()
            DigitTextBox5.Focus()
        Else
            DigitTextBox12.Select()
            DigitTextBox12.Focus()
        End If
    End Sub

    Private Sub DigitTextBox5_PressEnter() Handles DigitTextBox5.PressEnter
        If ShiftKey = False Then
            DigitTextBox9.Select()
            DigitTextBox9.Focus()
        Else
            DigitTextBox4.Select()
            DigitTextBox4.Focus()
        End If
    End Sub

    Private Sub DigitTextBox9_PressEnter() Handles DigitTextBox9.PressEnter
        If ShiftKey = False Then
            DigitTextBox8.Select()
            DigitTextBox8.Focus()
        Else
            DigitTextBox5.Select()
            DigitTextBox5.Focus()
        End If
    End Sub

    Private Sub DigitTextBox8_PressEnter() Handles DigitTextBox8.PressEnter
        If ShiftKey = False Then
            DigitTextBox10.Select()
            DigitTextBox10.Focus()
        Else
            DigitTextBox9.Select()
            DigitTextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Looks up the supplier on every Enter, whatever the direction. A code of 0 or text that does
    ''' not parse clears the name without any message. A successful lookup with no row or a null
    ''' Name also clears the name, but shows a warning.
    ''' </summary>
    Private Sub DigitTextBox10_PressEnter() Handles DigitTextBox10.PressEnter
        Dim supplierRow As DataRow = Nothing
        Dim supplierCode As Double = 0
        ' Comparing a Double with Nothing compares it with 0, so a zero code counts as no code.
        If Double.TryParse(DigitTextBox10.Value, supplierCode) AndAlso supplierCode <> Nothing AndAlso DB.GetSupplierInfo(supplierCode, supplierRow) = 0 Then
            If Not supplierRow Is Nothing AndAlso supplierRow.Item("Name") IsNot DBNull.Value Then
                SupplierNameLabel.Text = supplierRow.Item("Name").ToString
            Else
                SupplierNameLabel.Text = ""
                MsgBoxForm.ShowBox(Me, "商品登録", "仕入先登録を確認してください", "了解", 0, 0)
            End If
        Else
            SupplierNameLabel.Text = ""
        End If

        If ShiftKey = False Then
            TextBox4.Select()
            TextBox4.Focus()
        Else
            DigitTextBox8.Select()
            DigitTextBox8.Focus()
        End If
    End Sub

#End Region

#Region "その他"

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        InputBox_KeyPress(5, e)
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        InputBox_KeyPress(6, e)
    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        InputBox_KeyPress(7, e)
    End Sub

    ''' <summary>
    ''' WriteRate runs first so the margin reflects the value just typed. If a cost is present but
    ''' the cost tax combo box has no selection, a beep sounds, the configured default is applied,
    ''' focus moves to that combo box, and forward movement is skipped.
    ''' </summary>
    Private Sub DigitTextBox6_PressEnter() Handles DigitTextBox6.PressEnter
        WriteRate()
        If DigitTextBox6.Value <> "" AndAlso ComboBox4.SelectedIndex = -1 Then
            MySound.PlayPi()
            ComboBox4.SelectedIndex = Config.GetCostTaxConfigDefault
            ComboBox4.Select()
            ComboBox4.Focus()
            Exit Sub
        End If
        If ShiftKey = False Then
            ' This only applies when RadioButton1 is checked and both the case cost and the
            ' quantity in DigitTextBox5 are filled in. It then offers case cost = piece cost ×
            ' quantity. For example, 120 × 12 = 1440 is offered when the case box holds 1400.
            ' Nothing is offered when the two already agree.
            If DigitTextBox13.Value <> "" AndAlso DigitTextBox5.Value <> "" AndAlso RadioButton1.Checked Then
                Dim buff As Double = 0
                Dim buff2 As Double = 0
                Dim num As Integer = 0
                If Double.TryParse(DigitTextBox13.Value, buff) AndAlso buff > 0 AndAlso _
                    Double.TryParse(DigitTextBox6.Value, buff2) AndAlso buff2 > 0 AndAlso _
                    Integer.TryParse(DigitTextBox5.Value, num) AndAlso num > 0 AndAlso _
                    buff <> buff2 * num Then
                    ' A return value of 1 from ShowBox is taken as confirmation, and the case box
                    ' is then overwritten.
                    If MsgBoxForm.ShowBox(Me, "自動挿入", "仕入バラ価格：" & (buff2 * num).ToString & "円にしますか", "実行", "取消", 0, 0) = 1 Then
                        DigitTextBox13.Value = (buff2 * num).ToString
                    End If
                End If
            End If
            DigitTextBox13.Select()
            DigitTextBox13.Focus()
        Else
            ComboBox4.Select()
            ComboBox4.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Works the reverse way from DigitTextBox6's check: it offers piece cost = case cost ÷
    ''' quantity. For example, 1440 ÷ 12 = 120.
    ''' </summary>
    Private Sub DigitTextBox13_PressEnter() Handles DigitTextBox13.PressEnter
        WriteRate()
        If DigitTextBox13.Value <> "" AndAlso ComboBox4.SelectedIndex = -1 Then
            MySound.PlayPi()
            ComboBox4.SelectedIndex = Config.GetCostTaxConfigDefault
            ComboBox4.Select()
            ComboBox4.Focus()
            Exit Sub
        End If
        If ShiftKey = False Then
            ' An empty piece box leaves cost at 0. Any positive case cost then differs from the
            ' computed piece cost, so the offer always appears.
            Dim cost As Double = 0

            If DigitTextBox6.Value <> "" Then
                Double.TryParse(DigitTextBox6.Value, cost)
            End If
            If DigitTextBox5.Value <> "" AndAlso RadioButton1.Checked Then
                Dim buff As Double = 0
                Dim num As Integer = 0
                If Double.TryParse(DigitTextBox13.Value, buff) AndAlso buff > 0 AndAlso _
                    Integer.TryParse(DigitTextBox5.Value, num) AndAlso num > 0 AndAlso _
                    cost <> buff / num Then
                    ' The division is a floating-point division. For example, 1000 ÷ 12 offers and
                    ' writes 83.333… with every digit that ToString produces.
                    If MsgBoxForm.ShowBox(Me, "自動挿入", "仕入バラ価格：" & (buff / num).ToString & "円にしますか", "実行", "取消", 0, 0) = 1 Then
                        DigitTextBox6.Value = (buff / num).ToString
                    End If
                End If
            End If
            DigitTextBox7.Select()
            DigitTextBox7.Focus()
        Else
            DigitTextBox6.Select()
            DigitTextBox6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Performs the same case-from-piece check as DigitTextBox6, but for the second cost set
    ''' (DigitTextBox7 and DigitTextBox14).
    ''' </summary>
    Private Sub DigitTextBox7_PressEnter() Handles DigitTextBox7.PressEnter
        WriteRate()
        If DigitTextBox7.Value <> "" AndAlso ComboBox4.SelectedIndex = -1 Then
            MySound.PlayPi()
            ComboBox4.SelectedIndex = Config.GetCostTaxConfigDefault
            ComboBox4.Select()
            ComboBox4.Focus()
            Exit Sub
        End If
        If ShiftKey = False Then
            If DigitTextBox14.Value <> "" AndAlso DigitTextBox5.Value <> "" AndAlso RadioButton1.Checked Then
                Dim buff As Double = 0
                Dim buff2 As Double = 0
                Dim num As Integer = 0
                If Double.TryParse(DigitTextBox14.Value, buff) AndAlso buff > 0 AndAlso _
                    Double.TryParse(DigitTextBox7.Value, buff2) AndAlso buff2 > 0 AndAlso _
                    Integer.TryParse(DigitTextBox5.Value, num) AndAlso num > 0 AndAlso _
                    buff <> buff2 * num Then
                    If MsgBoxForm.ShowBox(Me, "自動挿入", "仕入バラ価格：" & (buff2 * num).ToString & "円にしますか", "実行", "取消", 0, 0) = 1 Then
                        DigitTextBox14.Value = (buff2 * num).ToString
                    End If
                End If
            End If
            DigitTextBox14.Select()
            DigitTextBox14.Focus()
        Else
            DigitTextBox13.Select()
            DigitTextBox13.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Performs the same piece-from-case check as DigitTextBox13, but for the second cost set.
    ''' Moving forward leaves the cost fields for the price tax combo box.
    ''' </summary>
    Private Sub DigitTextBox14_PressEnter() Handles DigitTextBox14.PressEnter
        WriteRate()
        If DigitTextBox14.Value <> "" AndAlso ComboBox4.SelectedIndex = -1 Then
            MySound.PlayPi()
            ComboBox4.SelectedIndex = Config.GetCostTaxConfigDefault
            ComboBox4.Select()
            ComboBox4.Focus()
            Exit Sub
        End If
        If ShiftKey = False Then
            Dim cost2 As Double = 0

            If DigitTextBox7.Value <> "" Then
                Double.TryParse(DigitTextBox7.Value, cost2)
            End If
            If DigitTextBox5.Value <> "" AndAlso RadioButton1.Checked Then
                Dim buff As Double = 0
                Dim num As Integer = 0
                If Double.TryParse(DigitTextBox14.Value, buff) AndAlso buff > 0 AndAlso _
                    Integer.TryParse(DigitTextBox5.Value, num) AndAlso num > 0 AndAlso _
                    cost2 <> buff / num Then
                    If MsgBoxForm.ShowBox(Me, "自動挿入", "仕入バラ価格：" & (buff / num).ToString & "円にしますか", "実行", "取消", 0, 0) = 1 Then
                        DigitTextBox7.Value = (buff / num).ToString
                    End If
                End If
            End If
            ComboBox3.Select()
            ComboBox3.Focus()
        Else
            DigitTextBox7.Select()
            DigitTextBox7.Focus()
        End If
    End Sub
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        InputBox_KeyPress(8, e)
    End Sub

    ''' <summary>
    ''' Uses the same tax-combo check as the cost fields, but against ComboBox3 and the configured
    ''' default for the price tax setting.
    ''' </summary>
    Private Sub DigitTextBox2_PressEnter() Handles DigitTextBox2.PressEnter
        WriteRate()
        If DigitTextBox2.Value <> "" AndAlso ComboBox3.SelectedIndex = -1 Then
            MySound.PlayPi()
            ComboBox3.SelectedIndex = Config.GetPriceTaxConfigDefault
            ComboBox3.Select()
            ComboBox3.Focus()
            Exit Sub
        End If
        If ShiftKey = False Then
            DigitTextBox11.Select()
            DigitTextBox11.Focus()
        Else
            ComboBox3.Select()
            ComboBox3.Focus()
        End If
    End Sub

    Private Sub DigitTextBox11_PressEnter() Handles DigitTextBox11.PressEnter
        WriteRate()
        If DigitTextBox2.Value <> "" AndAlso ComboBox3.SelectedIndex = -1 Then
            MySound.PlayPi()
            ComboBox3.SelectedIndex = Config.GetPriceTaxConfigDefault
            ComboBox3.Select()
            ComboBox3.Focus()
            Exit Sub
        End If
        If ShiftKey = False Then
            TextBox2.Select()
            TextBox2.Focus()
        Else
            DigitTextBox2.Select()
            DigitTextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        InputBox_KeyPress(9, e)
    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        InputBox_KeyPress(10, e)
    End Sub

    Private Sub CheckBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox2.KeyPress
        InputBox_KeyPress(11, e)
    End Sub

    Private Sub CheckBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox3.KeyPress
        InputBox_KeyPress(12, e)
    End Sub

    Private Sub RadioButton1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress, RadioButton2.KeyPress, RadioButton3.KeyPress, RadioButton4.KeyPress
        InputBox_KeyPress(13, e)
    End Sub

#End Region

#Region "Enter"

    ''' <summary>
    ''' Swallows Enter and Escape so the controls never react to them on their own. Only Enter moves
    ''' focus, and Escape is simply ignored.
    ''' </summary>
    Private Overloads Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Enter) OrElse _
            e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            If e.KeyChar = Chr(Keys.Enter) Then
                InputBox_KeyPress(type)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves focus according to the number of the field that raised the key. Without Shift it goes
    ''' forward, and with Shift it goes back. The forward order is TextBox1, TextBox3, ComboBox1,
    ''' ComboBox5 when visible, the DigitTextBox chain, TextBox4, ComboBox2 when enabled, ComboBox4,
    ''' then the cost boxes, ComboBox3, the price boxes, TextBox2, the three check boxes, and the
    ''' radio buttons.
    ''' </summary>
    Private Overloads Sub InputBox_KeyPress(ByVal type As Integer)
        If type = 1 Then
            If ShiftKey = False Then
                TextBox3.Select()
                TextBox3.Focus()
            Else
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
            End If
        ElseIf type = 2 Then
            If ShiftKey = False Then
                ComboBox1.Select()
                ComboBox1.Focus()
            Else
                TextBox1.Select()
                TextBox1.Focus()
            End If

        ElseIf type = 3 Then
            If ShiftKey = False Then
                ' When ComboBox5 is shown, its selection is copied from ComboBox1 by index. An
                ' index outside ComboBox5's range clears it to -1 instead of throwing.
                If ComboBox5.Visible Then
                    Dim index As Integer = ComboBox1.SelectedIndex
                    Dim count As Integer = ComboBox5.Items.Count
                    If index >= 0 AndAlso index < count Then
                        ComboBox5.SelectedIndex = index
                    Else
                        ComboBox5.SelectedIndex = -1
                    End If

                    ComboBox5.Select()
                    ComboBox5.Focus()
                Else
                    DigitTextBox3.Select()
                    DigitTextBox3.Focus()
                End If
            Else
                TextBox3.Select()
                TextBox3.Focus()
            End If

        ElseIf type = 4 Then
            If ShiftKey = False Then
                DigitTextBox3.Select()
                DigitTextBox3.Focus()
            Else
                ComboBox1.Select()
                ComboBox1.Focus()
            End If
        ElseIf type = 5 Then
            If ShiftKey = False Then
                ' ComboBox2 is skipped when it is disabled, so no store-selection stop is ever
                ' made on a disabled control.
                If ComboBox2.Enabled Then
                    ComboBox2.Select()
                    ComboBox2.Focus()
                Else
                    ComboBox4.Select()
                    ComboBox4.Focus()
                End If
            Else
                DigitTextBox10.Select()
                DigitTextBox10.Focus()
            End If
        ElseIf type = 6 Then
            If ShiftKey = False Then
                ComboBox4.Select()
                ComboBox4.Focus()
            Else
                TextBox4.Select()
                TextBox4.Focus()
            End If
        ElseIf type = 7 Then
            If ShiftKey = False Then
                DigitTextBox6.Select()
                DigitTextBox6.Focus()
            Else
                If ComboBox2.Enabled Then
                    ComboBox2.Select()
                    ComboBox2.Focus()
                Else
                    TextBox4.Select()
                    TextBox4.Focus()
                End If
            End If
        ElseIf type = 8 Then
            If ShiftKey = False Then
                DigitTextBox2.Select()
                DigitTextBox2.Focus()
            Else
                DigitTextBox14.Select()
                DigitTextBox14.Focus()
            End If
        ElseIf type = 9 Then
            If ShiftKey = False Then
                CheckBox1.Select()
                CheckBox1.Focus()
            Else
                DigitTextBox11.Select()
                DigitTextBox11.Focus()
            End If
        ElseIf type = 10 Then
            If ShiftKey = False Then
                CheckBox2.Select()
                CheckBox2.Focus()
            Else
                TextBox2.Select()
                TextBox2.Focus()
            End If
        ElseIf type = 11 Then
            If ShiftKey = False Then
                CheckBox3.Select()
                CheckBox3.Focus()
            Else
                CheckBox1.Select()
                CheckBox1.Focus()
            End If
        ElseIf type = 12 Then
            If ShiftKey = False Then
                ' Focus lands on whichever radio button is checked, testing 4, 3 and 2 in that
                ' order, with RadioButton1 as the fallback.
                If RadioButton4.Checked Then
                    RadioButton4.Focus()
                    RadioButton4.Select()
                ElseIf RadioButton3.Checked Then
                    RadioButton3.Focus()
                    RadioButton3.Select()
                ElseIf RadioButton2.Checked Then
                    RadioButton2.Focus()
                    RadioButton2.Select()
                Else
                    RadioButton1.Focus()
                    RadioButton1.Select()
                End If
            Else
                CheckBox2.Select()
                CheckBox2.Focus()
            End If
        ElseIf type = 13 Then
            If ShiftKey = False Then
                ' Enter on any radio button is the last step of the chain and runs the F10
                ' button's handler.
                F10Button_Click()
            Else
                CheckBox3.Select()
                CheckBox3.Focus()
            End If
        End If
    End Sub

#End Region

End Class
