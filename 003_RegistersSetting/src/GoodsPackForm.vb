''' <summary>
''' Modal dialog that collects a name, kana reading, quantity, two PLU codes, store, tax type and
''' price for a set entry, with either a piece count (set type 2) or a case count (set type 3).
''' ShowForm copies the caller's values into Shared fields and into the one shared instance, then
''' shows it modally. It copies the Shared fields back through the ByRef parameters only when
''' OKButton has set okFlag to 1. Enter and Tab move focus along a fixed control order, and Enter in
''' the price box runs WriteRate to show margin figures. Because every field is Shared and the form
''' is reused, each ShowForm call must reset okFlag and the controls it relies on.
''' </summary>
Public NotInheritable Class GoodsPackForm
    Inherits BaseSmallForm2

#Region " 定数定義 "

#End Region

#Region " 変数定義 "

    ''' <summary>
    ''' Every ShowForm call reuses this single instance, so controls keep their contents from the
    ''' last showing unless ShowForm or an event handler resets them.
    ''' </summary>
    Private Shared _instance As New GoodsPackForm

    ''' <summary>
    ''' Becomes 1 only when OKButton accepts the input. Closing through F12 or the close label
    ''' leaves it at 0, so ShowForm returns 1 and the caller's ByRef values stay untouched.
    ''' </summary>
    Private Shared okFlag As Integer = 0


    ''' <summary>
    ''' Set to 2 for RadioButton1 and 3 for RadioButton2. If neither button is checked, it keeps its
    ''' earlier value.
    ''' </summary>
    Private Shared packSetType As Integer = 0
    Private Shared goodsName As String = Nothing
    Private Shared goodsNameKana As String = Nothing
    Private Shared amount As Integer = 0
    Private Shared pluCode1 As Double = 0
    Private Shared pluCode2 As Double = 0
    ''' <summary>
    ''' Works as both input and output. If ComboBox2 is disabled when OK is pressed, the caller's
    ''' code is returned unchanged.
    ''' </summary>
    Private Shared storeCode As Integer = 0
    Private Shared taxConfig As Integer = 0
    Private Shared goodsPrice As Double = 0
    Private Shared memberGoodsPrice As Double = 0
    Private Shared mailMemberGoodsPrice As Double = 0
    ''' <summary>
    ''' The values from here down are inputs only. WriteRate, the case radio button and Label24 read
    ''' them, and none of them is returned to the caller.
    ''' </summary>
    Private Shared goodsCodeNew As Double = 0
    Private Shared costTaxConfig As Integer = 0
    Private Shared cost1 As Double = 0
    Private Shared cost2 As Double = 0
    Private Shared costCase1 As Double = 0
    Private Shared costCase2 As Double = 0
    Private Shared caseAmount As Integer = 0

    '2011/09/15 REQ-5710対応 S
    Private WithEvents clsTextBox1Furi As IMEComp.Furigana
    '2011/09/15 REQ-5710対応 E

#End Region

#Region " コンストラクタ "

    Private Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#End Region

#Region " スタティック関数 "

    ''' <summary>
    ''' Returns 0 when the user confirmed and 1 otherwise. The ByRef arguments, including settype,
    ''' are overwritten only on 0. Several parameters share names with Shared fields, so the fields
    ''' are qualified with GoodsPackForm.
    ''' </summary>
    Public Shared Function ShowForm(ByVal parent As Form, ByRef settype As Integer, ByRef goodsName As String, _
                    ByRef goodsNameKana As String, ByRef amount As Integer, ByRef pluCode1 As Double, _
                    ByRef pluCode2 As Double, ByRef storeCode As Integer, ByRef taxConfig As Integer, _
                    ByRef goodsPrice As Double, ByRef memberGoodsPrice As Double, ByRef mailMemberGoodsPrice As Double, _
                    ByVal goodsCodeNew As Double, ByVal costTaxConfig As Integer, ByVal cost1 As Double, _
                    ByVal cost2 As Double, ByVal costCase1 As Double, ByVal costCase2 As Double, _
                    ByVal caseAmount As Integer) As Integer
        Dim returnVal As Integer = 1   ' リターン値

        ' Clears the result of the previous showing so that a cancel now is not read as an OK.
        okFlag = 0


        GoodsPackForm.storeCode = storeCode
        GoodsPackForm.goodsCodeNew = goodsCodeNew
        GoodsPackForm.costTaxConfig = costTaxConfig
        GoodsPackForm.cost1 = cost1
        GoodsPackForm.cost2 = cost2
        GoodsPackForm.costCase1 = costCase1
        GoodsPackForm.costCase2 = costCase2
        GoodsPackForm.caseAmount = caseAmount

        With _instance

            ' Keeps the case option only if RadioButton2 still has focus from the previous showing
            ' and there is a case amount. Otherwise focus goes to RadioButton1.
            If .RadioButton2.Focused AndAlso caseAmount > 0 Then
                .RadioButton2.Enabled = True
                .RadioButton2.Focus()
                .RadioButton2.Select()
            Else
                .RadioButton1.Focus()
                .RadioButton1.Select()

                ' The case option is usable only when caseAmount is positive. With 0 it stays
                ' disabled.
                If caseAmount > 0 Then
                    .RadioButton2.Enabled = True
                Else
                    .RadioButton2.Enabled = False
                End If
            End If
            .TextBox1.Text = goodsName
            .TextBox3.Text = goodsNameKana
            .DigitTextBox3.Value = ""
            .DigitTextBox12.Value = ""

            ' 共通価格かしかないので従来通り共通価格しか選択できない
            ' 複数店舗がある場合店舗マスタを全て表示し、初期値は共通価格
            Dim arrDrow() As DataRow = Nothing
            Dim i As Integer

            ' When the lookup returns 0, the store list is rebuilt. It is enabled only with more
            ' than one store, and then item 0 is 共通価格, followed by store names in row order. With
            ' a single store, or a nonzero return, the combo stays empty or keeps its old state.
            If DB.GetStoreName(arrDrow) = 0 Then
                .ComboBox2.Items.Clear()
                .ComboBox2.Enabled = False

                If Not (arrDrow Is Nothing) AndAlso arrDrow.Length > 1 Then
                    .ComboBox2.Enabled = True
                    .ComboBox2.Items.Add("共通価格")
                    For i = 0 To arrDrow.Length - 1
                        .ComboBox2.Items.Add(arrDrow(i)("StoreName"))
                    Next
                End If

            End If

            ' The tax code is used directly as an item index, so it must be within range. On OK it
            ' is read back by item text through GetTaxConfigFromComboBox.
            .ComboBox3.SelectedIndex = taxConfig
            .DigitTextBox2.Value = ""
            ' Shows the current price, rounded with thousands separators; for example, 12345 is
            ' shown as 12,345円.
            .Label6.Text = goodsPrice.ToString("#,0円")

            '2011/09/15 REQ-5710対応 S
            .clsTextBox1Furi = New IMEComp.Furigana(.TextBox1)
            '2011/09/15 REQ-5710対応 E

            .ShowDialog(parent)
        End With

        ' Copies the values only on a confirmed close. Set type and store code come back through
        ' ByRef as well.
        If okFlag = 1 Then
            ' データ設定
            settype = packSetType

            goodsName = GoodsPackForm.goodsName
            goodsNameKana = GoodsPackForm.goodsNameKana
            amount = GoodsPackForm.amount
            pluCode1 = GoodsPackForm.pluCode1
            pluCode2 = GoodsPackForm.pluCode2
            storeCode = GoodsPackForm.storeCode
            taxConfig = GoodsPackForm.taxConfig
            goodsPrice = GoodsPackForm.goodsPrice
            memberGoodsPrice = GoodsPackForm.memberGoodsPrice
            mailMemberGoodsPrice = GoodsPackForm.mailMemberGoodsPrice

            returnVal = 0

        End If


        Return returnVal

    End Function

