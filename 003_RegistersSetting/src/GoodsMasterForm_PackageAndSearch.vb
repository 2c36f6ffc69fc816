' Follows up a goods save by offering to derive a package or case record, or to open component
' entry for set, package and case goods. It also clears the entry form and fills it from a record
' found by goods code or by the first JAN code. The field setType is shared: the searches load it
' from the record, ClearForm resets it to 0, and SetPackageCase picks its branch from it together
' with RadioButton1 to RadioButton4. Both searches end by storing the looked-up code in
' editGoodsCode. Key handlers on the code, JAN and price boxes start a search, normalise JAN
' input, or call WriteRate.
Imports System.Data.OleDb
Imports Utility
Imports excel = Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices

Partial Public Class GoodsMasterForm
    Inherits BaseFButtonForm1

    ''' <summary>
    ''' Chooses what follows a save. With type 0 the user is asked first; with any other type the
    ''' prompt is skipped and result is forced to 2, which means "go ahead". Single-item goods go
    ''' through a loop that can derive one new package/case record per pass. Set, package and case
    ''' goods open GoodsSetForm in mode 1, 2 or 3 for their components. Any other combination only
    ''' reports completion.
    ''' </summary>
    Private Sub SetPackageCase(ByVal type As Integer, ByVal goodsCode As Double, ByVal goodsName As String, ByVal goodsNameKana As String, ByVal capacity As Double, ByVal caseAmount As Integer, ByVal taxConfig As Integer, ByVal goodsPrice As Double, ByVal memberGoodsPrice As Double, ByVal mailMemberGoodsPrice As Double, ByVal costTaxConfig As Integer, ByVal cost1 As Double, ByVal cost2 As Double, ByVal caseCost1 As Double, ByVal caseCost2 As Double, ByVal storeCode As Integer, ByVal sectionCode As Integer, ByVal liquorSectionCode As Integer, ByVal alchol As Double, ByVal pointType As Integer, ByVal discountType As Integer, ByVal makerCode As Integer, ByVal supplierCode As Integer, ByVal supplierGoodsCode As String, ByVal caption As String, ByVal goodsType As Integer)

        ' Holds the button chosen in MsgBoxForm and is then overwritten by database status codes,
        ' where 0 means success. The loop below keeps running only while it is 0.
        Dim result As Integer = 0

        ' Tests the form field setType, not the local of the same name declared inside the loop.
        ' Single-item goods take this branch unless exactly RadioButton1 is off and RadioButton2,
        ' RadioButton3 and RadioButton4 are all on.
        If setType = 0 AndAlso _
            Not (RadioButton1.Checked = False AndAlso RadioButton2.Checked = True AndAlso RadioButton3.Checked = True AndAlso RadioButton4.Checked = True) Then

            ' After each successful derived save, result is 0, so the user is asked again and can
            ' add several package/case records from one base item in turn. The loop stops on
            ' choice 1, on a cancelled pack dialog (result stays 2), or on any non-zero save or
            ' store-price status.
            Do
                If type = 0 Then
                    WriteStatusBar("商品登録完了", Color.Black, 1)
                    ' The offer depends on the base item's figures. With capacity and caseAmount
                    ' both set, it is a normal offer. With only caseAmount set, the offer notes
                    ' that no capacity is registered. With caseAmount 0, only the completion
                    ' notice is shown, with no offer button.
                    If capacity <> 0 AndAlso caseAmount <> 0 Then
                        result = MsgBoxForm.ShowBox(Me, "商品登録", "商品登録を完了しました" & ControlChars.CrLf & ControlChars.CrLf & "続けて、パッケージ・セットを登録しますか？", "登録完了", "パッケージ・セット登録", 0, 0)
                    ElseIf caseAmount <> 0 Then
                        result = MsgBoxForm.ShowBox(Me, "商品登録", "商品登録を完了しました" & ControlChars.CrLf & ControlChars.CrLf & "続けて、パッケージ・セットを登録しますか？" & ControlChars.CrLf & "*容量の登録がありません", "登録完了", "容量登録なしでパッケージ・セット登録", 0, 0)
                    Else
                        result = MsgBoxForm.ShowBox(Me, "商品登録", "商品登録を完了しました" & ControlChars.CrLf & ControlChars.CrLf, "登録完了", 0, 0)
                    End If
                Else
                    result = 2
                End If
                If result = 1 Then
                ElseIf result = 2 Then

                    ' This setType is a new local starting at 0, separate from the form field. The
                    ' type check and the AddGoodsInfo call further down read this local after the
                    ' pack dialog. The name, kana, tax setting and the three prices are seeded
                    ' from the base item; the count starts at 1 and the costs at 0.
                    Dim setType As Integer = 0
                    Dim setGoodsName As String = goodsName
                    Dim setGoodsNameKana As String = goodsNameKana
                    Dim setCaseAmount As Integer = 1
                    Dim setCasePrice1 As Double = 0
                    Dim setCasePrice2 As Double = 0
                    Dim setTaxConfig As Integer = taxConfig
                    Dim setPrice As Double = goodsPrice
                    Dim setMemberPrice As Double = memberGoodsPrice
                    Dim setMailMemberPrice As Double = mailMemberGoodsPrice
                    Dim setCost1 As Double = 0
                    Dim setCost2 As Double = 0
                    Dim setCaseCost1 As Double = 0
                    Dim setCaseCost2 As Double = 0

                    ' Starts at 1 and is handed to DB.GetEmptyMinGoodsCode, the same call the code
                    ' box uses for a blank entry. Whatever value it holds afterwards is offered in
                    ' the pack dialog as the new record's code.
                    Dim newGoodsCode As Double = 1

                    DB.GetEmptyMinGoodsCode(newGoodsCode)

                    ' A return of 0 means the user confirmed the dialog. The set* values,
                    ' newGoodsCode, and (in some cases) the local setType are read after this call
                    ' as the dialog left them.
                    If GoodsPackForm.ShowForm(Me, setType, setGoodsName, setGoodsNameKana, _
                                              setCaseAmount, setCasePrice1, setCasePrice2, _
                                              storeCode, setTaxConfig, setPrice, _
                                              setMemberPrice, setMailMemberPrice, newGoodsCode, _
                                              costTaxConfig, cost1, cost2, caseCost1, caseCost2, _
                                              caseAmount) = 0 Then

                        ' The derived capacity is the unit capacity times the pack count, e.g. 350
                        ' × 6 = 2100. Any flag value other than the exact string "False" keeps the
                        ' unit capacity instead.
                        Dim setCapacity As Double = capacity * setCaseAmount

                        If Config.GetSearchCaseAmountRFlag() <> "False" Then
                            setCapacity = capacity
                        End If

                        ' The same flag decides the case amount. When the flag is on, the base
                        ' item's caseAmount is copied. When it is off, caseAmount is divided by
                        ' the pack count, e.g. 24 / 6 = 4. CInt rounds half to even, so 24 / 5 =
                        ' 4.8 gives 5 and 4 / 8 = 0.5 gives 0. A caseAmount of 0 or less keeps 1.
                        Dim newCaseAmount As Integer = 1

                        If Config.GetSearchCaseAmountRFlag() <> "False" Then
                            newCaseAmount = caseAmount
                        ElseIf caseAmount > 0 Then
                            newCaseAmount = CInt(caseAmount / setCaseAmount)
                        End If

                        ' A case record (type 3) whose base item has a case cost takes the case
                        ' costs unchanged. Any other record multiplies the unit costs by the pack
                        ' count, e.g. 120 × 6 = 720.
                        If setType = 3 AndAlso caseCost1 <> 0 Then
                            setCost1 = caseCost1
                            setCost2 = caseCost2
                        Else
                            setCost1 = cost1 * setCaseAmount
                            setCost2 = cost2 * setCaseAmount
                        End If

                        ' The derived record is stored with no case costs of its own.
                        setCaseCost1 = 0
                        setCaseCost2 = 0

                        ' Passed as the last AddGoodsInfo argument. The duplicate-JAN messages
                        ' below show it as a goods code only when it is non-zero after the call.
                        Dim caseCost3 As Double = 0

                        ' The zero arguments fill price slots that the derived record does not
                        ' carry. A result of 0 is success; 11–13 and 21–23 are treated as
                        ' duplicate-JAN failures, and anything else is a general failure.
                        result = DB.AddGoodsInfo(newGoodsCode, setGoodsName, setGoodsNameKana, setPrice, 0, setMemberPrice, 0, _
                              setMailMemberPrice, 0, setCasePrice1, setCasePrice2, 0, sectionCode, liquorSectionCode, setTaxConfig, pointType, _
                              discountType, setCapacity, newCaseAmount, alchol, setCost1, setCost2, setCaseCost1, setCaseCost2, _
                              costTaxConfig, makerCode, supplierCode, supplierGoodsCode, caption, setType, goodsType, storeCode, caseCost3)

                        If result = 0 Then

                            ' Each write in this block is followed by DB.CompactMdb and then
                            ' DB.copy on the file it touched, in that order.
                            DB.CompactMdb(DB.goodsPath(0))
                            DB.copy(DB.goodsPath(0))

                            ' Store prices and costs are written only for store codes 1 and 2. The
                            ' price status takes priority, and the cost status is kept only if the
                            ' price write succeeded. Both goodsPricePath files 0 and 2 are then
                            ' compacted and copied.
                            If storeCode = 1 OrElse storeCode = 2 Then
                                result = DB.PutGoodsStorePrice(storeCode, newGoodsCode, setPrice, 0, setMemberPrice, 0, setMailMemberPrice, 0)
                                Dim costResult As Integer = DB.PutGoodsCostStorePrice(storeCode, newGoodsCode, setCost1, setCost2, 0, 0)
                                If result = 0 Then result = costResult
                                DB.CompactMdb(DB.goodsPricePath(0))
                                DB.copy(DB.goodsPricePath(0))
                                DB.CompactMdb(DB.goodsPricePath(2))
                                DB.copy(DB.goodsPricePath(2))
                            End If

                            ' A supplier mapping is stored only when both a supplier code and a
                            ' supplier goods code are present. Its return value is not checked.
                            If supplierCode <> 0 AndAlso supplierGoodsCode.Length > 0 Then
                                DB.PutGoodsCodeBySupplierGoodsCode(newGoodsCode, supplierCode, supplierGoodsCode)
                                DB.CompactMdb(DB.supplierPath(1))
                                DB.copy(DB.supplierPath(1))
                            End If

                            ' Links the new record to the base item with the chosen count as its
                            ' only component, e.g. base code 1001 × 6.
                            Dim setGoodsCodeArray() As Double = {goodsCode}
                            Dim setCaseAmountArray() As Integer = {setCaseAmount}
                            DB.PutGoodsSet(0, newGoodsCode, setGoodsCodeArray, setCaseAmountArray)

                            ' Set only after a successful add, whether or not the store price
                            ' writes that follow also succeed.
                            saveVersionType = True

                            ' At this point a non-zero result can only come from the store price
                            ' or cost writes. The record itself was added, but the loop ends after
                            ' this warning.
                            If result <> 0 Then
                                WriteStatusBar("商品登録 支店価格失敗-" & result, Color.Black, 1)

                                MsgBoxForm.ShowBox(Me, "商品登録", "商品登録 支店価格失敗-" & result, "了解", 1, 0)

                            End If
                        ElseIf result = 11 OrElse result = 12 OrElse result = 13 OrElse result = 21 OrElse result = 22 OrElse result = 23 Then
                            ' result Mod 10 picks the JAN slot in the message, e.g. 22 gives 2 and
                            ' 13 gives 3. IIf returns Object, which is why ToString is applied.
                            WriteStatusBar("商品登録失敗-JANコード" & result Mod 10 & "が重複しています-" & result & IIf(caseCost3 <> 0, "商品コード:" & caseCost3.ToString, "").ToString, Color.Black, 1)

                            MsgBoxForm.ShowBox(Me, "商品登録", "商品登録失敗-JANコード" & result Mod 10 & "が重複しています-" & result & IIf(caseCost3 <> 0, ControlChars.CrLf & "商品コード:" & caseCost3.ToString, "").ToString, "了解", 1, 0)

                        Else
                            ' Any other non-zero status is shown as is, and the loop ends.
                            WriteStatusBar("商品登録失敗-" & result, Color.Black, 1)

                            MsgBoxForm.ShowBox(Me, "商品登録", "商品登録失敗-" & result, "了解", 1, 0)

                        End If

                    End If
                    ' Clears the status bar whether the dialog was confirmed or cancelled, before
                    ' the loop test runs.
                    WriteStatusBar(" ", Color.Black, 1)
                End If
            Loop While result = 0
        ElseIf setType = 1 AndAlso RadioButton2.Checked = True Then
            ' The combination-set case opens the component editor in mode 1, offered after a
            ' type-0 save or opened directly otherwise.
            If type = 0 Then
                WriteStatusBar("商品登録完了", Color.Black, 1)

                result = MsgBoxForm.ShowBox(Me, "商品登録", "商品登録を完了しました" & ControlChars.CrLf & ControlChars.CrLf & "続けて、組合せセット商品の構成商品を登録しますか？", "登録完了", "セット登録する", 0, 0)
            Else
                result = 2
            End If
            If result = 1 Then
            ElseIf result = 2 Then
                ' Components can be edited only for a positive base code. The editor's return
                ' value does not change anything here.
                If goodsCode > 0 Then
                    If GoodsSetForm.ShowForm(Me, 1, goodsCode, goodsName) = 0 Then
                    End If
                End If
            End If
        ElseIf setType = 2 AndAlso RadioButton3.Checked = True Then
            ' Package goods follow the same pattern as sets, but use GoodsSetForm mode 2.
            If type = 0 Then
                WriteStatusBar("商品登録完了", Color.Black, 1)

                result = MsgBoxForm.ShowBox(Me, "商品登録", "商品登録を完了しました" & ControlChars.CrLf & ControlChars.CrLf & "続けて、パッケージ商品の構成商品を登録しますか？", "登録完了", "パッケージ登録する", 0, 0)
            Else
                result = 2
            End If
            If result = 1 Then
            ElseIf result = 2 Then
                If goodsCode > 0 Then
                    If GoodsSetForm.ShowForm(Me, 2, goodsCode, goodsName) = 0 Then
                    End If
                End If
            End If
        ElseIf setType = 3 AndAlso RadioButton4.Checked = True Then
            ' Case goods follow the same pattern, using GoodsSetForm mode 3.
            If type = 0 Then
                WriteStatusBar("商品登録完了", Color.Black, 1)

                result = MsgBoxForm.ShowBox(Me, "商品登録", "商品登録を完了しました" & ControlChars.CrLf & ControlChars.CrLf & "続けて、ケース商品の構成商品を登録しますか？", "登録完了", "ケース登録する", 0, 0)
            Else
                result = 2
            End If
            If result = 1 Then
            ElseIf result = 2 Then
                If goodsCode > 0 Then
                    If GoodsSetForm.ShowForm(Me, 3, goodsCode, goodsName) = 0 Then
                    End If
                End If
            End If
        Else
            ' Reached when the field setType does not match its radio button, or for the
            ' single-item radio combination excluded above. Only a completion notice is shown.
            WriteStatusBar("商品登録完了", Color.Black, 1)

            MsgBoxForm.ShowBox(Me, "商品登録", "商品登録を完了しました", "登録完了", 0, 0)

        End If
    End Sub

    ''' <summary>
    ''' Empties every input, label and radio button so that a search or new entry starts from a
    ''' blank form. SearchGoodsInfoFromGoodsCode relies on it, then puts the searched code back
    ''' afterwards.
    ''' </summary>
    Private Sub ClearForm()

        DigitTextBox1.Value = Nothing
        TextBox1.Text = Nothing
        TextBox3.Text = Nothing
        ComboBox1.SelectedIndex = -1
        ComboBox5.SelectedIndex = -1
        DigitTextBox2.Value = Nothing
        DigitTextBox11.Value = Nothing
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        DigitTextBox3.Value = Nothing
        DigitTextBox12.Value = Nothing
        DigitTextBox4.Value = Nothing
        DigitTextBox5.Value = Nothing
        DigitTextBox9.Value = Nothing
        DigitTextBox6.Value = Nothing
        DigitTextBox7.Value = Nothing
        DigitTextBox13.Value = Nothing
        DigitTextBox14.Value = Nothing
        ComboBox4.SelectedIndex = -1
        DigitTextBox8.Value = Nothing
        DigitTextBox10.Value = Nothing
        TextBox4.Text = Nothing
        TextBox2.Text = Nothing
        CheckBox3.Checked = False
        RadioButton1.Checked = False
        RadioButton2.Checked = False
        RadioButton3.Checked = False
        RadioButton4.Checked = False
        Label22.Text = ""
        Label26.Text = ""
        Label21.Text = ""
        Label32.Text = ""
        SupplierNameLabel.Text = ""
        ' Resetting the field makes a blank form count as single-item goods for SetPackageCase.
        Me.setType = 0
        PackCaseNumLabel.Text = ""

    End Sub

    ''' <summary>
    ''' Looks up the record for the code typed in DigitTextBox1 and fills every field from it. The
    ''' lookup also pulls the section, liquor section, supplier name, stock and component count from
    ''' other tables. editGoodsCode is assigned the parsed code on every path, including 0 and codes
    ''' with no record.
    ''' </summary>
    Private Sub SearchGoodsInfoFromGoodsCode()

        WriteStatusBar("商品コード検索", Color.Black, 1)
        Dim goodsCode As Double = 0
        ' Text that is not a number leaves goodsCode at 0, which leads to the "enter a code"
        ' message below.
        Double.TryParse(DigitTextBox1.Value, goodsCode)
        Call ClearForm()
        ' ClearForm wiped the box, so the parsed number is written back in normalised form, e.g.
        ' "00123" becomes "123".
        DigitTextBox1.Value = goodsCode.ToString()

        If goodsCode > 0 Then
            Dim row As DataRow = Nothing
            If DB.GetGoodsInfo(goodsCode.ToString(), True, row) = 0 AndAlso row IsNot Nothing Then
                DigitTextBox1.Value = row("GoodsCode").ToString()
                TextBox1.Text = row("GoodsName").ToString()
                TextBox3.Text = row("GoodsNameKana").ToString()
                ' Loads the form field setType. A value that does not parse becomes 0. Values
                ' outside 0–3 leave every radio button off.
                Integer.TryParse(row("SetType").ToString(), setType)
                Select Case setType
                    Case 0
                        RadioButton1.Checked = True
                    Case 1
                        RadioButton2.Checked = True
                    Case 2
                        RadioButton3.Checked = True
                    Case 3
                        RadioButton4.Checked = True
                End Select

                Dim stockAmount As Double = 0
                Dim stockUpdateDay As Date
                Dim orderStockAmount As Double = 0
                Dim shipStockAmount As Double = 0

                Dim sectionRows() As DataRow = Nothing
                Dim i As Integer
                ' Assumes ComboBox1 lists sections in the same order as GetSectionInfo returns
                ' them. The loop does not stop early, so the last matching index wins, and no
                ' match leaves the combo at -1.
                If DB.GetSectionInfo(sectionRows) = 0 AndAlso sectionRows IsNot Nothing AndAlso sectionRows.Length > 0 Then
                    For i = 0 To sectionRows.Length - 1
                        If row("SectionCode").ToString() = sectionRows(i)("SectionCode").ToString() Then
                            ComboBox1.SelectedIndex = i
                        End If
                    Next i
                End If

                ' The liquor section is filled only when its combo is shown and enabled. The
                ' Items.Count guard skips an index the combo does not have.
                If ComboBox5.Enabled AndAlso ComboBox5.Visible Then
                    Dim liquorSectionRows() As DataRow = Nothing
                    Dim j As Integer
                    If DB.GetLiquorSectionInfo(liquorSectionRows) = 0 AndAlso liquorSectionRows IsNot Nothing AndAlso liquorSectionRows.Length > 0 Then
                        For j = 0 To liquorSectionRows.Length - 1
                            If row("LiquorSectionCode").ToString() = liquorSectionRows(j)("SectionCode").ToString() Then
                                If ComboBox5.Items.Count > j Then
                                    ComboBox5.SelectedIndex = j
                                End If
                            End If
                        Next j
                    End If
                End If

                ' A Point value of 2 ticks CheckBox1, and DBNull counts as 0. A Discount of 3
                ' ticks CheckBox2 in the same way.
                If CInt(IIf(row("Point") Is DBNull.Value, 0, row("Point"))) = 2 Then
                    CheckBox1.Checked = True
                Else
                    CheckBox1.Checked = False
                End If

                If CInt(IIf(row("Discount") Is DBNull.Value, 0, row("Discount"))) = 3 Then
                    CheckBox2.Checked = True
                Else
                    CheckBox2.Checked = False
                End If

                ' Values are copied as text, and a DBNull column gives an empty string.
                DigitTextBox2.Value = row("Price").ToString()
                DigitTextBox11.Value = row("CasePrice").ToString()
                DigitTextBox3.Value = row("JanCode1").ToString()
                DigitTextBox12.Value = row("JanCode2").ToString()
                DigitTextBox4.Value = row("Capacity").ToString()
                DigitTextBox5.Value = row("CaseAmount").ToString()
                DigitTextBox9.Value = row("AlcoholByVolume").ToString()
                DigitTextBox6.Value = row("CostPrice").ToString()
                DigitTextBox7.Value = row("CostPrice2").ToString()
                DigitTextBox13.Value = row("CostCasePrice").ToString()
                DigitTextBox14.Value = row("CostCasePrice2").ToString()
                DigitTextBox8.Value = row("MakerCode").ToString()
                DigitTextBox10.Value = row("SupplierCode").ToString()
                ' When a supplier code is present, the code held in the supplier table is
                ' preferred. The row's own SupplierGoodsCode is used only if that lookup fails.
                If DigitTextBox10.Value.Length > 0 Then
                    Dim setSupplierGoodsCode As String = ""
                    If DB.GetSupplierGoodsCodeByGoodsCode(goodsCode, CDbl(DigitTextBox10.Value), setSupplierGoodsCode) = 0 Then
                        TextBox4.Text = setSupplierGoodsCode
                    Else
                        TextBox4.Text = row("SupplierGoodsCode").ToString()
                    End If

                    Dim supplierRow As DataRow = Nothing
                    ' The supplier name is shown only when the supplier row exists and its name is
                    ' not null. Otherwise the label stays empty from ClearForm.
                    If DB.GetSupplierInfo(CDbl(DigitTextBox10.Value), supplierRow) = 0 AndAlso _
                        supplierRow IsNot Nothing AndAlso supplierRow("Name") IsNot DBNull.Value Then

                        SupplierNameLabel.Text = supplierRow("Name").ToString()
                    End If
                Else
                    TextBox4.Text = ""
                End If
                TextBox2.Text = row("Caption").ToString()

                ' GoodsType 5 ticks CheckBox3. A null value leaves the box unticked, as ClearForm
                ' left it.
                If row("GoodsType") IsNot DBNull.Value Then
                    If row("GoodsType").ToString = "5" Then
                        CheckBox3.Checked = True
                    Else
                        CheckBox3.Checked = False
                    End If
                End If

                ' Tax settings 0–2 map directly to combo indexes. Any other number leaves the
                ' combo at -1, and a null value uses the configured default.
                If row("TaxConfig") IsNot DBNull.Value Then
                    Select Case CInt(row("TaxConfig"))
                        Case 0
                            ComboBox3.SelectedIndex = 0
                        Case 1
                            ComboBox3.SelectedIndex = 1
                        Case 2
                            ComboBox3.SelectedIndex = 2
                    End Select
                Else
                    ComboBox3.SelectedIndex = Config.GetPriceTaxConfigDefault()
                End If

                If row("CostPriceTaxConfig") IsNot DBNull.Value Then
                    Select Case CInt(row("CostPriceTaxConfig"))
                        Case 0
                            ComboBox4.SelectedIndex = 0
                        Case 1
                            ComboBox4.SelectedIndex = 1
                        Case 2
                            ComboBox4.SelectedIndex = 2
                    End Select
                Else
                    ComboBox4.SelectedIndex = Config.GetCostTaxConfigDefault()
                End If

                ComboBox2.SelectedIndex = -1
                ' A time of exactly midnight is shown as a date only; any other time includes
                ' hours and minutes. The label is built in order: registered, then " - deleted",
                ' then modified on a new line.
                If row("RegisteredDay") IsNot DBNull.Value Then
                    Dim registeredDay As Date = CDate(row("RegisteredDay"))
                    If registeredDay.TimeOfDay.Ticks = 0 Then
                        Label22.Text = registeredDay.ToString("yyyy年MM月dd日登録")
                    Else
                        Label22.Text = registeredDay.ToString("yyyy年MM月dd日 HH時mm分登録")
                    End If
                Else
                    Label22.Text = ""
                End If
                If row("DeletedDay") IsNot DBNull.Value Then
                    Dim deletedDay As Date = CDate(row("DeletedDay"))
                    If deletedDay.TimeOfDay.Ticks = 0 Then
                        Label22.Text = Label22.Text & " - " & deletedDay.ToString("yyyy年MM月dd日削除")
                    Else
                        Label22.Text = Label22.Text & " - " & deletedDay.ToString("yyyy年MM月dd日 HH時mm分削除")
                    End If
                End If

                If row("ModifiedDay") IsNot DBNull.Value Then
                    Dim modifiedDay As Date = CDate(row("ModifiedDay"))
                    If modifiedDay.TimeOfDay.Ticks = 0 Then
                        Label22.Text = Label22.Text & ControlChars.CrLf & modifiedDay.ToString("yyyy年MM月dd日修正")
                    Else
                        Label22.Text = Label22.Text & ControlChars.CrLf & modifiedDay.ToString("yyyy年MM月dd日 HH時mm分修正")
                    End If
                End If

                ' The figure shown is stock plus shipped minus ordered, e.g. 10 + 2 − 3 = 9. It is
                ' placed 6 pixels to the right of Label22's current width, so it must be
                ' positioned after Label22's text is set. If the stock call fails, the figure is
                ' hidden.
                If DB.GetStock(CInt(Config.GetStoreNo()), goodsCode, Now, stockAmount, stockUpdateDay, 0, DateTimePicker.MinimumDateTime, shipStockAmount, orderStockAmount, 0) = 0 Then
                    Label26.Left = Label22.Left + Label22.Width + 6
                    Label26.Text = (stockAmount + shipStockAmount - orderStockAmount).ToString()
                    Label26.Visible = True
                Else
                    Label26.Visible = False
                End If

                ' Runs only after all price and cost boxes are filled. It is the same call those
                ' boxes make on PressPeriod.
                Call WriteRate()

                WriteStatusBar("商品情報", Color.Black, 1)


                PackCaseNumLabel.Text = ""
                ' For package and case goods, the amount of the first component is shown, e.g. 6
                ' gives "構成数", a line break, then "6本". Set goods and single items leave the label
                ' empty.
                If setType = 2 OrElse setType = 3 Then
                    Dim partsGoodsCodes() As Double = Nothing
                    Dim partsAmounts() As Integer = Nothing
                    If DB.GetPartsGoodsBySetGoodsCode(CInt(Config.GetStoreNo()), goodsCode, partsGoodsCodes, partsAmounts) = 0 AndAlso partsAmounts IsNot Nothing AndAlso partsAmounts.Length > 0 Then
                        PackCaseNumLabel.Text = "構成数" & ControlChars.CrLf & partsAmounts(0).ToString & "本"
                    End If
                End If
            Else
                ' Returns focus to the code box so that another code can be typed.
                DigitTextBox1.Select()
                DigitTextBox1.Focus()
                WriteStatusBar("商品情報がありません", Color.Black, 1)
            End If
        Else
            DigitTextBox1.Select()
            DigitTextBox1.Focus()
            WriteStatusBar("商品コードを入力してください", Color.Black, 1)
        End If

        ' A code with no record is still stored here.
        editGoodsCode = goodsCode

    End Sub

    ''' <summary>
    ''' Fills the form from the record whose first JAN code matches DigitTextBox3. It clears the
    ''' form with its own list instead of ClearForm, so DigitTextBox3, DigitTextBox12, ComboBox5,
    ''' Label26 and PackCaseNumLabel are not reset. It also fills less than the code search: no
    ''' liquor section, deleted date, stock or component count.
    ''' </summary>
    Private Sub SearchGoodsInfoFromJan1()

        WriteStatusBar("商品コード検索", Color.Black, 1)

        DigitTextBox1.Value = Nothing
        TextBox1.Text = Nothing
        TextBox3.Text = Nothing
        ComboBox1.SelectedIndex = -1
        DigitTextBox2.Value = Nothing
        DigitTextBox11.Value = Nothing
        ComboBox2.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        DigitTextBox4.Value = Nothing
        DigitTextBox5.Value = Nothing
        DigitTextBox9.Value = Nothing
        DigitTextBox6.Value = Nothing
        DigitTextBox7.Value = Nothing
        DigitTextBox13.Value = Nothing
        DigitTextBox14.Value = Nothing
        ComboBox4.SelectedIndex = -1
        DigitTextBox8.Value = Nothing
        DigitTextBox10.Value = Nothing
        TextBox4.Text = Nothing
        TextBox2.Text = Nothing
        CheckBox3.Checked = False
        RadioButton1.Checked = False
        RadioButton2.Checked = False
        RadioButton3.Checked = False
        RadioButton4.Checked = False

        Label22.Text = ""
        Label21.Text = ""
        Label32.Text = ""
        SupplierNameLabel.Text = ""
        Me.setType = 0

        Dim goodsCode As Double = 0
        Dim setJanCode As Double = 0
        ' Reads the JAN from DigitTextBox3, which the clearing above left untouched.
        Double.TryParse(DigitTextBox3.Value, setJanCode)

        If setJanCode > 0 Then
            Dim row As DataRow = Nothing
            ' Holding Alt changes the second lookup argument from False to True.
            If DB.GetGoodsInfoByJanCode(setJanCode.ToString(), IIf(AltKey, True, False), row) = 0 AndAlso row IsNot Nothing Then
                DigitTextBox1.Value = row("GoodsCode").ToString()
                ' goodsCode is taken from the found record, so editGoodsCode ends up as that
                ' record's code, or 0 when nothing is found.
                Double.TryParse(DigitTextBox1.Value, goodsCode)
                TextBox1.Text = row("GoodsName").ToString()
                TextBox3.Text = row("GoodsNameKana").ToString()
                Integer.TryParse(row("SetType").ToString(), setType)
                Select Case setType
                    Case 0
                        RadioButton1.Checked = True
                    Case 1
                        RadioButton2.Checked = True
                    Case 2
                        RadioButton3.Checked = True
                    Case 3
                        RadioButton4.Checked = True
                End Select

                Dim sectionRows() As DataRow = Nothing
                Dim i As Integer
                If DB.GetSectionInfo(sectionRows) = 0 AndAlso sectionRows IsNot Nothing AndAlso sectionRows.Length > 0 Then
                    For i = 0 To sectionRows.Length - 1
                        If row("SectionCode").ToString() = sectionRows(i)("SectionCode").ToString() Then
                            ComboBox1.SelectedIndex = i
                        End If
                    Next i
                End If
                If CInt(IIf(row("Point") Is DBNull.Value, 0, row("Point"))) = 2 Then
                    CheckBox1.Checked = True
                Else
                    CheckBox1.Checked = False
                End If

                If CInt(IIf(row("Discount") Is DBNull.Value, 0, row("Discount"))) = 3 Then
                    CheckBox2.Checked = True
                Else
                    CheckBox2.Checked = False
                End If
                DigitTextBox2.Value = row("Price").ToString()
                DigitTextBox11.Value = row("CasePrice").ToString()
                DigitTextBox3.Value = row("JanCode1").ToString()
                DigitTextBox12.Value = row("JanCode2").ToString()
                DigitTextBox4.Value = row("Capacity").ToString()
                DigitTextBox5.Value = row("CaseAmount").ToString()
                DigitTextBox9.Value = row("AlcoholByVolume").ToString()
                DigitTextBox6.Value = row("CostPrice").ToString()
                DigitTextBox7.Value = row("CostPrice2").ToString()
                DigitTextBox13.Value = row("CostCasePrice").ToString()
                DigitTextBox14.Value = row("CostCasePrice2").ToString()
                DigitTextBox8.Value = row("MakerCode").ToString()
                DigitTextBox10.Value = row("SupplierCode").ToString()
                If DigitTextBox10.Value.Length > 0 Then
                    Dim setSupplierGoodsCode As String = ""
                    ' goodsCode already holds the found record's code at this point, so the
                    ' supplier mapping is looked up for that record.
                    If DB.GetSupplierGoodsCodeByGoodsCode(goodsCode, CDbl(DigitTextBox10.Value), setSupplierGoodsCode) = 0 Then
                        TextBox4.Text = setSupplierGoodsCode
                    Else
                        TextBox4.Text = row("SupplierGoodsCode").ToString()
                    End If

                    Dim supplierRow As DataRow = Nothing
                    If DB.GetSupplierInfo(CDbl(DigitTextBox10.Value), supplierRow) = 0 AndAlso _
                        supplierRow("Name") IsNot DBNull.Value Then

                        SupplierNameLabel.Text = supplierRow("Name").ToString()
                    End If
                Else
                    TextBox4.Text = ""
                End If
                TextBox2.Text = row("Caption").ToString()

                If row("GoodsType") IsNot DBNull.Value Then
                    If row("GoodsType").ToString = "5" Then
                        CheckBox3.Checked = True
                    Else
                        CheckBox3.Checked = False
                    End If
                End If

                If row("TaxConfig") IsNot DBNull.Value Then
                    Select Case CInt(row("TaxConfig"))
                        Case 0
                            ComboBox3.SelectedIndex = 0
                        Case 1
                            ComboBox3.SelectedIndex = 1
                        Case 2
                            ComboBox3.SelectedIndex = 2
                    End Select
                Else
                    ComboBox3.SelectedIndex = Config.GetPriceTaxConfigDefault()
                End If

                If row("CostPriceTaxConfig") IsNot DBNull.Value Then
                    Select Case CInt(row("CostPriceTaxConfig"))
                        Case 0
                            ComboBox4.SelectedIndex = 0
                        Case 1
                            ComboBox4.SelectedIndex = 1
                        Case 2
                            ComboBox4.SelectedIndex = 2
                    End Select
                Else
                    ComboBox4.SelectedIndex = Config.GetCostTaxConfigDefault()
                End If

                ' ComboBox2 is reset only while it is enabled.
                If ComboBox2.Enabled Then
                    ComboBox2.SelectedIndex = -1
                End If
                If row("RegisteredDay") IsNot DBNull.Value Then
                    Dim registeredDay As Date = CDate(row("RegisteredDay"))
                    If registeredDay.TimeOfDay.Ticks = 0 Then
                        Label22.Text = registeredDay.ToString("yyyy年MM月dd日登録")
                    Else
                        Label22.Text = registeredDay.ToString("yyyy年MM月dd日 HH時mm分登録")
                    End If
                Else
                    Label22.Text = ""
                End If
                If row("ModifiedDay") IsNot DBNull.Value Then
                    Dim modifiedDay As Date = CDate(row("ModifiedDay"))
                    If modifiedDay.TimeOfDay.Ticks = 0 Then
                        Label22.Text = Label22.Text & ControlChars.CrLf & modifiedDay.ToString("yyyy年MM月dd日修正")
                    Else
                        Label22.Text = Label22.Text & ControlChars.CrLf & modifiedDay.ToString("yyyy年MM月dd日 HH時mm分修正")
                    End If
                End If

                ' Called after the price and cost boxes are filled from the record.
                Call WriteRate()

                WriteStatusBar("商品情報", Color.Black, 1)


            Else
                WriteStatusBar("商品情報がありません", Color.Black, 1)
            End If
        Else
            WriteStatusBar("商品コードを入力してください", Color.Black, 1)
        End If

        ' Stores 0 when the JAN was empty or unknown.
        editGoodsCode = goodsCode

    End Sub

    ''' <summary>
    ''' Bound to both Tab and period in the code box. A blank box gets a code from
    ''' DB.GetEmptyMinGoodsCode starting at 1. Text containing "+" has the plus removed and its
    ''' number used as the starting value, e.g. "100+" starts from 100. The search then always runs.
    ''' </summary>
    Private Sub DigitTextBox1_PressTab() Handles DigitTextBox1.PressPeriod, DigitTextBox1.PressTab

        If DigitTextBox1.Value = "" Then
            Dim newCode As Double = 1
            DB.GetEmptyMinGoodsCode(newCode)
            DigitTextBox1.Value = newCode.ToString
        ElseIf DigitTextBox1.Value.IndexOf("+") >= 0 Then
            Dim value As Double = 1
            DigitTextBox1.Value = DigitTextBox1.Value.Replace("+", "")
            Double.TryParse(DigitTextBox1.Value, value)
            DB.GetEmptyMinGoodsCode(value)
            DigitTextBox1.Value = value.ToString
        End If

        SearchGoodsInfoFromGoodsCode()

    End Sub

    ''' <summary>
    ''' Parses the first JAN box, passes the number to MyPlu.CheckJanCD, and writes back the value
    ''' it holds afterwards. Non-numeric text becomes "0". No search is started here.
    ''' </summary>
    Private Sub DigitTextBox3_PressTab() Handles DigitTextBox3.PressPeriod, DigitTextBox3.PressTab

        Dim setCode As Double = 0
        Double.TryParse(DigitTextBox3.Value, setCode)
        MyPlu.CheckJanCD(setCode)
        DigitTextBox3.Value = setCode.ToString

    End Sub

    ''' <summary>
    ''' Applies the same JAN handling to the second JAN box.
    ''' </summary>
    Private Sub DigitTextBox12_PressTab() Handles DigitTextBox12.PressPeriod, DigitTextBox12.PressTab

        Dim setCode As Double = 0
        Double.TryParse(DigitTextBox12.Value, setCode)
        MyPlu.CheckJanCD(setCode)
        DigitTextBox12.Value = setCode.ToString

    End Sub

    ''' <summary>
    ''' The six price and cost boxes call WriteRate on PressPeriod only; Tab does not trigger it.
    ''' </summary>
    Private Sub DigitTextBox6_PressPeriod() Handles DigitTextBox6.PressPeriod
        WriteRate()
    End Sub

    ''' <summary>
    ''' Second cost box, handled the same way as the first.
    ''' </summary>
    Private Sub DigitTextBox7_PressPeriod() Handles DigitTextBox7.PressPeriod
        WriteRate()
    End Sub

    ''' <summary>
    ''' Case cost box, handled the same way.
    ''' </summary>
    Private Sub DigitTextBox13_PressPeriod() Handles DigitTextBox13.PressPeriod
        WriteRate()
    End Sub

    ''' <summary>
    ''' Second case cost box, handled the same way.
    ''' </summary>
    Private Sub DigitTextBox14_PressPeriod() Handles DigitTextBox14.PressPeriod
        WriteRate()
    End Sub

    ''' <summary>
    ''' Price box, handled the same way.
    ''' </summary>
    Private Sub DigitTextBox2_PressPeriod() Handles DigitTextBox2.PressPeriod
        WriteRate()
    End Sub

    ''' <summary>
    ''' Case price box, the last of the six.
    ''' </summary>
    Private Sub DigitTextBox11_PressPeriod() Handles DigitTextBox11.PressPeriod
        WriteRate()
    End Sub

End Class
