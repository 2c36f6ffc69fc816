' Shows a modal list of register service codes of one type, lets the user pick one, and turns that
' pick into gift counts or printed text for the caller. The shared ShowForm drives the flow. It
' resets the shared state and fills the default form instance's list from the rows returned by
' DB.GetRegisterServiceList. It then blocks in ShowDialog, and afterwards reads okFlag, which the
' confirm handlers set before closing. Shared fields carry the rows, the parsed codes and the
' outcome between the shared function and the instance event handlers, so each call overwrites the
' state left by the previous one. Typing digits in the list jumps to the row whose code matches.
Partial Public Class SelectRegisterServiceCode2Form
    Inherits BaseSmallForm1

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Set to 1 by AddGoods when the user confirms a selection. It is reset to 0 at the start of
    ''' each ShowForm call, and ShowForm reads it after ShowDialog returns.
    ''' </summary>
    Private Shared okFlag As Integer = 0
    ''' <summary>
    ''' The type passed to ShowForm. The SelectedIndexChanged handler reads it to decide whether
    ''' TextBox2 shows a preview.
    ''' </summary>
    Private Shared serviceType As Integer = 0
    ''' <summary>
    ''' Rows are kept in list order, so ListBox1 index i always refers to dr1(i). Both ShowForm and
    ''' SelectedIndexChanged depend on that alignment.
    ''' </summary>
    Private Shared dr1 As DataRow() = Nothing
    ''' <summary>
    ''' Holds each row's ServiceCode as a number, at the same index as dr1, for the digit-jump
    ''' search. A code that fails to parse stays 0, which the search never matches because it
    ''' accepts only positive keys.
    ''' </summary>
    Private Shared listIndex As Double() = Nothing

    ''''' <summary>
    ''''' ListBox1の内容を消去する
    ''''' </summary>
    ''''' <remarks></remarks>
    Private Sub SetListBox1ItemsClear()
        ' Each Set helper below follows this pattern: when called off the control's thread, it
        ' re-invokes itself on the UI thread through Invoke; otherwise it changes the control
        ' directly.
        If Me.ListBox1.InvokeRequired Then
            Me.ListBox1.Invoke(New MethodInvoker(AddressOf SetListBox1ItemsClear))
        Else
            Me.ListBox1.Items.Clear()
        End If
    End Sub

    ''''' <summary>
    ''''' ListBox1のSelectionModeを設定する
    ''''' </summary>
    ''''' <param name="mode">設定するSelectionMode</param>
    ''''' <remarks></remarks>
    Private Sub SetListBox1SelectionMode(ByVal mode As SelectionMode)
        If Me.ListBox1.InvokeRequired Then
            Me.ListBox1.Invoke(New SetListBox1SelectionModeInvoker(AddressOf SetListBox1SelectionMode), mode)
        Else
            Me.ListBox1.SelectionMode = mode
        End If
    End Sub

    ''' <summary>
    ''' The signature matches SetListBox1SelectionMode so Invoke can pass the mode argument through.
    ''' </summary>
    Private Delegate Sub SetListBox1SelectionModeInvoker(ByVal mode As SelectionMode)

    ''''' <summary>
    ''''' ListBox1にItemsを追加設定する
    ''''' </summary>
    ''''' <param name="text">追加するitems</param>
    ''''' <remarks></remarks>
    Private Sub SetListBox1ItemsAdd(ByVal text As String)
        If Me.ListBox1.InvokeRequired Then
            Me.ListBox1.Invoke(New SetListBox1ItemsAddInvoker(AddressOf SetListBox1ItemsAdd), text)
        Else
            Me.ListBox1.Items.Add(text)
        End If
    End Sub

    Private Delegate Sub SetListBox1ItemsAddInvoker(ByVal text As String)

    ''' <summary>
    ''' Digits typed so far for the jump-to-code search. It is cleared on a non-digit key, when the
    ''' list gains or loses focus, or when the digits are not a positive number.
    ''' </summary>
    Private listKey As String = Nothing
    ''' <summary>
    ''' Times the gap since the last digit key. A gap of 2000 ms or more starts a new code instead
    ''' of extending listKey.
    ''' </summary>
    Private sw As Stopwatch = Stopwatch.StartNew()

    ''''' <summary>
    ''''' ListBox1のSelectedIndexを設定する
    ''''' </summary>
    ''''' <param name="idx">選択するINDEX</param>
    ''''' <remarks></remarks>
    Private Sub SetListBox1SelectedIndex(ByVal idx As Integer)
        If Me.ListBox1.InvokeRequired Then
            Me.ListBox1.Invoke(New SetListBox1SelectedIndexInvoker(AddressOf SetListBox1SelectedIndex), idx)
        Else
            Me.ListBox1.SelectedIndex = idx
        End If
    End Sub

    Private Delegate Sub SetListBox1SelectedIndexInvoker(ByVal idx As Integer)

    ''''' <summary>
    ''''' ListBox1の選択を行いフォーカスを遷移する
    ''''' </summary>
    ''''' <remarks></remarks>
    Private Sub SetListBox1SelectFocus()
        If Me.ListBox1.InvokeRequired Then
            Me.ListBox1.Invoke(New MethodInvoker(AddressOf SetListBox1SelectFocus))
        Else
            Me.ListBox1.Select()
            Me.ListBox1.Focus()
        End If
    End Sub

    ''''' <summary>
    ''''' TextBox2にテキストを設定する
    ''''' </summary>
    ''''' <param name="text">設定するテキスト</param>
    ''''' <remarks></remarks>
    Private Sub SetTextBox2Text(ByVal text As String)
        If Me.TextBox2.InvokeRequired Then
            Me.TextBox2.Invoke(New SetTextBox2TextInvoker(AddressOf SetTextBox2Text), text)
        Else
            Me.TextBox2.Text = text
        End If
    End Sub

    Private Delegate Sub SetTextBox2TextInvoker(ByVal text As String)

    ''''' <summary>
    ''''' TextBox2の有効状態を設定する
    ''''' </summary>
    ''''' <param name="enabled">設定する有効状態</param>
    ''''' <remarks></remarks>
    Private Sub SetTextBox2Enabled(ByVal enabled As Boolean)
        If Me.TextBox2.InvokeRequired Then
            Me.TextBox2.Invoke(New SetTextBox2EnabledInvoker(AddressOf SetTextBox2Enabled), enabled)
        Else
            Me.TextBox2.Enabled = enabled
        End If
    End Sub

    Private Delegate Sub SetTextBox2EnabledInvoker(ByVal enabled As Boolean)

    ''''' <summary>
    ''''' フォームを表示する
    ''''' </summary>
    ''''' <param name="owner">親フォーム</param>
    ''''' <remarks></remarks>
    Private Sub SetShowDialog(ByVal owner As Form)
        If Me.InvokeRequired Then
            Me.Invoke(New SetShowDialogInvoker(AddressOf SetShowDialog), owner)
        Else
            Me.ShowDialog(owner)
        End If
    End Sub

    Private Delegate Sub SetShowDialogInvoker(ByVal owner As Form)

    ''''' <summary>
    ''''' レジサービスコード選択
    ''''' </summary>
    ''''' <param name="owner">親フォーム</param>
    ''''' <param name="targetAmountExclude">税抜伝票売上金額</param>
    ''''' <returns>選択された場合は0、それ以外は1を返す</returns>
    ''''' <remarks></remarks>
    Public Overloads Shared Function ShowForm(ByVal owner As Form, ByVal type As Integer, ByVal targetAmountExclude As Double, ByVal targetAmountInclude As Double, ByRef giftPresentNum As Integer(), ByRef msg As String(), ByRef logo As Boolean(), ByRef outputString As String()) As Integer
        ' Stays 1, meaning cancelled, unless the user confirmed a selection.
        Dim ret As Integer = 1

        okFlag = 0
        serviceType = type

        ' The same default form instance is reused across calls, so the list and text box are
        ' cleared before each use.
        With My.Forms.SelectRegisterServiceCode2Form
            .SetListBox1ItemsClear()

            .SetListBox1SelectionMode(SelectionMode.One)

            .SetTextBox2Text("")
            ' TextBox2 is enabled only for type 2, where it previews the text that will be output.
            If type = 2 Then
                .SetTextBox2Enabled(True)
            Else
                .SetTextBox2Enabled(False)
            End If

            listIndex = Nothing
            dr1 = Nothing
            ' Rows load only when the call returns 0 and yields rows. Otherwise the dialog opens
            ' with an empty list; AddGoods then cannot confirm, so ret stays 1.
            If DB.GetRegisterServiceList(type, dr1) = 0 Then
                If dr1 IsNot Nothing AndAlso dr1.Length > 0 Then
                    ReDim listIndex(dr1.Length - 1)
                    ' Overwritten for every row. If the column does not parse, TryParse leaves 0,
                    ' which shows all seven days.
                    Dim dayOfWeek As Integer = 127
                    Dim st As String = ""
                    Dim dt1 As DateTime = Nothing
                    Dim dt2 As DateTime = Nothing
                    For i As Integer = 0 To dr1.Length - 1
                        ' DayOfWeek is a bitmask where a set bit hides that day. A null column
                        ' becomes -1, which prints a blank day column.
                        If dr1(i).Item("DayOfWeek") IsNot DBNull.Value Then
                            Integer.TryParse(dr1(i).Item("DayOfWeek").ToString(), dayOfWeek)
                        Else
                            dayOfWeek = -1
                        End If

                        If dr1(i).Item("StartTime") IsNot DBNull.Value Then
                            ' A null time leaves DateTime.MinValue, which the formatting below
                            ' treats as "no time".
                            dt1 = CDate(dr1(i).Item("StartTime"))
                        Else
                            dt1 = Nothing
                        End If

                        If dr1(i).Item("EndTime") IsNot DBNull.Value Then
                            dt2 = CDate(dr1(i).Item("EndTime"))
                        Else
                            dt2 = Nothing
                        End If

                        ' Builds the row suffix: "|", a day column 14 characters wide, "|", the
                        ' start time, "|", the end time.
                        st = "|"
                        If dayOfWeek = -1 Then
                            ' Fourteen spaces fill the space of seven day slots of two spaces
                            ' each.
                            st = st & "              "
                        Else
                            ' A clear bit prints the day character and a set bit prints two
                            ' spaces. For example, 65 (bits 1 and 64) blanks Sunday and Saturday
                            ' and shows 月火水木金.
                            If (dayOfWeek And 1) = 0 Then
                                st = st & "日"
                            Else
                                st = st & "  "
                            End If

                            If (dayOfWeek And 2) = 0 Then
                                st = st & "月"
                            Else
                                st = st & "  "
                            End If

                            If (dayOfWeek And 4) = 0 Then
                                st = st & "火"
                            Else
                                st = st & "  "
                            End If

                            If (dayOfWeek And 8) = 0 Then
                                st = st & "水"
                            Else
                                st = st & "  "
                            End If


                            If (dayOfWeek And 16) = 0 Then
                                st = st & "木"
                            Else
                                st = st & "  "
                            End If

                            If (dayOfWeek And 32) = 0 Then
                                st = st & "金"
                            Else
                                st = st & "  "
                            End If

                            If (dayOfWeek And 64) = 0 Then
                                st = st & "土"
                            Else
                                st = st & "  "
                            End If

                        End If


                        st = st & "|"
                        ' With no start time, five spaces stand in for the width of "HH:mm" so the
                        ' columns stay in place.
                        If dt1 <> DateTime.MinValue Then
                            st = st & dt1.ToString("HH:mm") & "|"
                        Else
                            st = st & "     |"
                        End If

                        If dt2 <> DateTime.MinValue Then
                            st = st & dt2.ToString("HH:mm")
                        Else
                            st = st & "     "
                        End If

                        ' Row text is the ServiceCode right-aligned in 10 characters, the caption
                        ' passed through MyString.PadRight to 30, then the start and end periods
                        ' joined by ～, then the day and time suffix.
                        .SetListBox1ItemsAdd(dr1(i).Item("ServiceCode").ToString.PadLeft(10) & "|" & MyString.PadRight(dr1(i).Item("Caption").ToString(), 30) & "|" & CDate(dr1(i).Item("StartPeriod")).ToString("yyyy/MM/dd(ddd) HH:mm") & "～" & CDate(dr1(i).Item("EndPeriod")).ToString("yyyy/MM/dd(ddd) HH:mm") & st)
                        ' A code that does not parse leaves 0 in listIndex(i), so that row cannot
                        ' be reached by typing digits.
                        Double.TryParse(dr1(i).Item("ServiceCode").ToString(), listIndex(i))
                    Next

                    ' Preselecting row 0 raises SelectedIndexChanged, so for type 2 TextBox2
                    ' already shows the first row's text when the dialog opens.
                    If .ListBox1.Items.Count > 0 Then
                        .SetListBox1SelectedIndex(0)
                    End If
                End If
            End If

            .SetListBox1SelectFocus()
            ' Blocks until the form closes. Only AddGoods sets okFlag before closing.
            .SetShowDialog(owner)

            If okFlag = 1 Then
                If type = 1 Then
                    ' 景品発行枚数タイプの場合
                    Dim idx As Integer = .ListBox1.SelectedIndex
                    ' The index is checked against dr1 because the list and the rows must line up.
                    If idx >= 0 AndAlso dr1 IsNot Nothing AndAlso dr1.Length > 0 AndAlso idx < dr1.Length Then
                        Dim baseAmount As Double = 0.0
                        Dim amountType As Integer = 0
                        Dim taxTreat As Integer = 0
                        Dim targetAmount As Double = 0.0
                        Dim num As Integer = 0
                        ' A null or unparseable BaseAmount, AmountType or TaxTreat falls back to
                        ' 0.
                        If dr1(idx).Item("BaseAmount") IsNot DBNull.Value Then
                            If Double.TryParse(dr1(idx).Item("BaseAmount").ToString(), baseAmount) = False Then
                                baseAmount = 0.0
                            End If
                        End If
                        If dr1(idx).Item("AmountType") IsNot DBNull.Value Then
                            If Integer.TryParse(dr1(idx).Item("AmountType").ToString(), amountType) = False Then
                                amountType = 0
                            End If
                        End If

                        If dr1(idx).Item("TaxTreat") IsNot DBNull.Value Then
                            If Integer.TryParse(dr1(idx).Item("TaxTreat").ToString(), taxTreat) = False Then
                                taxTreat = 0
                            End If
                        End If

                        targetAmount = 0.0
                        ' A TaxTreat of 1 compares the tax-exclusive amount. Any other value,
                        ' including the fallback 0, uses the tax-inclusive amount.
                        If taxTreat = 1 Then
                            targetAmount = targetAmountExclude
                        Else
                            targetAmount = targetAmountInclude
                        End If

                        num = 0


                        ' AmountType 1 is a threshold that gives one gift when target ≥ base. Any
                        ' other value counts per base amount: target 12,500 with base 5,000 gives
                        ' Fix(2.5) = 2, and target 4,999 gives 0.
                        If amountType = 1 Then
                            ' 以上の場合
                            If targetAmount >= baseAmount Then
                                num = 1
                            End If
                        Else
                            ' 毎の場合
                            If targetAmount > 0 AndAlso targetAmount >= baseAmount Then
                                ' A base of zero or less skips the division and grants one gift
                                ' when the target is positive.
                                If baseAmount <= 0 Then
                                    num = 1
                                Else
                                    num = CInt(Fix(targetAmount / baseAmount))
                                End If
                            End If
                        End If

                        ' Only a positive count is recorded. Existing entries in the caller's
                        ' arrays are kept and one slot is appended.
                        If num > 0 Then
                            ' When giftPresentNum is empty, both arrays are recreated with a
                            ' single slot. Otherwise both grow by one, so each message sits at the
                            ' same index as its count.
                            If giftPresentNum Is Nothing OrElse giftPresentNum.Length = 0 Then
                                ReDim giftPresentNum(0)
                                ReDim msg(0)
                            Else
                                ReDim Preserve giftPresentNum(giftPresentNum.Length)
                                ReDim Preserve msg(msg.Length)
                            End If
                            giftPresentNum(giftPresentNum.Length - 1) = num
                            ' The message holds the caption, the set amount with its tax label and
                            ' 以上 or 毎, then the compared amount with its tax label.
                            msg(giftPresentNum.Length - 1) = dr1(idx).Item("Caption").ToString() & vbCrLf & "設定金額：" & baseAmount.ToString("#,0") & "円" & IIf(taxTreat = 1, "（税別）", "（税込）").ToString() & IIf(amountType = 1, "以上", "毎").ToString() & vbCrLf & "対象金額：" & targetAmount.ToString("#,0") & "円" & IIf(taxTreat = 1, "（税別）", "（税込）").ToString() & vbCrLf & vbCrLf
                        End If
                    End If
                ElseIf type = 2 Then
                    ' 文字列発行タイプの場合
                    Dim idx As Integer = .ListBox1.SelectedIndex
                    If idx >= 0 AndAlso dr1 IsNot Nothing AndAlso dr1.Length > 0 AndAlso idx < dr1.Length Then
                        ' Type 2 replaces the caller's logo and outputString arrays with
                        ' single-element arrays instead of appending to them.
                        ReDim logo(0)
                        ReDim outputString(0)
                        If dr1(idx).Item("Logo") IsNot DBNull.Value AndAlso CBool(dr1(idx).Item("Logo")) = True Then
                            logo(logo.Length - 1) = True
                        End If

                        ' logo.Length - 1 is always 0 here, the only slot.
                        outputString(logo.Length - 1) = dr1(idx).Item("OutputString1").ToString() & dr1(idx).Item("OutputString2").ToString() & vbCrLf
                    End If
                End If

                ' Reports confirmation even when the gift count came out 0 or no output was set.
                ret = 0
            End If
        End With

        Return ret

    End Function

    ''' <summary>
    ''' F1 confirms the selection, the same as the select label.
    ''' </summary>
    Protected Overrides Sub F1Button_Click()
        Call AddGoods()
    End Sub

    ''' <summary>
    ''' F12 closes without setting okFlag, so ShowForm returns 1.
    ''' </summary>
    Protected Overrides Sub F12Button_Click()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Escape also closes without confirming.
    ''' </summary>
    Protected Overrides Sub EscapeKeyPress()
        Me.Close()
    End Sub

    ''''' <summary>
    ''''' 選択ボタンラベルをクリック
    ''''' </summary>
    ''''' <param name="sender">イベント生成源</param>
    ''''' <param name="e">イベント引数</param>
    ''''' <remarks></remarks>
    Private Sub AddButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButtonLabel.Click
        Call AddGoods()
    End Sub

    ''''' <summary>
    ''''' 閉じるボタンラベルをクリック
    ''''' </summary>
    ''''' <param name="sender">イベント生成源</param>
    ''''' <param name="e">イベント引数</param>
    ''''' <remarks></remarks>
    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Me.Close()
    End Sub

    Private Sub AddGoods()
        ' With nothing selected the key or click is ignored and the dialog stays open.
        If Me.ListBox1.SelectedIndex >= 0 Then
            okFlag = 1
            Me.Close()
        End If
    End Sub

    ''''' <summary>
    ''''' Enterキーが押されたかを検知する
    ''''' </summary>
    ''''' <param name="sender">イベントを生成したオブジェクト</param>
    ''''' <param name="e">イベント変数</param>
    ''''' <remarks></remarks>
    Private Sub ListBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        ' Enter confirms unless shiftFlag is True.
        If e.KeyChar = Chr(Keys.Enter) Then
            If shiftFlag = False Then
                Call AddGoods()
            End If
        ElseIf e.KeyChar = Chr(Keys.Escape) Then
            Me.Close()
        Else
            ' Any non-digit key discards the partial code.
            If e.KeyChar < "0"c OrElse e.KeyChar > "9"c Then
                listKey = ""
            Else
                ' Digits typed within 2 s of each other are appended. For example, 1 and then 2
                ' within 1.5 s give "12" and jump to the row with code 12, but a 2 typed after 3 s
                ' starts over as "2".
                If sw.ElapsedMilliseconds < 2000 Then
                    listKey &= e.KeyChar
                Else
                    listKey = e.KeyChar
                End If


                Dim idx As Integer = -1
                ' Only a positive number searches, and the first matching row is selected. A lone
                ' "0" or a number too large to parse clears the key. When no row matches, the
                ' selection stays put and the key is kept so the next digit extends it.
                If Integer.TryParse(listKey, idx) AndAlso idx > 0 AndAlso listIndex IsNot Nothing AndAlso listIndex.Length > 0 Then
                    For i As Integer = 0 To listIndex.Length - 1
                        If listIndex(i) = idx Then
                            Call SetListBox1SelectedIndex(i)
                            Exit For
                        End If
                    Next
                Else
                    listKey = ""
                End If

                ' Restarts the timer from this digit.
                sw.Reset()
                sw.Start()
            End If
        End If
    End Sub

    ''''' <summary>
    ''''' ListBoxがダブルクリックされたならば選択を確定する
    ''''' </summary>
    ''''' <param name="sender">イベントを生成したオブジェクト</param>
    ''''' <param name="e">イベント変数</param>
    ''''' <remarks></remarks>
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Call AddGoods()
    End Sub

    Private Sub ListBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Enter
        ' Reset stops the timer and zeroes it, so the next digit counts as within 2 s but is
        ' appended to an empty key, which starts a fresh code.
        sw.Reset()
        listKey = ""
    End Sub

    Private Sub ListBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Leave
        sw.Reset()
        listKey = ""
    End Sub


    ''''' <summary>
    ''''' ListBox1の選択項目が変更された場合に選択項目に対応する値をTextBoxに設定する
    ''''' </summary>
    ''''' <param name="sender">イベントを生成したオブジェクト</param>
    ''''' <param name="e">イベント変数</param>
    ''''' <remarks></remarks>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Type 1 has no preview, so selection changes do nothing.
        If serviceType = 1 Then

        ElseIf serviceType = 2 Then
            Dim index As Integer = Me.ListBox1.SelectedIndex
            If index >= 0 AndAlso dr1 IsNot Nothing AndAlso dr1.Length > 0 AndAlso index < dr1.Length Then
                ' Shows the same text that ShowForm returns in outputString for the selected row.
                Call SetTextBox2Text(dr1(index).Item("OutputString1").ToString() & dr1(index).Item("OutputString2").ToString() & vbCrLf)
            End If
        End If
    End Sub

End Class