#End Region

#Region " フォームイベント関連 "

#Region " キー関連 "

    ''' <summary>
    ''' F1 behaves the same as the OK label.
    ''' </summary>
    Protected Overrides Sub F1Button_Click()

        OKButton()

    End Sub

    Protected Overrides Sub F5Button_Click()

    End Sub

    ''' <summary>
    ''' F12 closes without setting okFlag, so it acts as a cancel.
    ''' </summary>
    Protected Overrides Sub F12Button_Click()

        Me.Close()

    End Sub

#End Region

#Region " ボタン関連 "

    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click

        Me.Close()

    End Sub

    Private Sub ButtonLabel5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub OKButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButtonLabel.Click

        OKButton()

    End Sub

#End Region

#End Region

#Region " イベント "

    ''' <summary>
    ''' Reads every control into the Shared fields on each press, even when the dialog then stays
    ''' open. A failed TryParse stores 0, so an empty quantity keeps the form open.
    ''' </summary>
    Private Sub OKButton()

        ' set type
        If RadioButton1.Checked Then
            packSetType = 2
        ElseIf RadioButton2.Checked Then
            packSetType = 3
        End If

        goodsName = TextBox1.Text
        goodsNameKana = TextBox3.Text
        Integer.TryParse(DigitTextBox4.Value, amount)
        Double.TryParse(DigitTextBox3.Value, pluCode1)
        Double.TryParse(DigitTextBox12.Value, pluCode2)

        '店舗コード　あるいは　課税種別
        If ComboBox2.Enabled Then
            ' When ComboBox2 is disabled, the store code stays as ShowForm received it.
            storeCode = Me.GetStoreCodeFromComboBox()
        End If
        ' Gives -1 when the combo text is none of the three tax names.
        taxConfig = Me.GetTaxConfigFromComboBox()
        Double.TryParse(DigitTextBox2.Value, goodsPrice)

        ' Closes only with a known set type and a positive quantity. Otherwise the dialog silently
        ' stays open.
        If packSetType = 2 OrElse packSetType = 3 Then
            If amount > 0 Then
                okFlag = 1
                Me.Close()
            End If
        End If
    End Sub

