''レシートマスタより明細を印刷する
''レシート画面
Public Class EJournalForm
    Inherits BaseSmallForm1

    Private Shared ok As Integer = 0

    ''' <summary>
    ''' Shows the shared default instance of this form as a modal dialog. It fills the store list
    ''' first so that the combo box has its items before it takes focus, and caps the form at the
    ''' owner's size so that scroll bars appear instead. It returns 0 only when ok is 1 after the
    ''' dialog closes, and 1 otherwise.
    ''' </summary>
    Public Shared Function ShowForm(ByVal owner As Form) As Integer
        Dim rtn As Integer = 1

        ' The flag is shared and the form instance is reused, so it is reset before each showing.
        ok = 0

        With My.Forms.EJournalForm
            .SetStore()
            .ComboBox2.Focus()
            .ComboBox2.Select()
            .AutoScroll = True
            .AutoScrollMargin = New System.Drawing.Size(12, 12)
            .MaximumSize = owner.Size
            .Owner = owner
            .StartPosition = FormStartPosition.CenterScreen

            .ShowDialog()
        End With

        If ok = 1 Then
            rtn = 0
        End If

        Return rtn
    End Function

    Private Sub ReprintReceiptForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ''フォームの表示位置をFORMMDIの上部へ
        If Me.Owner IsNot Nothing Then
            Me.Top = Owner.Top
        Else
            Me.Top = 0
        End If
    End Sub

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ScreenControl.SetNonTouchTime(0)

        ' F1, Up and Down return here, so the second idle-timer reset below is skipped for them.
        If e.KeyCode = System.Windows.Forms.Keys.F1 OrElse _
                e.KeyCode = System.Windows.Forms.Keys.Up OrElse _
                e.KeyCode = System.Windows.Forms.Keys.Down Then
            Exit Sub
        End If

        ' The AutoScrollPosition getter reports negative offsets, so 0 minus X gives the current
        ' offset as a positive value. Subtracting 10 scrolls both axes up and left by 10 pixels;
        ' for example, a reported -30 becomes 20.
        If e.KeyCode = System.Windows.Forms.Keys.Prior Then ''PageUp
            Me.AutoScrollPosition = New System.Drawing.Point(0 - Me.AutoScrollPosition.X - 10, 0 - Me.AutoScrollPosition.Y - 10)
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Next Then ''PageDown
            Me.AutoScrollPosition = New System.Drawing.Point(0 - Me.AutoScrollPosition.X + 10, 0 - Me.AutoScrollPosition.Y + 10)
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Escape Then
            ''ESCキー押下
            Me.Close()
        End If

        ScreenControl.SetNonTouchTime(0)

    End Sub

    Protected Overrides Sub F1Button_Click()
        ''OK
        On_OK_Click()
    End Sub

    Protected Overrides Sub F12Button_Click()
        ''終了
        Me.Close()
    End Sub

    Private Sub OKButtonLabel_Click(sender As System.Object, e As System.EventArgs) Handles OKButtonLabel.Click
        ''OK
        On_OK_Click()
    End Sub

    Private Sub CloseButtonLabel_Click(sender As System.Object, e As System.EventArgs) Handles CloseButtonLabel.Click
        ''終了
        Me.Close()
    End Sub

    Private Sub SetStore()
        Dim rtn As Integer
        Dim rows As DataRow() = Nothing

        rtn = DB.GetStoreName(rows)

        If rtn = 0 Then
            ' The combo box is enabled only when there are two or more stores, and then it lists
            ' "共通価格" first, followed by each store name. With zero or one row it stays empty and
            ' disabled. A non-zero return code leaves the items as they were.
            Me.ComboBox2.Items.Clear()
            Me.ComboBox2.Enabled = False
            If rows IsNot Nothing AndAlso rows.Length > 1 Then ''1の場合は共通価格のみ(商品価格は0なので)
                Me.ComboBox2.Enabled = True

                Me.ComboBox2.Items.Add("共通価格")

                For i As Integer = 0 To rows.Length - 1
                    Me.ComboBox2.Items.Add(rows(i)("StoreName"))
                Next
            End If
        End If
    End Sub

    ''コンボボックスより店コードを取得する
    Private Function GetStoreCodeFromComboBox() As Integer
        ' The store names are read again and matched to the combo box text; the first match gives
        ' the code. When nothing matches, the result is 0, as with "共通価格" or an empty text.
        Dim rtn As Integer = 0
        Dim rows As DataRow() = Nothing
        Dim storeName As String

        If DB.GetStoreName(rows) = 0 AndAlso rows IsNot Nothing AndAlso rows.Length > 0 Then
            For i As Integer = 0 To rows.Length - 1
                storeName = rows(i)("StoreName").ToString

                If storeName = Me.ComboBox2.Text Then
                    rtn = CInt(rows(i)("StoreCode"))
                    Exit For
                End If
            Next
        End If

        Return rtn
    End Function

    Private Sub On_OK_Click()
        Dim receiptNoFrom As Double ''レシート番号From
        Dim receiptNoTo As Double   ''レシート番号To
        Dim serchDateFrom As Date   ''検索開始日時
        Dim serchDateTo As Date     ''検索終了日時
        Dim salesTotalFrom As Double   ''売上金額From
        Dim salesTotalTo As Double     ''売上金額To
        Dim rows As DataRow() = Nothing '' レシートマスタ
        Dim rows2 As DataRow()() = Nothing '' レシート商品明細
        Dim rows3 As DataRow() = Nothing '' レシートスリップマスタ

        Dim goodsStrArray As String() = New String() {}
        Dim goodsAmountStrArray As String() = New String() {}
        Dim storeCodeFrom As Integer = 1
        Dim storeCodeTo As Integer = 999
        Dim storeCode As Integer

        Dim slipMode As Integer = 1 ''レシートスリップ
        Dim detailMode As Integer = 2 ''レシート明細
        Dim rtn As Integer

        storeCode = GetStoreCodeFromComboBox()
        ' A code of 0 keeps the full store range of 1 to 999.
        If storeCode > 0 Then
            storeCodeFrom = storeCode
            storeCodeTo = storeCode
        End If

        ''レシート番号
        receiptNoFrom = 1
        ' The default upper bound is the largest Int32, the type of the receipt number column.
        receiptNoTo = Int32.MaxValue
        ' A blank box keeps its default. Text that does not parse makes TryParse store 0, so, for
        ' example, a bad From value searches from 0.
        If Me.DigitTextBox1.Value <> "" Then
            Double.TryParse(Me.DigitTextBox1.Value, receiptNoFrom)
        End If
        If Me.DigitTextBox2.Value <> "" Then
            Double.TryParse(Me.DigitTextBox2.Value, receiptNoTo)
        End If

        ''日付
        serchDateFrom = DateTimePicker.MinimumDateTime
        serchDateTo = DateTimePicker.MaximumDateTime
        ' The date range applies only when the first picker is checked. Both ends are cut down to
        ' the date with no time of day.
        If Me.DateTimePicker1.Checked = True Then ''日付FromTo設定あり
            serchDateFrom = Me.DateTimePicker1.Value.Date
            serchDateTo = Me.DateTimePicker2.Value.Date
        End If

        ''金額
        salesTotalFrom = -4294967296
        ' A blank amount box leaves that end of the range at plus or minus 4294967296.
        salesTotalTo = 4294967296
        If Me.DigitTextBox3.Value <> "" Then
            Double.TryParse(Me.DigitTextBox3.Value, salesTotalFrom)
        End If
        If Me.DigitTextBox4.Value <> "" Then
            Double.TryParse(Me.DigitTextBox4.Value, salesTotalTo)
        End If

        ''' レシートマスターよりレシート情報を取得
        rows = Nothing
        rows2 = Nothing
        rows3 = Nothing

        rtn = DB.GetReceiptSlip2(storeCodeFrom, storeCodeTo, slipMode, detailMode, receiptNoFrom, receiptNoTo, _
                         serchDateFrom, serchDateTo, salesTotalFrom, salesTotalTo, rows, rows2, rows3)

        ''検索情報が取得できた場合印刷
        If rtn = 0 Then
            CalcForm.ShowForm(Me, "処理中", True)

            ' Each receipt adds k+3 lines to goodsStrArray, where k is its item count: a header, k
            ' item lines, "-----" and the sales total. rows2(i) holds the items for rows(i).
            If rows IsNot Nothing AndAlso rows.Length > 0 Then
                Dim itemcount As Integer = 0
                For i As Integer = 0 To rows.Length - 1 ''レシートの数分ループ

                    If rows2(i) IsNot Nothing AndAlso rows2(i).Length > 0 Then
                        '商品が複数ある場合

                        ReDim Preserve goodsStrArray(goodsStrArray.Length + rows2(i).Length + 2) ''''店名などの情報追加用+2（"-----"一行分を加算)''
                        For j As Integer = 0 To rows2(i).Length - 1 ''商品の数分ループ　
                            ' The name is padded right to 16 characters and the amount is padded
                            ' left to 10, giving a 26-character line unless either value is
                            ' longer.
                            goodsStrArray(goodsStrArray.Length - rows2(i).Length - 2 + j) = rows2(i)(j)("GoodsName").ToString.PadRight(16) & rows2(i)(j)("GoodsAmount").ToString.PadLeft(10) ''商品名表示
                        Next

                        itemcount = rows2(i).Length ''商品数を記録

                    Else
                        '商品が複数ない場合
                        ReDim Preserve goodsStrArray(goodsStrArray.Length + 2) ''''店名などの情報追加用''
                        itemcount = 0
                    End If

                    ''カンマフィールドを１ずつ追加する
                    ReDim Preserve goodsAmountStrArray(goodsStrArray.Length)

                    ''Mod Start 2015/04/23 印字内容に店舗コード/レジ/レシートIDを追加
                    goodsStrArray(goodsStrArray.Length - itemcount - 3) = CDate(rows(i)("ReceiptDateTime")).ToString("yyyy/MM/dd(ddd) HH:mm") & "     " & CDbl(rows(i)("ReceiptSlipCode")).ToString("0000000000") & "     " & CInt(rows(i)("StoreCode")).ToString("0000 -") & CInt(rows(i)("RegiCode")).ToString("00")
                    ''Mod End 2015/04/23
                    goodsStrArray(goodsStrArray.Length - 2) = "-----"
                    goodsStrArray(goodsStrArray.Length - 1) = rows(i)("SalesTotal").ToString

                    ''カンマ表示フィールドの最後にカンマをつける
                    goodsAmountStrArray(goodsStrArray.Length - 1) = "-"

                    ' Pumping messages lets the progress form's cancel be pressed. A cancel closes
                    ' it and returns without printing anything.
                    Application.DoEvents()

                    If CalcForm.GetCancelFlag() = True Then
                        CalcForm.CloseForm()
                        Exit Sub
                    End If
                Next

                CalcForm.CloseForm()

                ''Mod Start 2015/04/23 印字内容に店舗コード/レジ/レシートIDを追加
                If (Config.GetOutSaleSlipPrinterType() = "VP880" OrElse Config.GetOutSaleSlipPrinterType() = "1") Then
                    Dim printer2 As New VP880
                    printer2.Start5(goodsStrArray, goodsAmountStrArray, Me)
                Else
                    Dim printer1 As New Printer2
                    printer1.Start5(goodsStrArray, goodsAmountStrArray, Me)
                End If
                ''Mod End 2015/04/23

            Else
                ' When the search finds no receipts, the progress form is closed and nothing is
                ' printed.
                CalcForm.CloseForm()
            End If

        End If

    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, e As System.EventArgs) Handles DateTimePicker1.ValueChanged

        ' The second picker is usable only while the first is checked. Its MinDate follows the
        ' first date, so the end date cannot be set earlier than the start date.
        DateTimePicker2.Enabled = DateTimePicker1.Checked

        If DateTimePicker1.Checked = True Then
            DateTimePicker2.MinDate = DateTimePicker1.Value.Date
        End If
    End Sub

    Private Sub PrintCancel_Click(sender As System.Object, e As System.EventArgs) Handles PrintCancelButtonLabel.Click
        ' Hands this form and the configured slip printer to PrinterSub.PrnCanSub.
        Call PrinterSub.PrnCanSub(Me, Config.GetOutSaleSlipPrinter())
    End Sub

End Class
