' Lets the user edit the list of component goods that make up one set product and save it.
' ShowForm is the entry point: it resets the shared state, loads the stored components into
' ListBox1 as fixed-width text rows and opens the single shared form instance modally. The code,
' name and amount inputs feed AddGoods, which inserts or replaces rows. The up, down and delete
' buttons reorder or remove rows, and selecting a row copies it back into the inputs. OKButton
' parses the rows back into code and amount arrays, saves them, updates the version and sets
' okFlag, which ShowForm turns into its return value once the dialog closes.
Option Strict On

Imports Utility

Public NotInheritable Class GoodsSetForm
    Inherits BaseSmallForm2


    'シングルトンパターンの実装
    Private Shared ReadOnly _instance As New GoodsSetForm
    'オリジナルのコンストラクタをプライベート（Friend）にする
    Private Sub New()
        '呪文のように記述
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shared because ShowForm is Shared and reads it after ShowDialog returns; OKButton sets it to
    ''' 1 just before closing.
    ''' </summary>
    Private Shared okFlag As Integer = 0 '1:登録で閉じられた 1以外:キャンセルされた
    ''' <summary>
    ''' AddGoods reads it, where 1 decides between insert and replace; SearchGoods and
    ''' SearchGoodsInfoFromGoodsCode read it, where 3 prefills the amount from CaseAmount.
    ''' </summary>
    Private Shared currentSetType As Integer = 0 '1:アイテム数により切り替え 2:セット分のみ 3:セット分・単品売可
    Private Shared setGoodsCode As Double = 0 '現在登録中のセット商品コード
    Private Shared setGoodsName As String = Nothing

    ''' <summary>
    ''' UI-Format API for form.
    ''' </summary>
    ''' <param name="parent">Parent form</param>
    ''' <returns>Zero is OK, non-zero is Cancel.</returns>
    ''' <remarks></remarks>
    Public Shared Function ShowForm(ByVal parent As Form, ByRef settype As Integer, ByVal setGoodsCode As Double, ByVal setGoodsName As String) As Integer
        ' Stays 1 unless OKButton saved successfully; closing by F12 or the close button leaves
        ' okFlag at 0.
        ShowForm = 1 'キャンセル
        ' Must be cleared here because the shared flag still holds the value from the previous
        ' dialog.
        okFlag = 0 '初期化
        GoodsSetForm.setGoodsCode = setGoodsCode

        '初期値セット
        currentSetType = settype

        With _instance
            ' The header boxes show the set being edited; the component inputs and list below are
            ' cleared because the form instance is reused.
            .DigitTextBox1.Value = setGoodsCode.ToString
            .TextBox1.Text = setGoodsName

            .DigitTextBox2.Value = Nothing
            .TextBox2.Text = Nothing
            .DigitTextBox3.Value = Nothing
            .ListBox1.Items.Clear()

            'パラメータの取得・設定
            Dim setCodes() As Double = Nothing
            Dim amounts() As Integer = Nothing
            ' Components are listed only when the lookup returns 0 and both arrays are non-empty
            ' and of equal length; otherwise the list stays empty, as it does for a set with no
            ' stored parts.
            If (DB.GetPartsGoodsBySetGoodsCode(0, setGoodsCode, setCodes, amounts) = 0) AndAlso (setCodes IsNot Nothing AndAlso setCodes.Length > 0) AndAlso (amounts IsNot Nothing AndAlso amounts.Length > 0) AndAlso setCodes.Length = amounts.Length Then
                'リストに追加
                Dim row As DataRow = Nothing
                For i As Integer = 0 To setCodes.Length - 1
                    ' A component whose goods lookup fails is left out of the list, so it is not
                    ' among the rows OKButton later saves.
                    If DB.GetGoodsInfo(setCodes(i).ToString, True, row) = 0 Then
                        ' Row layout shared with OKButton, AddGoods and
                        ' ListBox_SelectedIndexChanged: code right-aligned in 15 characters, '|',
                        ' name in 30, '|', yen-prefixed price right-aligned in 15, '|', amount
                        ' right-aligned in 15. With a 30-character name column the fields start at
                        ' offsets 0, 16, 47 and 63, which is where the readers slice.
                        .ListBox1.Items.Add(setCodes(i).ToString.PadLeft(15) & "|" & MyString.PadRight(row("GoodsName").ToString, 30) & "|" & ("\" & CDbl(row("Price")).ToString("#,0")).PadLeft(15) & "|" & amounts(i).ToString.PadLeft(15))
                    End If
                Next

                If settype = 1 Then
                    'アイテム数により切り替え
                ElseIf settype = 2 Then
                    'セット分のみ

                ElseIf settype = 3 Then
                    'セット分・単品売可
                End If
            End If

            ' Focus starts on the component code box; ShowDialog blocks until the form closes, so
            ' the okFlag test below sees what OKButton set.
            .DigitTextBox2.Select()
            .DigitTextBox2.Focus()
            .ShowDialog(parent)
        End With

        If okFlag = 1 Then
            ShowForm = 0 'OK
        End If
    End Function

    ''' <summary>
    ''' F1 saves, F3 opens the goods search and F12 closes without saving.
    ''' </summary>
    Protected Overloads Overrides Sub F1Button_Click()
        '登録
        Me.OKButton()
    End Sub

    Protected Overloads Overrides Sub F3Button_Click()
        '商品検索
        Me.SearchGoods()
    End Sub

    Protected Overloads Overrides Sub F12Button_Click()
        Me.Close() '閉じる
    End Sub

    '閉じるボタン
    Private Sub CloseButtonLabel_Click(sender As Object, e As EventArgs) Handles CloseButtonLabel.Click
        Me.Close()
    End Sub

    '商品検索ボタン
    Private Sub SearchButtonLabel_Click(sender As Object, e As EventArgs) Handles SearchButtonLabel.Click
        '商品検索フォームを呼ぶ
        Me.SearchGoods()
    End Sub

    '登録ボタン
    Private Sub OKButtonLabel_Click(sender As Object, e As EventArgs) Handles OKButtonLabel.Click
        Me.OKButton()
    End Sub

    '登録ボタンの処理
    Private Sub OKButton()
        ' Whether the set already exists only changes the confirmation wording; button 1 (register
        ' or yes) proceeds in both cases.
        Dim yes As Boolean = DB.ExistsGoodsSet(0, GoodsSetForm.setGoodsCode)
        If (Not yes AndAlso MsgBoxForm.ShowBox(Me, "登録", "登録しますか？", "登録", "取消", 0, 0) = 1) OrElse (yes AndAlso MsgBoxForm.ShowBox(Me, "登録", "上書きしますか？", "はい", "いいえ", 0, 0) = 1) Then
            Dim codes() As Double = Nothing
            Dim amounts() As Integer = Nothing
            ' With an empty list, codes and amounts stay Nothing and are passed to PutGoodsSet as
            ' they are.
            If Me.ListBox1.Items.Count > 0 Then
                '数量情報が入ってない場合は '1'
                ReDim codes(Me.ListBox1.Items.Count - 1)
                ReDim amounts(Me.ListBox1.Items.Count - 1)
                For i As Integer = 0 To Me.ListBox1.Items.Count - 1
                    ' Code comes from offset 0 and amount from offset 63, matching the row layout;
                    ' a row that fails to parse leaves 0 in its slot.
                    Double.TryParse(Me.ListBox1.Items.Item(i).ToString.Substring(0, 15), codes(i))
                    Integer.TryParse(MyString.SubString(Me.ListBox1.Items.Item(i).ToString(), 63, 15), amounts(i))
                Next
            End If

            ' On success the version is set to the current time as a 14-digit yyyyMMddHHmmss
            ' number, and okFlag is set before Close so ShowForm returns 0. On failure the dialog
            ' stays open with the list intact.
            If DB.PutGoodsSet(0, GoodsSetForm.setGoodsCode, codes, amounts) = 0 Then
                'バージョンアップ
                DB.PutVersion(1, CDbl(Now.ToString("yyyyMMddHHmmss")))
                MsgBoxForm.ShowBox(Me, "登録", "登録完了", "了解", 0, 0)

                'ダイアログを閉じる
                okFlag = 1
                Me.Close()
            Else
                MsgBoxForm.ShowBox(Me, "登録", "登録失敗", "了解", 0, 0)
            End If
        End If
    End Sub

    Private Sub SearchGoods()
        Dim searchCode As Double = 0
        ' Only a positive code from a confirmed search is used; the inputs are cleared before the
        ' lookup, so rejected goods leave them empty.
        If SearchGoodsForm.ShowForm(Me, searchCode, -1) = 0 AndAlso searchCode > 0 Then
            Me.DigitTextBox2.Value = Nothing
            Me.TextBox2.Text = Nothing
            Me.DigitTextBox3.Value = Nothing
            Dim row As DataRow = Nothing

            ' Goods with a DBNull SetType are accepted as they are. Otherwise SetType must be "0",
            ' and for set type 3 CaseAmount must also be positive, or the method returns without
            ' filling the inputs.
            If DB.GetGoodsInfo(searchCode.ToString, CBool(IIf(Me.altFlag, True, False)), row) = 0 AndAlso row IsNot Nothing AndAlso row("SetType") Is DBNull.Value Then
                '何もしない
            ElseIf row("SetType").ToString <> "0" OrElse (currentSetType = 3 AndAlso (row("CaseAmount") Is DBNull.Value OrElse CInt(row("CaseAmount")) <= 0)) Then
                Return
            End If
            Me.DigitTextBox2.Value = searchCode.ToString
            Me.TextBox2.Text = row("GoodsName").ToString
            ' For set type 3 the goods' CaseAmount becomes the default amount; other types leave
            ' the amount to the user.
            If currentSetType = 3 AndAlso (Not row("CaseAmount") Is DBNull.Value) Then
                Me.DigitTextBox3.Value = row("CaseAmount").ToString
            End If
            Me.DigitTextBox3.Select()
            Me.DigitTextBox3.Focus()
        End If
        Return
    End Sub

    '追加ボタン
    Private Sub ButtonLabel5_Click(sender As Object, e As EventArgs) Handles ButtonLabel5.Click
        Me.AddGoods()
    End Sub

    '追加処理
    Private Sub AddGoods()
        Dim code As Double = 0
        ' Both inputs must parse to positive numbers; a failed goods lookup afterwards adds
        ' nothing and shows no message.
        If Double.TryParse(Me.DigitTextBox2.Value, code) AndAlso code > 0 Then
            Dim amount As Integer = 0
            If Integer.TryParse(Me.DigitTextBox3.Value, amount) AndAlso amount > 0 Then
                '現在選択されているコードを取得
                Dim selectCode As Double = 0
                If Me.ListBox1.SelectedIndex >= 0 Then
                    Double.TryParse(Me.ListBox1.SelectedItem.ToString.Substring(0, 15), selectCode)
                End If

                '商品コードから情報を取得
                Dim row As DataRow = Nothing
                ' pos is -1 when nothing is selected, so the insert below then lands at index 0.
                Dim pos As Integer = Me.ListBox1.SelectedIndex
                If DB.GetGoodsInfo(code.ToString, True, row) = 0 Then
                    ' A row is inserted after the selection only when the list is empty, or for
                    ' set type 1 when the code differs from the selected row's code; otherwise the
                    ' selected row, or row 0 when none is selected, is replaced. Example: type 1,
                    ' rows A and B, B selected: entering C inserts at index 2, and entering B
                    ' again rewrites row 1 with the new amount. For type 2 or 3, entering C
                    ' replaces B.
                    If Me.ListBox1.Items.Count <= 0 OrElse (GoodsSetForm.currentSetType = 1 AndAlso code <> selectCode) Then
                        Me.ListBox1.Items.Insert(pos + 1, code.ToString.PadLeft(15) & "|" & MyString.PadRight(row("GoodsName").ToString, 30) & "|" & ("\" & CDbl(row("Price")).ToString("#,0")).PadLeft(15) & "|" & amount.ToString.PadLeft(15))
                        ' Changing the selection fires ListBox_SelectedIndexChanged, which copies
                        ' the new row back into the inputs.
                        Me.ListBox1.SelectedIndex = pos + 1
                    Else
                        '選択を外す
                        If pos <= 0 Then
                            pos = 0
                        End If
                        Me.ListBox1.Items.RemoveAt(pos)
                        Me.ListBox1.Items.Insert(pos, code.ToString.PadLeft(15) & "|" & MyString.PadRight(row("GoodsName").ToString, 30) & "|" & ("\" & CDbl(row("Price")).ToString("#,0")).PadLeft(15) & "|" & amount.ToString.PadLeft(15))
                        Me.ListBox1.SelectedIndex = pos
                    End If
                End If
            Else
                MsgBox("構成入数を適切に入力してください")
            End If
        Else
            MsgBox("構成商品コードを適切に入力してください")
        End If
        Return
    End Sub

    Private Sub ListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Copies the selected row into the inputs by slicing its fixed offsets: code at 0, name at
        ' 16 trimmed of padding, amount at 63. With no selection, for example after the only row
        ' is deleted, the inputs are cleared.
        Dim pos As Integer = Me.ListBox1.SelectedIndex
        If pos >= 0 Then
            Dim code As Double = 0
            If Double.TryParse(Me.ListBox1.SelectedItem.ToString.Substring(0, 15), code) Then
                Me.DigitTextBox2.Value = code.ToString
                Me.TextBox2.Text = MyString.SubString(Me.ListBox1.SelectedItem.ToString, 16, 30).Trim(CType(" ", Char))
                Me.DigitTextBox3.Value = MyString.SubString(Me.ListBox1.SelectedItem.ToString, 63, 15)
                Me.DigitTextBox3.Focus()
                Me.DigitTextBox3.Select()
            End If
        Else
            Me.DigitTextBox2.Value = ""
            Me.TextBox2.Text = ""
            Me.DigitTextBox3.Value = ""
        End If
        Return
    End Sub

    Private Sub ButtonLabel1_Click(sender As Object, e As EventArgs) Handles ButtonLabel4.Click
        Me.UpButtonClick()
    End Sub

    Private Sub UpButtonClick()
        Dim pos1 As Integer = Me.ListBox1.SelectedIndex
        ' With nothing selected (-1) or the top row selected (0), the list is left unchanged.
        If pos1 <= 0 Then
            Return
        End If

        Dim pos2 As Integer = pos1 - 1

        ' Swaps the two items, then moves the selection so the moved row stays selected.
        Dim wk As Object = Me.ListBox1.Items(pos2)
        Me.ListBox1.Items.Item(pos2) = Me.ListBox1.Items.Item(pos1)
        Me.ListBox1.Items.Item(pos1) = wk
        Me.ListBox1.SelectedIndex = pos2
        Return
    End Sub

    Private Sub ButtonLabel2_Click(sender As Object, e As EventArgs) Handles ButtonLabel2.Click
        Me.DownButtonClick()
    End Sub

    Private Sub DownButtonClick()
        Dim pos1 As Integer = Me.ListBox1.SelectedIndex
        ' Does nothing when no row is selected or the selected row is already last.
        If pos1 = -1 OrElse pos1 >= Me.ListBox1.Items.Count - 1 Then
            Return
        End If

        Dim pos2 As Integer = pos1 + 1

        Dim wk As Object = Me.ListBox1.Items(pos2)
        Me.ListBox1.Items.Item(pos2) = Me.ListBox1.Items.Item(pos1)
        Me.ListBox1.Items.Item(pos1) = wk
        Me.ListBox1.SelectedIndex = pos2
        Return
    End Sub

    Private Sub InputBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Shift+Up and Shift+Down move the selected row, as the up and down buttons do.
        If e.Shift AndAlso e.KeyCode = Keys.Up Then
            Me.UpButtonClick()
        ElseIf e.Shift AndAlso e.KeyCode = Keys.Down Then
            Me.DownButtonClick()
        End If
    End Sub

    Private Sub ButtonLabel3_Click(sender As Object, e As EventArgs) Handles ButtonLabel3.Click
        ' After removal the selection moves to the row that took the removed row's place, or to
        ' the previous row when the last row was removed. Removing the only row sets -1, which
        ' clears the inputs.
        Dim sel As Integer = Me.ListBox1.SelectedIndex
        If sel >= 0 Then
            Me.ListBox1.Items.RemoveAt(Me.ListBox1.SelectedIndex)
            If sel >= Me.ListBox1.Items.Count Then
                Me.ListBox1.SelectedIndex = sel - 1
            ElseIf Me.ListBox1.Items.Count <> 0 Then
                Me.ListBox1.SelectedIndex = sel
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tab or period in the code box looks the code up and keeps focus there; Enter also looks it
    ''' up but then moves to the amount box.
    ''' </summary>
    Private Sub DigitTextBox2_PressPeriodTab() Handles DigitTextBox2.PressTab, DigitTextBox2.PressPeriod
        SearchGoodsInfoFromGoodsCode()
    End Sub

    Private Sub SearchGoodsInfoFromGoodsCode()
        '商品名クリア
        Me.TextBox2.Text = Nothing
        Me.DigitTextBox3.Value = Nothing

        '入力された値を検索
        Dim code As Double = 0
        Dim input As String = Me.DigitTextBox2.Value
        ' Input containing '+' is treated as a JAN code: the pluses are stripped and the goods
        ' code comes from the JAN lookup. Any other input is parsed as the goods code itself.
        If input IsNot Nothing AndAlso input <> "" AndAlso input.Length > 0 Then
            Dim row As DataRow = Nothing
            If input.IndexOf("+") >= 0 Then
                input = input.Replace("+", "")
                If input <> "" AndAlso input.Length > 0 Then
                    If DB.GetGoodsInfoByJanCode(input, CBool(IIf(Me.altFlag, True, False)), row) = 0 AndAlso row IsNot Nothing Then
                        '商品情報取得
                        Double.TryParse(row("GoodsCode").ToString, code)
                    End If
                End If
            Else
                Double.TryParse(Me.DigitTextBox2.Value, code)
            End If
        End If

        ' A code of 0 (empty, unparsable or unknown JAN) skips the lookup and leaves the name and
        ' amount cleared.
        If code > 0 Then
            Dim row_ As DataRow = Nothing
            Dim ret As Integer = DB.GetGoodsInfo(code.ToString, CBool(IIf(Me.altFlag, True, False)), row_)
            ' Accepted when SetType is DBNull or "0"; a failed lookup or any other SetType returns
            ' with the name and amount still cleared. Unlike SearchGoods, set type 3 does not
            ' require a positive CaseAmount here.
            If ret = 0 AndAlso row_ IsNot Nothing AndAlso row_("SetType") Is DBNull.Value Then
                '何もしない
            ElseIf ret <> 0 OrElse row_ Is Nothing OrElse row_("SetType").ToString <> "0" Then
                Return
            End If
            ' Replaces the typed value with the stored GoodsCode, so a JAN entry ends up showing
            ' the goods code.
            Me.DigitTextBox2.Value = row_("GoodsCode").ToString
            If Not row_("GoodsName") Is DBNull.Value Then
                Me.TextBox2.Text = row_("GoodsName").ToString
            End If
            If currentSetType = 3 AndAlso (Not row_("CaseAmount") Is DBNull.Value) Then
                Me.DigitTextBox3.Value = row_("CaseAmount").ToString
            End If
            Me.DigitTextBox2.Select()
        End If
    End Sub

    Private Sub DigitTextBox2_PressEnter() Handles DigitTextBox2.PressEnter
        Me.InputBox_KeyPress(1)
    End Sub

    Private Sub DigitTextBox3_PressEnter() Handles DigitTextBox3.PressEnter
        Me.InputBox_KeyPress(2)
    End Sub

    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As KeyPressEventArgs)
        ' Enter, Escape and Tab are marked handled so the text box does not process them; Enter
        ' and Tab then go to the type-based handler, and Escape does nothing more.
        If e.KeyChar = vbCr OrElse e.KeyChar = ChrW(Keys.Escape) OrElse e.KeyChar = vbTab Then
            'Enterキー（CR・LF）・ESC・tabなら、イベントをキャンセルする
            e.Handled = True
            If e.KeyChar = vbCr OrElse e.KeyChar = vbTab Then
                Me.InputBox_KeyPress(type)
            End If
        End If
    End Sub

    Private Sub InputBox_KeyPress(ByVal type As Integer)
        ' Type 1 is the code box: without shiftFlag it looks the code up and moves on to the
        ' amount box. Type 2 is the amount box: without shiftFlag it adds the row, and with
        ' shiftFlag it returns to the code box.
        If type = 1 Then
            If Not Me.shiftFlag Then
                Me.SearchGoodsInfoFromGoodsCode()
                Me.DigitTextBox3.Focus()
                Me.DigitTextBox3.Select()
            End If
        ElseIf type = 2 Then
            If Not Me.shiftFlag Then
                Me.AddGoods()
            Else
                Me.DigitTextBox2.Focus()
                Me.DigitTextBox2.Select()
            End If
        End If
    End Sub
End Class