#End Region

#Region " 入力チェック "

    ''' <summary>
    ''' Each keypress handler passes a fixed position number. InputBox_KeyPress uses that number to
    ''' pick the next or previous control.
    ''' </summary>
    Private Sub RadioButton_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress, RadioButton2.KeyPress

        InputBox_KeyPress(1, e)

    End Sub

    Private Sub TextBox1_KeyPress_1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        InputBox_KeyPress(2, e)

    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        InputBox_KeyPress(3, e)

    End Sub


    '2011/09/15 REQ-5710対応 S
    'ふりがな変換後のキーイベント処理用
    Private Sub clsFurigana_Converted(ByVal sender As Object, ByVal e As IMEComp.ConvertedEventArgs) Handles clsTextBox1Furi.Converted
        '変換後がすべて半角なら商品名にふりがな設定
        If IsNarrow(e.FuriganaString) Then
            ' Appends the reading only when every converted character is narrow. Otherwise the
            ' kana box is left as it was.
            TextBox3.Text &= e.FuriganaString
        End If
    End Sub

    ''' <summary>
    ''' Asc gives the code in the current ANSI code page, and double-byte characters give values
    ''' outside 0 to 255. For example, half-width ｶ passes and full-width カ fails. An empty string
    ''' returns True.
    ''' </summary>
    Private Function IsNarrow(ByVal s As String) As Boolean
        Dim i As Integer
        Dim ac As Integer
        Dim RetBool As Boolean = True

        For i = 1 To Len(s)
            ac = Asc(Mid$(s, i, 1))
            If ac < 0 Or ac > 255 Then
                RetBool = False
                Exit For
            End If
        Next

        Return RetBool
    End Function
    '2011/09/15 REQ-5710対応 E


    Private Sub DigitTextBox4_PressEnter() Handles DigitTextBox4.PressEnter

        ' These controls raise PressEnter without key arguments, so they call the one-argument
        ' overload directly.
        InputBox_KeyPress(4)

    End Sub

    Private Sub DigitTextBox3_PressEnter() Handles DigitTextBox3.PressEnter

        InputBox_KeyPress(5)

    End Sub

    Private Sub DigitTextBox12_PressEnter() Handles DigitTextBox12.PressEnter

        InputBox_KeyPress(6)

    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress

        InputBox_KeyPress(7, e)

    End Sub

    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress

        InputBox_KeyPress(8, e)

    End Sub

    Private Sub DigitTextBox2_PressEnter() Handles DigitTextBox2.PressEnter

        InputBox_KeyPress(9)

    End Sub

    ''' <summary>
    ''' Marks Enter, Escape and Tab as handled so the control does not process them. Only Enter and
    ''' Tab move focus, and Escape is just swallowed.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = ChrW(Keys.Enter) OrElse e.KeyChar = ChrW(Keys.Escape) OrElse e.KeyChar = ChrW(Keys.Tab) Then

            e.Handled = True


            If e.KeyChar = ChrW(Keys.Enter) OrElse e.KeyChar = ChrW(Keys.Tab) Then

                InputBox_KeyPress(type)

            End If

        End If

    End Sub

    ''' <summary>
    ''' The forward order is radio, TextBox1, TextBox3, DigitTextBox4 (when enabled), DigitTextBox3,
    ''' DigitTextBox12, ComboBox2, ComboBox3, DigitTextBox2. When shiftFlag is set, each step goes
    ''' back one control instead. From position 1, going back does nothing.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)

        '1 RadioButton1
        '2 TextBox1
        '3 TextBox3
        '4 DigitTextBox4
        '5 DigitTextBox3
        '6 DigitTextBox12
        '7 ComboBox2
        '8 ComboBox3
        '9 DigitTextBox2

        If type = 1 Then

            ' エンターキーは次へShiftは前へ
            If Not shiftFlag Then
                TextBox1.Focus()
                TextBox1.Select()
            End If

        ElseIf type = 2 Then

            ' エンターキーは次へShiftは前へ
            If Not shiftFlag Then
                TextBox3.Focus()
                TextBox3.Select()

            Else
                If RadioButton2.Checked Then
                    RadioButton2.Focus()
                    RadioButton2.Select()
                Else
                    RadioButton1.Focus()
                    RadioButton1.Select()
                End If

            End If

        ElseIf type = 3 Then

            ' エンターキーは次へShiftは前へ
            If Not shiftFlag Then
                ' DigitTextBox4.Enabledのチェックは画面遷移の途中で変わるTabオーダーに対する対応
                If DigitTextBox4.Enabled Then
                    ' DigitTextBox4 is disabled in case mode because its quantity is fixed, so
                    ' focus skips straight to DigitTextBox3.
                    DigitTextBox4.Focus()
                    DigitTextBox4.Select()
                Else
                    DigitTextBox3.Focus()
                    DigitTextBox3.Select()
                End If

            Else
                TextBox1.Focus()
                TextBox1.Select()

            End If

        ElseIf type = 4 Then

            ' エンターキーは次へShiftは前へ
            If Not shiftFlag Then
                DigitTextBox3.Focus()
                DigitTextBox3.Select()
            Else
                TextBox3.Focus()
                TextBox3.Select()
            End If


        ElseIf type = 5 Then

            ' エンターキーは次へShiftは前へ
            If Not shiftFlag Then
                DigitTextBox12.Focus()
                DigitTextBox12.Select()
            Else

                ' DigitTextBox4.Enabledのチェックは画面遷移の途中で変わるTabオーダーに対する対応
                If DigitTextBox4.Enabled Then
                    DigitTextBox4.Focus()
                    DigitTextBox4.Select()
                Else
                    TextBox3.Focus()
                    TextBox3.Select()
                End If
            End If


        ElseIf type = 6 Then

            ' エンターキーは次へShiftは前へ
            If Not shiftFlag Then
                ComboBox2.Focus()
                ComboBox2.Select()
            Else
                DigitTextBox3.Focus()
                DigitTextBox3.Select()
            End If

        ElseIf type = 7 Then
            ' エンターキーは次へShiftは前へ
            If Not shiftFlag Then
                ComboBox3.Focus()
                ComboBox3.Select()
            Else
                DigitTextBox12.Focus()
                DigitTextBox12.Select()
            End If

        ElseIf type = 8 Then
            ' エンターキーは次へShiftは前へ
            If Not shiftFlag Then
                DigitTextBox2.Focus()
                DigitTextBox2.Select()
            Else
                ComboBox2.Focus()
                ComboBox2.Select()
            End If

        ElseIf type = 9 Then

            ' エンターキーは次へShiftは前へ
            If Not shiftFlag Then

                ' The last box does not advance. Enter recalculates the margin lines and keeps
                ' focus on the price.
                WriteRate()
                DigitTextBox2.Focus()
                DigitTextBox2.Select()

            Else
                ComboBox3.Focus()
                ComboBox3.Select()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Tab or a period in the first PLU box normalizes the entry. Unparsable text becomes 0 before
    ''' the check, and the result is written back in plain ToString form.
    ''' </summary>
    Private Sub DigitTextBox3_PressTab() Handles DigitTextBox3.PressTab, DigitTextBox3.PressPeriod

        Dim pluCd As Double = 0
        Double.TryParse(DigitTextBox3.Value, pluCd)

        ' 入力値チェック　チェックデジットを付与する
        MyPlu.CheckJanCD(pluCd)
        DigitTextBox3.Value = pluCd.ToString()

    End Sub

    ''' <summary>
    ''' Same normalization for the second PLU box.
    ''' </summary>
    Private Sub DigitTextBox12_PressTab() Handles DigitTextBox12.PressTab, DigitTextBox12.PressPeriod

        Dim pluCd As Double = 0
        Double.TryParse(DigitTextBox12.Value, pluCd)

        ' 入力値チェック　チェックデジットを付与する
        MyPlu.CheckJanCD(pluCd)
        DigitTextBox12.Value = pluCd.ToString()

    End Sub

    ''' <summary>
    ''' 課税種別用コンボボックスの値を取得する
    ''' </summary>
    ''' <returns>課税種別</returns>
    ''' <remarks></remarks>
    Private Function GetTaxConfigFromComboBox() As Integer

        ' Stays -1 when the text matches none of the three names.
        Dim ret As Integer
        Dim itemName As String

        ret = -1
        itemName = ComboBox3.Text
        If itemName = "非課税" Then
            '非課税
            ret = 0
        ElseIf itemName = "外税" Then
            '外税
            ret = 1
        ElseIf itemName = "内税" Then
            '内税
            ret = 2
        End If

        Return ret

    End Function

    ''' <summary>
    ''' ばら(まるめロス)計算処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WriteRate()

        ' Uses the rate in effect now, as a fraction, since it divides by 1 plus the rate. The
        ' locals goodsPrice and taxConfig shadow the Shared fields. Here taxConfig comes from
        ' SelectedIndex, not from the item text.
        Dim taxRate As Double = 0
        DB.GetTaxRate(taxRate, Now)

        Dim returnVal As Integer = 0

        Dim tmpCost1 As Double
        Dim tmpCost2 As Double

        Dim LossRateStr As String
        Dim LossRateStr1 As String
        Dim LossRateStr2 As String

        Dim goodsPrice As Double

        Dim taxConfig As Integer

        ' Also overwrites the Shared amount field, which OKButton later reads again.
        Int32.TryParse(DigitTextBox4.Value, amount)

        taxConfig = ComboBox3.SelectedIndex
        goodsPrice = 0
        Double.TryParse(DigitTextBox2.Value, goodsPrice)

        ' In case mode with a nonzero case cost, both case costs replace the unit costs. Otherwise
        ' the unit costs are multiplied by the quantity; for example, 80 × 6 gives 480.
        tmpCost1 = cost1
        tmpCost2 = cost2

        'ケースかどうかチェック
        If RadioButton2.Checked AndAlso costCase1 <> 0 Then
            '仕入価格はケースの方を採用
            tmpCost1 = costCase1
            tmpCost2 = costCase2
        Else
            '一個数量を掛ける
            tmpCost1 = tmpCost1 * amount
            tmpCost2 = tmpCost2 * amount
        End If

        '仕入れ値税区分で内税ならば原単価を税抜き
        If costTaxConfig = 2 Then
            ' Cost entered tax-inclusive is converted to tax-exclusive. For example, 528 at 0.1
            ' becomes 480.
            tmpCost1 = tmpCost1 * 1 / (1 + taxRate)
            tmpCost2 = tmpCost2 * 1 / (1 + taxRate)

        End If

        '販売価格の課税種別が内税ならば税抜き
        If taxConfig = 2 Then
            goodsPrice = goodsPrice * 1 / (1 + taxRate)

        End If

        '２行にわたる表示をする
        LossRateStr = Nothing

        ' Blank placeholders keep the two-line layout when a cost or the price is zero. The guards
        ' below test the raw cost1 and cost2, and the nonzero price avoids a division by zero.
        LossRateStr1 = "ﾊﾞﾗ" & MyString.PadLeft("", 14) & "(" & MyString.PadLeft("", 10) & "%)"
        LossRateStr2 = "ﾊﾞﾗ" & MyString.PadLeft("", 14) & "(" & MyString.PadLeft("", 10) & "%)"

        'ばら(まるめロス)計算　１行目
        If cost1 <> 0 AndAlso goodsPrice <> 0 Then
            ' Example: price 600 and cost 480 give 120.00円 and 100 - 80 = 20.00%.
            LossRateStr1 = "ﾊﾞﾗ" & MyString.PadLeft((goodsPrice - tmpCost1).ToString("#,0.00円"), 14) & "(" & MyString.PadLeft((100 - (tmpCost1 / goodsPrice) * 100).ToString("0.00"), 10) & "%)"
        End If

        'ばら(まるめロス)計算　２行目
        If cost2 <> 0 AndAlso goodsPrice <> 0 Then
            LossRateStr2 = "ﾊﾞﾗ" & MyString.PadLeft((goodsPrice - tmpCost2).ToString("#,0.00円"), 14) & "(" & MyString.PadLeft((100 - (tmpCost2 / goodsPrice) * 100).ToString("0.00"), 10) & "%)"
        End If

        ' Shows the two lines in a single label, one below the other.
        Label21.Text = LossRateStr1 & vbNewLine & LossRateStr2

    End Sub

