''' <summary>
''' Edits which goods make up one parts item: a single shared instance is filled by ShowForm, shown
''' modally, and its result comes back through the shared okFlag. ShowForm loads the existing
''' composition from DB into ListBox1 as fixed-width text rows, one row per goods item, holding the
''' code, name, price, type label, amount and a type digit. The code and amount inputs, the search,
''' add and remove handlers and the radio buttons all edit those rows in place. OKButton parses
''' every row back into arrays by character offset and saves them in one call, so the row layout
''' built here and the offsets read back must stay in step. The radio buttons pick pack (2) or case
''' (3), and the case option is offered only when partsCaseAmount is above zero.
''' </summary>
Public NotInheritable Class GoodsCombiForm
    Inherits BaseSmallForm2

    ''' <summary>
    ''' The single form is reused for every ShowForm call, so each call must reset every control
    ''' before showing it.
    ''' </summary>
    Private Shared _instance As New GoodsCombiForm

    ''' <summary>
    ''' Set to 1 only by OKButton after the user confirms, even when the save fails; ShowForm clears
    ''' it first and turns it into its return code.
    ''' </summary>
    Private Shared okFlag As Integer = 0

    Private Shared partsSetType As Integer = 0
    ''' <summary>
    ''' This is the key under which OKButton saves the composition.
    ''' </summary>
    Private Shared partsGoodsCode As Double = 0
    Private Shared partsGoodsName As String = Nothing
    ''' <summary>
    ''' A value above zero enables the case radio button, and RadioButton_CheckedChanged copies it
    ''' into the amount box as a fixed amount.
    ''' </summary>
    Private Shared partsCaseAmount As Integer = 0


    Private Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns 0 when the user confirmed registration and 1 when the dialog was closed any other
    ''' way, such as F12 or the close label.
    ''' </summary>
    Public Shared Function ShowForm(ByVal parent As System.Windows.Forms.Form, ByVal partsSetType As Integer, ByVal partsGoodsCode As Double, ByVal partsGoodsName As String, ByVal partsCaseAmount As Integer) As Integer
        Dim ret As Integer = 1

        okFlag = 0

        GoodsCombiForm.partsSetType = partsSetType
        GoodsCombiForm.partsGoodsCode = partsGoodsCode
        GoodsCombiForm.partsGoodsName = partsGoodsName
        GoodsCombiForm.partsCaseAmount = partsCaseAmount


        With _instance

            .DigitTextBox1.Value = partsGoodsCode.ToString
            .TextBox1.Text = partsGoodsName

            ' The constituent code, name and amount inputs start empty, and both radio buttons
            ' start unchecked.
            .DigitTextBox2.Value = Nothing

            .TextBox2.Text = Nothing

            .DigitTextBox3.Value = Nothing

            .RadioButton1.Checked = False
            .RadioButton2.Checked = False


            If partsCaseAmount > 0 Then
                .RadioButton2.Enabled = True
            Else
                .RadioButton2.Enabled = False
            End If

            .ListBox1.Items.Clear()

            Dim setGoodsCodeArray() As Double = Nothing
            Dim setAmountArray() As Integer = Nothing

            ' The list is filled only when the lookup succeeds and both arrays are non-empty and
            ' of equal length; otherwise the list stays empty.
            If DB.GetSetGoodsByPartsGoodsCode(Nothing, partsGoodsCode, setGoodsCodeArray, setAmountArray) = 0 Then
                If Not setGoodsCodeArray Is Nothing AndAlso setGoodsCodeArray.Length > 0 AndAlso Not setAmountArray Is Nothing AndAlso setAmountArray.Length > 0 AndAlso setGoodsCodeArray.Length = setAmountArray.Length Then

                    Dim goodsRow As DataRow = Nothing
                    For i As Integer = 0 To setGoodsCodeArray.Length - 1 Step 1
                        If DB.GetGoodsInfo(setGoodsCodeArray(i).ToString, True, goodsRow) = 0 Then
                            If Not goodsRow Is Nothing Then
                                Dim iSetType As Integer = 0
                                ' A null SetType is treated as 0, the basic type.
                                If Not goodsRow("SetType") Is DBNull.Value Then
                                    Integer.TryParse(goodsRow("SetType").ToString, iSetType)
                                End If
                                Dim strSetType As String = ""
                                Select Case iSetType
                                    Case 0
                                        strSetType = "基　本"
                                    Case 1
                                        strSetType = "組合せ"
                                    Case 2
                                        strSetType = "パック"
                                    Case 3
                                        strSetType = "ケース"
                                End Select
                                ' Row layout is code padded to 15, then "|", the name padded to 30
                                ' by MyString, "|", the price padded to 15, "|", a label that is
                                ' always three full-width characters, "|", the amount padded to
                                ' 15, "  |" and the type digit. The readers take the name at 16,
                                ' the label at 63, the amount at 70 and the type at 88 with
                                ' MyString.SubString, and those offsets assume exactly this
                                ' layout.
                                .ListBox1.Items.Add(setGoodsCodeArray(i).ToString.PadLeft(15) & "|" & MyString.PadRight(goodsRow("GoodsName").ToString, 30) & "|" & ("\" & CDbl(goodsRow("Price")).ToString("#,0")).PadLeft(15) & "|" & strSetType & "|" & setAmountArray(i).ToString.PadLeft(15) & "  |" & iSetType.ToString)
                            End If
                        End If
                    Next i
                End If
            End If

            .DigitTextBox2.Select()
            .DigitTextBox2.Focus()

            ' ShowDialog blocks until the form closes, so okFlag is read only after OKButton or a
            ' close has run.
            .ShowDialog(parent)
        End With


        If okFlag = 1 Then
            ret = 0
        End If

        Return ret
    End Function


#Region "コントロール・フォームイベント"

    ''' <summary>
    ''' F1 registers, F3 searches and F12 closes without setting okFlag; the labels below do the
    ''' same by mouse.
    ''' </summary>
    Protected Overrides Sub F1Button_Click()
        OKButton()
    End Sub

    Protected Overrides Sub F3Button_Click()
        SearchGoods()
    End Sub

    Protected Overrides Sub F12Button_Click()
        Close()
    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Close()
    End Sub

    Private Sub SearchButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchButtonLabel.Click
        SearchGoods()
    End Sub

    Private Sub OKButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButtonLabel.Click
        OKButton()
    End Sub
#End Region


    Private Sub OKButton()

        '===============================================================
        '　登録処理
        '===============================================================
        If MsgBoxForm.ShowBox(Me, "登録", "登録しますか？", "登録", "取消", 0, 0) = 1 Then

            Dim setGoodsCodeArray() As Double = Nothing

            Dim setAmountArray() As Integer = Nothing
            Dim setTypeArray() As Integer = Nothing


            ' With an empty list, all three arrays stay Nothing and are passed to PutGoodsSet2
            ' that way.
            If ListBox1.Items.Count > 0 Then
                ReDim setGoodsCodeArray(ListBox1.Items.Count - 1)
                ReDim setAmountArray(ListBox1.Items.Count - 1)
                ReDim setTypeArray(ListBox1.Items.Count - 1)

                For i As Integer = 0 To ListBox1.Items.Count - 1 Step 1
                    ' The code column is plain digits, so String.Substring works here, while the
                    ' later columns need MyString's offsets.
                    Double.TryParse(ListBox1.Items(i).ToString.Substring(0, 15), setGoodsCodeArray(i))
                    Integer.TryParse(MyString.SubString(ListBox1.Items(i).ToString, 70, 15), setAmountArray(i))
                    Integer.TryParse(MyString.SubString(ListBox1.Items(i).ToString, 88, 1), setTypeArray(i))
                Next i
            End If

            ' The version stamp for the goods master is the current time formatted as
            ' yyyyMMddHHmmss and read as a 14-digit Double. It is written only when the save
            ' succeeds.
            If DB.PutGoodsSet2(Nothing, partsGoodsCode, setGoodsCodeArray, setAmountArray, setTypeArray) = 0 Then
                '----------------------------------------
                'バージョンNo変更（商品マスタ）
                '----------------------------------------
                DB.PutVersion(1, CDbl(Now.ToString("yyyyMMddHHmmss")))

                MsgBoxForm.ShowBox(Me, "登録", "登録完了", "了解", 0, 0)

            Else
                MsgBoxForm.ShowBox(Me, "登録", "登録失敗", "了解", 0, 0)

            End If

            '画面OKフラグの設定
            okFlag = 1

            'ウィンドウを閉じる
            Close()

        End If

    End Sub

    ''' <summary>
    ''' Fills the code and name from the goods search dialog. The inputs are cleared before the
    ''' lookup, so a rejected goods item leaves them empty.
    ''' </summary>
    Private Sub SearchGoods()

        Dim goodsCode As Double = Nothing

        '----------------------------------------
        '商品検索
        '----------------------------------------
        If SearchGoodsForm.ShowForm(Me, goodsCode, -1) = 0 Then

            If goodsCode > 0 Then

                DigitTextBox2.Value = Nothing
                TextBox2.Text = Nothing
                RadioButton1.Checked = False
                RadioButton2.Checked = False
                DigitTextBox3.Value = Nothing

                Dim goodsRow As DataRow = Nothing
                ' The empty Then branch accepts a found row whose SetType is null. The ElseIf
                ' rejects a missing row and any SetType other than "0", so only basic goods can
                ' become constituents.
                If DB.GetGoodsInfo(goodsCode.ToString, IIf(altFlag = True, True, False), goodsRow) = 0 AndAlso Not goodsRow Is Nothing AndAlso goodsRow("SetType") Is DBNull.Value Then
                ElseIf goodsRow Is Nothing OrElse goodsRow("SetType").ToString <> "0" Then
                    Exit Sub
                End If

                DigitTextBox2.Value = goodsCode.ToString
                If Not goodsRow("GoodsName") Is DBNull.Value Then
                    TextBox2.Text = goodsRow("GoodsName").ToString
                End If
                ' Checking the pack button raises RadioButton_CheckedChanged, which blanks and
                ' enables the amount box for input.
                RadioButton1.Checked = True
                RadioButton1.Focus()
                RadioButton1.Select()
                RadioButton1.Enabled = True
                If partsCaseAmount > 0 Then
                    RadioButton2.Enabled = True
                Else
                    RadioButton2.Enabled = False
                End If

            End If

        End If
    End Sub


    Private Sub ButtonLabel5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel5.Click
        AddGoods()
    End Sub

    ''' <summary>
    ''' Checks that the code and the amount are both positive numbers, then inserts or replaces one
    ''' row in ListBox1. Only the selected row's code is compared with the entered code.
    ''' </summary>
    Private Sub AddGoods()

        Dim goodsCode As Double = Nothing
        If Double.TryParse(DigitTextBox2.Value, goodsCode) = True AndAlso goodsCode > 0 Then


            Dim setAmount As Integer = Nothing
            If Integer.TryParse(DigitTextBox3.Value, setAmount) = True AndAlso setAmount > 0 Then

                Dim oldGoodsCode As Double = Nothing
                ' With no selection, oldGoodsCode stays 0 and selectedIndex is -1, so a new row is
                ' inserted at index 0.
                If ListBox1.SelectedIndex >= 0 Then
                    Double.TryParse(ListBox1.SelectedItem.ToString.Substring(0, 15), oldGoodsCode)
                End If

                Dim goodsRow As DataRow = Nothing
                Dim selectedIndex As Integer = ListBox1.SelectedIndex
                If DB.GetGoodsInfo(goodsCode.ToString, True, goodsRow) = 0 Then
                    Dim iSetType As Integer = 0
                    Dim strSetType As String = ""
                    ' RadioButton1 stores a pack (2), RadioButton2 a case (3). With neither checked, a
                    ' base or combination row whose amount is edited keeps its own type and label.
                    If RadioButton1.Checked = True Then
                        iSetType = 2
                        strSetType = "パック"
                    ElseIf RadioButton2.Checked = False AndAlso goodsCode = oldGoodsCode Then
                        Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 88, 1), iSetType)
                        strSetType = MyString.SubString(ListBox1.SelectedItem.ToString, 63, 6)
                    Else
                        iSetType = 3
                        strSetType = "ケース"
                    End If

                    ' A code that differs from the selected row's code inserts a new row after it.
                    ' For example, with index 2 selected and a different code entered, the row
                    ' goes to index 3 and becomes the selection. The same code replaces the
                    ' selected row in place.
                    If goodsCode <> oldGoodsCode Then
                        ListBox1.Items.Insert(selectedIndex + 1, goodsCode.ToString.PadLeft(15) & "|" & MyString.PadRight(goodsRow("GoodsName").ToString, 30) & "|" & ("\" & CDbl(goodsRow("Price")).ToString("#,0")).PadLeft(15) & "|" & strSetType & "|" & setAmount.ToString.PadLeft(15) & "  |" & iSetType.ToString)
                        ListBox1.SelectedIndex = selectedIndex + 1
                    Else
                        ListBox1.Items.RemoveAt(selectedIndex)
                        ListBox1.Items.Insert(selectedIndex, goodsCode.ToString.PadLeft(15) & "|" & MyString.PadRight(goodsRow("GoodsName").ToString, 30) & "|" & ("\" & CDbl(goodsRow("Price")).ToString("#,0")).PadLeft(15) & "|" & strSetType & "|" & setAmount.ToString.PadLeft(15) & "  |" & iSetType.ToString)
                        ListBox1.SelectedIndex = selectedIndex
                    End If
                End If

            Else
                MsgBox("構成入数を適切に入力してください")

            End If

        Else
            MsgBox("構成商品コードを適切に入力してください")
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected row back into the inputs and sets the radio buttons from the type digit
    ''' at offset 88. A selection of -1, which also follows removing the last row, clears the
    ''' inputs.
    ''' </summary>
    Private Sub ListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim selectedIndex As Integer = ListBox1.SelectedIndex
        If selectedIndex < 0 Then
            DigitTextBox2.Value = ""
            TextBox2.Text = ""
            DigitTextBox3.Value = ""

            Exit Sub
        End If

        Dim goodsCode As Double = Nothing
        If Double.TryParse(ListBox1.SelectedItem.ToString.Substring(0, 15), goodsCode) = False Then
            Exit Sub
        End If

        DigitTextBox2.Value = goodsCode.ToString
        ' The name column starts after the 15-character code and its "|", and is trimmed of its
        ' padding.
        TextBox2.Text = MyString.SubString(ListBox1.SelectedItem.ToString, 16, 30).Trim(" "c)
        DigitTextBox3.Enabled = True
        Select Case MyString.SubString(ListBox1.SelectedItem.ToString, 88, 1)
            ' Basic (0) and combination (1) rows show their amount for editing with no radio
            ' checked. Combination rows also lock both radio buttons.
            Case "0"
                RadioButton1.Checked = False
                RadioButton2.Checked = False
                RadioButton1.Enabled = True
                If partsCaseAmount > 0 Then
                    RadioButton2.Enabled = True
                Else
                    RadioButton2.Enabled = False
                End If
                DigitTextBox3.Value = MyString.SubString(ListBox1.SelectedItem.ToString, 70, 15)

                DigitTextBox3.Focus()
                DigitTextBox3.Select()
            Case "1"
                RadioButton1.Checked = False
                RadioButton2.Checked = False
                RadioButton1.Enabled = False
                RadioButton2.Enabled = False
                DigitTextBox3.Value = MyString.SubString(ListBox1.SelectedItem.ToString, 70, 15)

                DigitTextBox3.Focus()
                DigitTextBox3.Select()
            Case "2"
                ' Checking the pack button raises CheckedChanged, which blanks the amount, so the
                ' amount is copied from the row only afterwards.
                RadioButton1.Checked = True
                RadioButton2.Checked = False
                RadioButton1.Enabled = True
                If partsCaseAmount > 0 Then
                    RadioButton2.Enabled = True
                Else
                    RadioButton2.Enabled = False
                End If
                RadioButton1.Focus()
                RadioButton1.Select()
                DigitTextBox3.Value = MyString.SubString(ListBox1.SelectedItem.ToString, 70, 15)
            Case "3"
                RadioButton1.Checked = False
                ' The amount is not copied for case rows because CheckedChanged fills it with
                ' partsCaseAmount and locks the box.
                RadioButton2.Checked = True
                RadioButton1.Enabled = True
                If partsCaseAmount > 0 Then
                    RadioButton2.Enabled = True
                Else
                    RadioButton2.Enabled = False
                End If
                RadioButton2.Focus()
                RadioButton2.Select()
        End Select
    End Sub


    ''' <summary>
    ''' Removes the selected row only when it is a pack or case row, so basic and combination rows
    ''' cannot be deleted here. Selection then moves to the row that took its place, or to the
    ''' previous row when the last one was removed. For example, with 3 rows, removing index 2
    ''' selects 1 and removing index 0 selects the new index 0.
    ''' </summary>
    Private Sub ButtonLabel3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel3.Click

        Dim selectedIndex As Integer = ListBox1.SelectedIndex
        Dim setType As Integer = 0
        If selectedIndex >= 0 Then
            Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 88, 1), setType)
        End If
        If selectedIndex >= 0 Then
            If setType = 2 OrElse setType = 3 Then
                ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)

                If selectedIndex >= ListBox1.Items.Count Then
                    ListBox1.SelectedIndex = selectedIndex - 1
                Else
                    If ListBox1.Items.Count <> 0 Then
                        ListBox1.SelectedIndex = selectedIndex
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub DigitTextBox2_PressPeriodTab() Handles DigitTextBox2.PressTab, DigitTextBox2.PressPeriod
        '商品コード取得
        SearchGoodsInfoFromGoodsCode()
    End Sub

    ''' <summary>
    ''' Resolves the typed code into a constituent goods item after resetting the name, radios and
    ''' amount. Any lookup that fails or is rejected leaves those inputs reset.
    ''' </summary>
    Private Sub SearchGoodsInfoFromGoodsCode()
        '商品コード取得
        TextBox2.Text = Nothing
        RadioButton1.Checked = False
        RadioButton2.Checked = False
        RadioButton1.Enabled = True
        If partsCaseAmount > 0 Then
            RadioButton2.Enabled = True
        Else
            RadioButton2.Enabled = False
        End If
        DigitTextBox3.Value = Nothing

        Dim constituentGoodsCode As Double = Nothing

        '商品
        Dim janCode As String = DigitTextBox2.Value
        If Not janCode Is Nothing AndAlso janCode <> "" AndAlso janCode.Length > 0 Then
            '---------------------------------------------------------------
            'JanCodeの場合
            Dim partsGoodsRow As DataRow = Nothing
            ' Text containing "+" is treated as a JAN code: every "+" is stripped and the rest is
            ' looked up by JAN to get the goods code.
            If janCode.IndexOf("+") >= 0 Then
                janCode = janCode.Replace("+", "")
                If janCode <> "" AndAlso janCode.Length > 0 Then
                    '----------------------------------------
                    'JanCodeデータの有無チェック
                    '----------------------------------------
                    If DB.GetGoodsInfoByJanCode(janCode, IIf(altFlag = True, True, False), partsGoodsRow) = 0 Then
                        If Not partsGoodsRow Is Nothing Then
                            Double.TryParse(partsGoodsRow("GoodsCode").ToString, constituentGoodsCode)
                        End If
                    End If
                End If
            Else
                '---------------------------------------------------------------
                'コードの場合
                Double.TryParse(DigitTextBox2.Value, constituentGoodsCode)
            End If
        Else
            '---------------------------------------------------------------
            'コードの場合
            Double.TryParse(DigitTextBox2.Value, constituentGoodsCode)
        End If

        If constituentGoodsCode > 0 Then
            Dim goodsRow As DataRow = Nothing
            ' This uses the same acceptance test as SearchGoods: a null SetType or SetType "0" is
            ' accepted, and anything else exits.
            If DB.GetGoodsInfo(constituentGoodsCode.ToString, IIf(altFlag = True, True, False), goodsRow) = 0 AndAlso Not goodsRow Is Nothing AndAlso goodsRow("SetType") Is DBNull.Value Then
            ElseIf goodsRow Is Nothing OrElse goodsRow("SetType").ToString <> "0" Then
                Exit Sub
            End If

            DigitTextBox2.Value = constituentGoodsCode.ToString
            If Not goodsRow("GoodsName") Is DBNull.Value Then
                TextBox2.Text = goodsRow("GoodsName").ToString
            End If
            ' Checking pack blanks the amount through CheckedChanged, ready for input.
            RadioButton1.Checked = True
            RadioButton1.Focus()
            RadioButton1.Select()
        End If
    End Sub


    Private Sub DigitTextBox2_PressEnter() Handles DigitTextBox2.PressEnter
        InputBox_KeyPress(1)
    End Sub

    Private Sub RadioButton_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress, RadioButton2.KeyPress
        InputBox_KeyPress(2, e)
    End Sub

    Private Sub DigitTextBox3_PressEnter() Handles DigitTextBox3.PressEnter
        InputBox_KeyPress(3)
    End Sub

    ''' <summary>
    ''' 入力項目フォーカス移動処理（Tab、Enter）
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter, Escape and Tab are all marked handled to suppress the beep, but only Enter and
        ' Tab move focus.
        Select Case e.KeyChar
            Case Chr(Keys.Return), Chr(Keys.Escape), Chr(Keys.Tab)
                'OV;Enter

                'ビープ音を消す
                e.Handled = True

                If e.KeyChar = Chr(Keys.Return) OrElse e.KeyChar = Chr(Keys.Tab) Then
                    InputBox_KeyPress(type)
                End If
        End Select
    End Sub

    Private Sub InputBox_KeyPress(ByVal type As Integer)
        If type = 1 Then
            ' With shiftFlag set, Enter in the code box does nothing; otherwise focus moves to the
            ' checked radio button before the lookup runs.
            If shiftFlag = False Then
                'OV;OFF(Enter)
                If RadioButton2.Checked = True Then
                    RadioButton2.Focus()
                    RadioButton2.Select()
                Else
                    RadioButton1.Focus()
                    RadioButton1.Select()
                End If
                SearchGoodsInfoFromGoodsCode()
            End If
        ElseIf type = 2 Then
            'フォーカス移動
            If shiftFlag = False Then
                'OV;OFF(Enter)

                If RadioButton2.Checked = True Then
                    ' A checked case button means the amount is already fixed, so the row is added
                    ' at once instead of moving to the amount box.
                    AddGoods()
                Else
                    DigitTextBox3.Focus()
                    DigitTextBox3.Select()
                End If
            Else
                'OV;SHIFT(Enter)
                DigitTextBox2.Focus()
                DigitTextBox2.Select()
            End If
        ElseIf type = 3 Then
            'フォーカス移動
            If shiftFlag = False Then
                'OV;OFF(Enter)
                AddGoods()
            Else
                'OV;SHIFT(Enter)
                If RadioButton2.Checked = True Then
                    RadioButton2.Focus()
                    RadioButton2.Select()
                Else
                    RadioButton1.Focus()
                    RadioButton1.Select()
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' The handler runs for both buttons on every change, including unchecking. Pack gives a blank,
    ''' editable amount, and case gives partsCaseAmount locked. When partsCaseAmount is not
    ''' positive, case is unchecked again and disabled.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        If RadioButton1.Checked = True Then
            DigitTextBox3.Value = ""
            DigitTextBox3.Enabled = True
        ElseIf RadioButton2.Checked = True Then
            If partsCaseAmount > 0 Then
                DigitTextBox3.Value = partsCaseAmount.ToString
                DigitTextBox3.Enabled = False
            Else
                RadioButton2.Checked = False
                RadioButton2.Enabled = False
            End If
        End If
    End Sub

End Class
