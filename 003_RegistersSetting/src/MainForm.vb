''' <summary>
''' オーダー画面: テーブル状態の監視（TableMonitor）と厨房伝票の印字（KitchenPrinter）を動かす。
''' </summary>
Public Class MainForm

    Private Delegate Sub AddOrderInvoker(ByVal order As KitchenPrinter.orderStructure)

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' TableMonitor reads the table number from each label's name after "Table", and uses
        ' colour labels 0 to 5 as its palette.
        Dim tableLabel() As Label = New Label() { _
            Table1, Table2, Table3, Table4, Table5, Table6, Table7, Table8, Table9, Table10, _
            Table11, Table12, Table13, Table14, Table15, Table16, Table17, Table18, Table19, Table20, _
            Table21, Table22, Table23, Table24, Table25, Table26, Table27, Table28}
        Dim colorLabel() As Label = New Label() {ColorLabel0, ColorLabel1, ColorLabel2, ColorLabel3, ColorLabel4, ColorLabel5}
        For Each table As Label In tableLabel
            AddHandler table.MouseUp, AddressOf Table_MouseUp
        Next

        TableMonitor.Start(tableLabel, colorLabel)
        AddHandler KitchenPrinter.Added, AddressOf KitchenPrinter_Added
        KitchenPrinter.Start(True)
    End Sub

    Private Sub MainForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        RemoveHandler KitchenPrinter.Added, AddressOf KitchenPrinter_Added
        TableMonitor.Quit()
        KitchenPrinter.Quit()
    End Sub

    ''' <summary>
    ''' A right click on a table offers its seating and reservation operations.
    ''' </summary>
    Private Sub Table_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            TableMonitor.RightClick(DirectCast(sender, Label), Me)
        End If
    End Sub

    ''' <summary>
    ''' Raised on KitchenPrinter's thread for every slip it fetches, so the row is added on the UI
    ''' thread. List row n is KitchenPrinter.GetOrder(n).
    ''' </summary>
    Private Sub KitchenPrinter_Added(ByVal order As KitchenPrinter.orderStructure)
        If OrderListBox.InvokeRequired Then
            OrderListBox.BeginInvoke(New AddOrderInvoker(AddressOf KitchenPrinter_Added), order)
        Else
            OrderListBox.Items.Add(order.orderSlipCode.ToString("0000000000") & "|" & order.dateTime.ToString("HH:mm") & "|" & _
                                   order.tableNumber.ToString.PadLeft(3) & "番|" & order.total.ToString("#,0").PadLeft(10) & "円|" & _
                                   IIf(order.printOut = 0, "未印字", "印字済").ToString)
        End If
    End Sub

    ''' <summary>
    ''' A double click prints the chosen slip again.
    ''' </summary>
    Private Sub OrderListBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrderListBox.DoubleClick
        If OrderListBox.SelectedIndex >= 0 Then
            Dim order As KitchenPrinter.orderStructure = KitchenPrinter.GetOrder(OrderListBox.SelectedIndex)
            KitchenPrinter.PrintOrder(order)
        End If
    End Sub

End Class