#End Region

#Region " ラジオボタン処理 "

    ''' <summary>
    ''' Runs for both buttons when the choice switches. Case mode fixes the quantity to caseAmount
    ''' and locks the box, while piece mode clears the box and unlocks it.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged


        If RadioButton1.Checked Then
            DigitTextBox4.Value = ""
            DigitTextBox4.Enabled = True
        ElseIf RadioButton2.Checked Then
            DigitTextBox4.Value = caseAmount.ToString()
            DigitTextBox4.Enabled = False
        End If

    End Sub

#End Region

#Region " テキストボックス処理 "

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

        ' Emptying the name also clears the kana reading.
        If Len(TextBox1.Text) = 0 Then
            TextBox3.Text = ""

        End If

    End Sub

#End Region

#Region " 店舗コンボボックス処理 "

    ''' <summary>
    ''' 店舗コードを取得する(見つからないときは0)
    ''' </summary>
    ''' <returns>店舗コード</returns>
    Private Function GetStoreCodeFromComboBox() As Integer

        ' Looks up the store list again on each call and returns the code of the first store whose
        ' name equals the combo text. When nothing matches, such as 共通価格, or the lookup fails, it
        ' returns 0.
        Dim ret As Integer = 0
        Dim rows() As DataRow = Nothing

        If DB.GetStoreName(rows) = 0 AndAlso _
           Not rows Is Nothing AndAlso _
           rows.Length > 0 Then

            For ii As Integer = 0 To rows.Length - 1
                If rows(ii)("StoreName").ToString() = ComboBox2.Text Then
                    ret = CType(rows(ii)("StoreCode"), Integer)
                    Exit For
                End If
            Next ii
        End If

        Return ret

    End Function

    ''' <summary>
    ''' フォーカス時
    ''' </summary>
    Private Sub ComboBox2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.Enter

        ' Entering the store combo with nothing selected picks item 0, the common price.
        If ComboBox2.Enabled AndAlso ComboBox2.Items.Count > 0 AndAlso ComboBox2.SelectedIndex = -1 Then
            ComboBox2.SelectedIndex = 0
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Opens MakeInStorePLUForm only when goodsCodeNew is positive. The returned code goes into
    ''' whichever PLU box is the active control.
    ''' </summary>
    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label24.Click
        ' 画面表示

        If goodsCodeNew > 0 Then

            Dim pluCd As Double = 0
            Dim returnVal As Integer

            returnVal = MakeInStorePLUForm.ShowForm(Me, 21, goodsCodeNew, pluCd)

            ' パラメータを設定
            If returnVal = 0 AndAlso pluCd > 0 Then
                ' If neither PLU box is active, the generated code is dropped.
                If Me.ActiveControl.Name = "DigitTextBox3" Then
                    DigitTextBox3.Value = pluCd.ToString()
                End If
                If Me.ActiveControl.Name = "DigitTextBox12" Then
                    DigitTextBox12.Value = pluCd.ToString()
                End If
            End If
        End If

    End Sub
End Class
