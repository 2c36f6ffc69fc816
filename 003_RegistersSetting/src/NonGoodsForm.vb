''' <summary>
''' Keeps stock quantities for order goods up to date through commands sent to a helper layer, and
''' shows them in a combo box, a list box and a text box. On load, and after each successful change,
''' Button3_Click clears the controls, fetches the goods list and then the stock list, links each
''' stock row to its goods entry by code, and redraws both lists. If either fetch fails, the form
''' closes. List box rows are added in stockInfo order, so ListBox1.SelectedIndex is also an index
''' into stockInfo, and ComboBox1 indexes match goodsInfo in the same way. Button1 (or Enter in the
''' text box) sends a quantity update or a new entry, Button2 sends a delete, and both use the
''' arrays from the last refresh.
''' </summary>
Public Class NonGoodsForm

    Private Structure goodsInfoStructure
        Dim goodsCode As Integer '商品コード
        Dim goodsName As String '商品名
    End Structure

    Private Structure stockInfoStructure
        Dim goodsCode As Integer '商品コード
        Dim quantity As Integer '在庫数
        Dim goodsInfoIndex As Integer
    End Structure
    ''' <summary>
    ''' Filled by GetGoodsInfo. Its positions match the ComboBox1 items one to one.
    ''' </summary>
    Private goodsInfo() As goodsInfoStructure = Nothing
    ''' <summary>
    ''' Rebuilt by GetStock. Only Button3_Click sets goodsInfoIndex after both fetches, and PutStock
    ''' treats a negative goodsInfoIndex as a delete request.
    ''' </summary>
    Private stockInfo() As stockInfoStructure = Nothing

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Loads data the same way the refresh button does, so a failed fetch closes the form as
        ' soon as it loads.
        Button3_Click(Me, New System.EventArgs)
    End Sub

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Hides Form.Show so that a form that is already open is brought to the front and restored
    ''' from minimized. Any exception is swallowed.
    ''' </summary>
    Public Overloads Sub Show()
        Try
            MyBase.Show()
            If ActiveForm Is Nothing OrElse ActiveForm.Equals(Me) = False Then
                Me.Activate() ' アクティブ化
                If Me.WindowState = FormWindowState.Minimized Then
                    Me.WindowState = FormWindowState.Normal ' 最小化されている時の処理
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 on success and 1 otherwise. The return variable is preset to 1, so every early
    ''' return and every caught exception report failure.
    ''' </summary>
    Private Function GetGoodsInfo() As Integer
        GetGoodsInfo = 1
        Try
            Dim cmd As String = "GET_ORDERGOODSINFO"
            Dim recvDoc As String = Nothing
            CMD_GET_ORDERGOODSINFO2(cmd.Split(vbTab), recvDoc)
            If recvDoc Is Nothing OrElse recvDoc = "" Then
                Return GetGoodsInfo
            Else
                ' The reply is split into LF lines: first "OK", then one tab-separated record per
                ' line, with the code first and the name second.
                Dim recvLines() As String = recvDoc.Replace(vbCrLf, vbLf).Split(vbLf)
                If (recvLines.Length <= 1 OrElse recvLines(0) <> "OK") Then
                    Return GetGoodsInfo
                Else
                    ' A second line of exactly "0" means there are no records, and the array is
                    ' left as it was.
                    If recvLines(1) <> "0" Then
                        ReDim goodsInfo(recvLines.Length - 2)
                        For ii As Integer = 0 To recvLines.Length - 2
                            Dim cell() As String = recvLines(ii + 1).Split(vbTab)
                            ' The code text is converted to Integer implicitly. A non-numeric code
                            ' throws, the exception is caught, and the function returns 1.
                            goodsInfo(ii).goodsCode = cell(0)
                            goodsInfo(ii).goodsName = cell(1).ToString
                        Next
                    End If
                    GetGoodsInfo = 0
                    Return GetGoodsInfo
                End If
            End If
        Catch ex As Exception
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Uses the same reply layout as GetGoodsInfo, with code and quantity in each record. There is
    ''' no Catch here, so a conversion error reaches the caller.
    ''' </summary>
    Private Function GetStock() As Integer
        GetStock = 1
        Try
            Dim cmd As String = "GET_ORDERGOODSSTOCK"
            Dim recvDoc As String = Nothing
            CMD_GET_ORDERGOODSSTOCK(cmd.Split(vbTab), recvDoc)
            If recvDoc Is Nothing OrElse recvDoc = "" Then
                Return GetStock
            Else
                Dim recvLines() As String = recvDoc.Replace(vbCrLf, vbLf).Split(vbLf)
                If (recvLines.Length <= 1 OrElse recvLines(0) <> "OK") Then
                    Return GetStock
                Else
                    ' Cleared first, so a "0" reply leaves no stock rows from the previous fetch.
                    stockInfo = Nothing
                    If recvLines(1) <> "0" Then
                        ReDim stockInfo(recvLines.Length - 2)
                        For ii As Integer = 0 To recvLines.Length - 2
                            Dim cell() As String = recvLines(ii + 1).Split(vbTab)
                            stockInfo(ii).goodsCode = CInt(cell(0))
                            stockInfo(ii).quantity = CInt(cell(1))
                        Next
                    End If
                    GetStock = 0
                    Return GetStock
                End If
            End If
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 only when the reply is exactly "OK"; any other reply leaves 1.
    ''' </summary>
    Private Function PutStock(ByVal stock As stockInfoStructure) As Integer
        PutStock = 1

        Try
            Dim cmd As String
            If stock.goodsInfoIndex >= 0 Then
                ' After the tab split the command has two parts, and the second holds the code and
                ' quantity joined by CRLF. For example, code 42 and quantity 7 give "42", CRLF,
                ' "7".
                cmd = "PUT_ORDERGOODSSTOCK" & vbTab & stock.goodsCode & vbCrLf & stock.quantity
            Else
                ' Reached only when goodsInfoIndex is negative, and only Button2_Click sets that.
                cmd = "DELETE_ORDERGOODSSTOCK" & vbTab & stock.goodsCode
            End If
            Dim recvDoc As String = Nothing
            CMD_GET_USEDTABLE(cmd.Split(vbTab), recvDoc)
            If Not recvDoc Is Nothing AndAlso recvDoc = "OK" Then
                PutStock = 0
            End If
        Finally
        End Try
    End Function

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ComboBox1.Text = ""
        ComboBox1.Items.Clear()
        TextBox1.Clear()
        ListBox1.Items.Clear()
        ' Because of AndAlso, the stock list is fetched only after the goods list has succeeded.
        If GetGoodsInfo() = 0 AndAlso GetStock() = 0 Then
            Dim ii, jj, kk As Integer
            If Not goodsInfo Is Nothing AndAlso goodsInfo.Length > 0 Then
                For ii = 0 To goodsInfo.Length - 1
                    ' Pads the code to ten digits and adds a space. For example, code 42 with name
                    ' X gives "0000000042 X".
                    ComboBox1.Items.Add(goodsInfo(ii).goodsCode.ToString("0000000000 ") & goodsInfo(ii).goodsName)
                Next
            End If
            If Not stockInfo Is Nothing AndAlso stockInfo.Length > 0 Then
                For jj = 0 To stockInfo.Length - 1
                    If Not goodsInfo Is Nothing AndAlso goodsInfo.Length > 0 Then
                        For kk = 0 To goodsInfo.Length - 1
                            ' Links stock to goods by code. Without a match, goodsInfoIndex keeps
                            ' its current value, which is 0 for freshly parsed rows.
                            If stockInfo(jj).goodsCode = goodsInfo(kk).goodsCode Then
                                stockInfo(jj).goodsInfoIndex = kk
                                Exit For
                            End If
                        Next
                    End If
                    ' Row layout for code 42 and quantity 7: " 0000000042 | ", then the name
                    ' through MyString.PadLeft with 18, then " | ", then "     7" in six
                    ' characters.
                    ListBox1.Items.Add(stockInfo(jj).goodsCode.ToString(" 0000000000 | ") & _
                            MyString.PadLeft(goodsInfo(stockInfo(jj).goodsInfoIndex).goodsName, 18) & " | " & _
                            stockInfo(jj).quantity.ToString("0").PadLeft(6))
                Next
            End If
        Else
            Me.Close()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A list selection takes priority over the combo box. A selected stock row is updated;
        ' otherwise a new entry is made for the chosen goods.
        Dim stockInfoIndex As Integer = ListBox1.SelectedIndex
        Dim goodsInfoIndex As Integer = ComboBox1.SelectedIndex
        Dim quantity As Integer = 0
        ' The Finally writes the parsed value, or 0 if parsing failed, back to
        ' the box, and a failed parse ends this handler.
        Try
            quantity = CInt(TextBox1.Text)
        Catch ex As Exception
            Exit Sub
        Finally
            TextBox1.Text = quantity.ToString
        End Try

        If stockInfoIndex >= 0 Then
            If CInt(TextBox1.Text) >= 0 Then
                ' Subtracts the entered number from the cached quantity, so stock 10 with entry 3
                ' sends 7. The array changes before sending and is replaced only on the next
                ' refresh.
                stockInfo(stockInfoIndex).quantity = stockInfo(stockInfoIndex).quantity - quantity
                If PutStock(stockInfo(stockInfoIndex)) = 0 Then
                    TextBox1.Clear()
                    Button3_Click(Me, New System.EventArgs)
                End If
            End If
        ElseIf goodsInfoIndex >= 0 AndAlso quantity >= 0 Then
            ' A new structure has goodsInfoIndex 0, so PutStock sends the PUT command, not a
            ' delete.
            Dim newStockInfo As stockInfoStructure
            newStockInfo.goodsCode = goodsInfo(goodsInfoIndex).goodsCode
            newStockInfo.quantity = quantity
            If PutStock(newStockInfo) = 0 Then
                TextBox1.Clear()
                Button3_Click(Me, New System.EventArgs)
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim index As Integer = ListBox1.SelectedIndex
        If index >= 0 Then
            Dim stock As stockInfoStructure
            ' The code comes from the selected stock row. Index -1 makes PutStock send
            ' the delete command.
            stock.goodsCode = stockInfo(index).goodsCode
            stock.quantity = 0
            stock.goodsInfoIndex = -1
            If PutStock(stock) = 0 Then
                Button3_Click(Me, New System.EventArgs)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected stock row into the edit controls: its linked goods entry goes into
    ''' ComboBox1.Text and its current quantity into TextBox1.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim stockInfoIndex As Integer = ListBox1.SelectedIndex
        If stockInfoIndex >= 0 Then
            For ii As Integer = 0 To goodsInfo.Length - 1
                ComboBox1.Text = ComboBox1.Items(stockInfo(stockInfoIndex).goodsInfoIndex).ToString
                TextBox1.Text = stockInfo(stockInfoIndex).quantity.ToString
                TextBox1.Focus()
            Next
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' The list selection is cleared first. A goods item with no stock row then leaves no row
        ' selected, and Button1 takes the new-entry branch.
        ListBox1.SelectedIndex = -1
        Dim goodsInfoIndex As Integer = ComboBox1.SelectedIndex
        If goodsInfoIndex >= 0 AndAlso Not stockInfo Is Nothing Then
            For ii As Integer = 0 To stockInfo.Length - 1
                If goodsInfoIndex = stockInfo(ii).goodsInfoIndex Then
                    ' Setting the list selection runs ListBox1_SelectedIndexChanged, which writes
                    ' the stock quantity into TextBox1. The next line then replaces it with "0",
                    ' so Button1 subtracts nothing until a number is typed.
                    ListBox1.SelectedIndex = ii
                    TextBox1.Text = "0"
                    TextBox1.Focus()
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Digits and backspace leave this handler and reach the text box. Every other key is marked
    ''' handled and swallowed, and Enter also submits through Button1_Click.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> vbBack Then
            ' 処理の継続
        ElseIf e.KeyChar = ControlChars.Cr OrElse e.KeyChar = ChrW(27) Then
            ' 処理を継続
        Else
            ' 何もしない
            Exit Sub
        End If

        e.Handled = True
        If e.KeyChar = ControlChars.Cr Then
            Button1_Click(Me, New System.EventArgs)
        End If
    End Sub
End Class
