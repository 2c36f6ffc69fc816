' Shows the change-price records as a modal list and returns the code the user picks. ShowForm
' fills the default form instance from DB.GetChangePriceList, records each row's numeric code in
' listIndex in list order, then shows the dialog. The shared okFlag and code carry the choice back
' after the dialog closes. Enter, double-click, F1 or the add label confirm through AddGoods, and
' typed digits jump to a row by its code.
Imports Utility
Public Class SelectChangePriceCodeForm
    Private Shared okFlag As Integer = 0
    Private Shared code As Double = 0
    Private Shared listIndex() As Double = Nothing
    Public Shared Function ShowForm(ByVal owner As Form, ByRef code As Double) As Integer

        Dim sts As Integer = 1
        ' Reset on every call, because the shared flag would otherwise keep a confirmation from an
        ' earlier showing.
        okFlag = 0
        SelectChangePriceCodeForm.code = code


        With SelectChangePriceCodeForm
            .ListBox1.Items.Clear()
            .ListBox1.SelectionMode = SelectionMode.One
            ' The default instance is reused, so the list and the code table are emptied before
            ' they are refilled.
            listIndex = Nothing

            Dim changePriceList() As DataRow = Nothing
            Dim changePriceState() As Integer = Nothing

            If DB.GetChangePriceList(changePriceList, changePriceState) = 0 Then
                ' Rows are shown only when the state array pairs one-to-one with the rows.
                ' Otherwise the list stays empty and AddGoods finds no selection.
                If changePriceList IsNot Nothing AndAlso changePriceList.Length > 0 AndAlso changePriceState IsNot Nothing AndAlso changePriceState.Length = changePriceList.Length Then
                    ReDim listIndex(changePriceList.Length - 1)

                    For i As Integer = 0 To changePriceList.Length - 1
                        Dim aActionDateStr As String = ""
                        If changePriceList(i)("ActionDay") IsNot DBNull.Value Then
                            aActionDateStr = "|" + CDate(changePriceList(i)("ActionDay")).ToString("yyyy/MM/dd(ddd) HH:mm実施済")
                        End If
                        ' The state number is appended to every row, after the action date when
                        ' one exists.
                        aActionDateStr = aActionDateStr + "|" + CStr(changePriceState(i))
                        ' The code is right-aligned in the first ten characters so that AddGoods
                        ' can read it back by position. For example, code 25 becomes eight spaces
                        ' followed by 25.
                        .ListBox1.Items.Add(changePriceList(i)("ChangePriceCode").ToString.PadLeft(10) + "|" + MyString.PadRight(changePriceList(i)("Caption").ToString, 30) + "|" + CDate(changePriceList(i)("StartPeriod")).ToString("変更開始予定日：yyyy/MM/dd(ddd) HH:mm") + aActionDateStr)
                        ' listIndex(i) mirrors list row i and feeds the digit lookup in
                        ' ListBox1_KeyPress.
                        Double.TryParse(changePriceList(i)("ChangePriceCode").ToString, listIndex(i))
                    Next
                    If .ListBox1.Items.Count > 0 Then
                        .ListBox1.SelectedIndex = 0
                    End If
                End If
            End If
            .ListBox1.Select()
            .ListBox1.Focus()
            .ShowDialog(owner)


        End With
        ' On cancel, the ByRef code keeps the caller's value and 1 is returned.
        If okFlag = 1 Then
            code = SelectChangePriceCodeForm.code
            sts = 0
        End If
        Return sts
    End Function
    Protected Overrides Sub F1Button_Click()
        Call AddGoods()
    End Sub
    Protected Overrides Sub F12Button_Click()
        Me.Close()
    End Sub
    Protected Overrides Sub EscapeKeyPress()
        Me.Close()
    End Sub
    Private Sub AddButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddButtonLabel.Click
        Call AddGoods()
    End Sub
    Private Sub CloseButtonLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Me.Close()
    End Sub

    Private Sub AddGoods()
        With Me.ListBox1
            If .SelectedIndex >= 0 Then
                ' Reads back the padded prefix. Leading spaces are accepted by the parse, so "
                ' 25" yields 25.
                Double.TryParse(.SelectedItem.ToString.Substring(0, 10), code)
                okFlag = 1
                Me.Close()
            End If
        End With
    End Sub

    Private listKey As String = Nothing

    Private sw As Stopwatch = Stopwatch.StartNew()
    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        If e.KeyChar = vbCr Then
            If shiftFlag = False Then
                Call AddGoods()
            End If
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            Me.Close()
        ElseIf e.KeyChar < "0"c OrElse "9"c < e.KeyChar Then
            listKey = ""
        Else
            ' A digit typed within two seconds of the previous one extends the key. For example, 1
            ' then 2 in quick succession selects the row with code 12, while a 2 typed later
            ' starts over at code 2.
            If sw.ElapsedMilliseconds < 2000 Then
                listKey += e.KeyChar
            Else
                listKey = e.KeyChar
            End If
            Dim aInt As Integer = -1
            ' An unmatched positive value keeps both the key and the current selection. Zero or
            ' text too large for an Integer clears the key.
            If Integer.TryParse(listKey, aInt) AndAlso aInt > 0 AndAlso listIndex IsNot Nothing AndAlso listIndex.Length > 0 Then
                For i As Integer = 0 To listIndex.Length - 1
                    If listIndex(i) = aInt Then
                        ListBox1.SelectedIndex = i
                        Exit For
                    End If
                Next
            Else
                listKey = ""
            End If
            ' Restarting after each digit makes the two-second window count from the latest
            ' keystroke.
            sw.Reset()
            sw.Start()

        End If
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Call AddGoods()
    End Sub
    Private Sub ListBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Enter
        ' Reset stops the stopwatch at zero elapsed time, so the first digit typed after focus
        ' changes is appended to the emptied key.
        sw.Reset()
        listKey = ""
    End Sub
    Private Sub ListBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Leave
        sw.Reset()
        listKey = ""
    End Sub
End Class
