''' <summary>
''' Shows a register's sales totals as an inspection view, or as a settlement for a chosen date when
''' the checkbox is ticked, and prints them on confirmation. ShowForm stores the file path and type
''' in shared fields and creates the form. It then calls SetReceiptSlip(0), which sets up the
''' controls for the type and fills Label1 from the totals DB.SetReceiptSlip returns. Button1 or F5
''' calls SetReceiptSlip(-1), which can settle, open the drawer and print. For the path
''' DB.receiptPath(3), a date change calls it with -2, which refreshes without printing. The shared
''' fields must be set before SetReceiptSlip first reads them.
''' </summary>
Public Class CheckSalesForm

    Public Sub New()
        InitializeComponent()
    End Sub

    ''ファイルパス
    Private Shared filePath As String = Nothing
    '種別 1打刻用 2店長用 3事務所用
    Private Shared type As Integer = 0
    ''' フォームの表示
    ''' <param name="owner">オーナーフォーム</param>
    Public Shared Sub ShowForm(ByVal owner As Form, ByVal filePath As String, ByVal type As Integer)
        ' SetReceiptSlip and the date handler read these shared fields, so they are assigned
        ' before SetReceiptSlip(0) runs below.
        CheckSalesForm.filePath = filePath
        CheckSalesForm.type = type

        Dim _instance As New CheckSalesForm()

        ' The picker is disabled before its value is set so the ValueChanged handler, which checks
        ' Enabled, does not recalculate here; SetReceiptSlip(0) then decides the final state for
        ' the type.
        _instance.DateTimePicker1.Enabled = False
        _instance.DateTimePicker1.Value = Today
        _instance.SetReceiptSlip(0)

        _instance.ShowDialog(owner)

    End Sub

    ''' <summary>
    ''' フォームロード処理
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' チェックボックス変更処理
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Ticking switches the form into settlement mode with an editable date; unticking returns
        ' to inspection with the date locked.
        If CheckBox1.Checked = True Then
            DateTimePicker1.Enabled = True
            Button1.Text = "精 算  F5"
            DateTimePicker1.Select()
        Else
            DateTimePicker1.Visible = False
            DateTimePicker1.Visible = True
            DateTimePicker1.Enabled = False
            Button1.Text = "点 検  F5"
            Button1.Select()
        End If
    End Sub

    Protected Overrides Sub F1Button_Click()
        ' F1 toggles only while the checkbox is enabled, so types 2 and 3, which disable it at
        ' start, can never reach settlement from the keyboard.
        If CheckBox1.Enabled Then CheckBox1.Checked = Not CheckBox1.Checked
    End Sub

    Protected Overrides Sub F5Button_Click()
        ' F5 does nothing while Button1 is disabled, as it is for type 2.
        If Button1.Enabled Then OKButton()
    End Sub

    Protected Overrides Sub F12Button_Click()
        CloseButton()
    End Sub

#Region "コントロールイベント"
    ''' <summary>
    ''' 点検精算ボタン押下処理
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        OKButton()
    End Sub

    ''' <summary>
    ''' 閉じるボタン押下処理
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        CloseButton()
    End Sub

    Private Sub OKButton()
        ' The non-touch time is reset again after the message boxes below return, as CloseButton
        ' also does around Close.
        ScreenControl.SetNonTouchTime(0)
        '値を設定　精算処理
        Dim ret As Integer = SetReceiptSlip(-1)
        If ret <> 0 Then
            ' A result of 2 means the date has already been settled; any other nonzero result
            ' shows the generic retry message, and in both cases the form stays open.
            If ret = 2 Then
                MsgBox("再度実行してください" & vbCrLf & "既に同じ精算日で精算されております")
            Else
                MsgBox("再度実行してください")
            End If
        Else
            Close()
        End If
        ScreenControl.SetNonTouchTime(0)
    End Sub

    Private Sub CloseButton()
        ScreenControl.SetNonTouchTime(0)
        Close()
        ScreenControl.SetNonTouchTime(0)
    End Sub

    ''' <summary>
    ''' 点検精算
    ''' </summary>
    ''flag 0:起動時 -1:画面操作 -2:日時変更時
    ''' <remarks></remarks>
    Private Function SetReceiptSlip(ByVal flag As Integer) As Integer
        Dim ret As Integer = 1
        ' checkout becomes 1 only when the checkbox is ticked; it is passed to the DB call, opens
        ' the cash drawer and is sent to the printer.
        Dim checkout As Integer = 0

        ' The startup view and inspection use today's date; settlement and type 3 take the
        ' picker's date instead.
        Dim addDate As Date = Today

        ' DB.SetReceiptSlip fills these totals through its arguments, since they are read only
        ' after that call.
        Dim sales As Integer = 0
        Dim guestCount As Integer = 0
        Dim copieCount As Integer = 0
        Dim returnSales As Integer = 0
        Dim returnCount As Integer = 0
        Dim collectSales As Integer = 0
        Dim collectCount As Integer = 0
        Dim loanSales As Integer = 0
        Dim loanCount As Integer = 0
        Dim emptyCount As Integer = 0
        Dim emptySales As Integer = 0
        Dim ticketSales As Integer = 0
        Dim ticketCount As Integer = 0
        Dim creditSales As Integer = 0
        Dim creditCount As Integer = 0
        Dim debitSales As Integer = 0
        Dim debitCount As Integer = 0
        Dim giftSales As Integer = 0
        Dim giftCount As Integer = 0
        Dim discountPointSales As Integer = 0
        Dim discountPointCount As Integer = 0
        Dim nonTaxSales As Double = 0
        Dim unitPrice As Double() = Nothing
        Dim quantity As Double() = Nothing
        Dim tax As Double() = Nothing

        ' Flag 0 only sets up controls for the type; the totals are still loaded below but nothing
        ' is settled or printed.
        If flag = 0 Then
            CheckBox1.Checked = False

            If type = 1 Then
                CheckBox1.Enabled = True
                CheckBox1.Visible = True
                CheckBox1.Checked = False
                DateTimePicker1.Enabled = True
                DateTimePicker1.Visible = True
                Button1.Text = "点 検  F5"
                Button1.Enabled = True
                Button1.Visible = True

            ElseIf type = 2 Then
                CheckBox1.Enabled = False
                CheckBox1.Visible = False
                DateTimePicker1.Enabled = False
                DateTimePicker1.Visible = False
                Button1.Enabled = False
                Button1.Visible = False

            ElseIf type = 3 Then
                CheckBox1.Enabled = False
                CheckBox1.Visible = False
                DateTimePicker1.Enabled = True
                DateTimePicker1.Visible = True
                Button1.Text = "印 字  F5"
                Button1.Enabled = True
                Button1.Visible = True

            End If

            Button1.Select()

        Else
            ' A settlement compacts the database file and calls DB.PutOrderSlipChecked before the
            ' totals are read; with flag -2 this also happens if the box is ticked.
            If CheckBox1.Checked = True Then
                checkout = 1
                addDate = DateTimePicker1.Value

                DB.CompactMdb(filePath)

                DB.PutOrderSlipChecked()

            End If

            ' Type 3 uses the picker's date even though checkout stays 0.
            If type = 3 Then
                addDate = DateTimePicker1.Value
            End If

        End If


        ret = DB.SetReceiptSlip(filePath, type, addDate, checkout, _
            sales, guestCount, copieCount, _
            returnSales, returnCount, collectSales, collectCount, loanSales, loanCount, emptyCount, emptySales, ticketSales, ticketCount, creditSales, creditCount, debitSales, debitCount, _
            giftSales, giftCount, discountPointSales, discountPointCount, nonTaxSales, unitPrice, quantity, tax)

        If ret = 0 Then
            ' Cash is sales minus ticket, credit, receivable and gift totals: sales 10,000 with
            ' 2,000 credit and 500 ticket gives 7,500. Cash on hand also subtracts point discounts
            ' and payouts and adds deposits: 7,500 - 300 + 1,000 - 200 = 8,000. The
            ' cash-and-deposit line appears only when Config.GetTorrenia is 1. This same text is
            ' the printed receipt body.
            Label1.Text = "売上              " & MyString.PadLeft(sales.ToString("#,0"), 23) & _
                "" & vbCrLf & " 客数             " & MyString.PadLeft(guestCount.ToString("0"), 23) & _
                "" & vbCrLf & " 点数             " & MyString.PadLeft(copieCount.ToString("0"), 23) & _
                "" & vbCrLf & "" & vbCrLf & " 空瓶             " & MyString.PadLeft(emptyCount.ToString("#,0"), 23) & _
                "" & vbCrLf & " 返品             " & MyString.PadLeft(returnCount.ToString("0組"), 8) & MyString.PadLeft(returnSales.ToString("#,0"), 15) & _
                "" & vbCrLf & "" & vbCrLf & " 現金             " & MyString.PadLeft((sales - ticketSales - creditSales - debitSales - giftSales).ToString("#,0"), 23) & _
                "" & vbCrLf & " クレジットカード " & MyString.PadLeft(creditSales.ToString("#,0"), 23) & _
                "" & vbCrLf & " 売掛             " & MyString.PadLeft(debitSales.ToString("#,0"), 23) & _
                "" & vbCrLf & " ギフト券         " & MyString.PadLeft(ticketSales.ToString("#,0"), 23) & _
                "" & vbCrLf & " 金券             " & MyString.PadLeft(giftSales.ToString("#,0"), 23) & _
                "" & vbCrLf & "" & vbCrLf & " 非課税           " & MyString.PadLeft(nonTaxSales.ToString("#,0"), 23) & _
                "" & vbCrLf & "" & vbCrLf & "入金              " & MyString.PadLeft(collectCount.ToString("0組"), 8) & MyString.PadLeft(collectSales.ToString("#,0"), 15) & _
                "" & vbCrLf & IIf(Config.GetTorrenia = 1, _
                    " 現金＆入金       " & MyString.PadLeft(collectCount.ToString("0組"), 8) & MyString.PadLeft((sales - ticketSales - creditSales - debitSales - giftSales + collectSales).ToString("#,0"), 15) & "" & vbCrLf, "").ToString & _
                "" & "支払              " & MyString.PadLeft(loanCount.ToString("0組"), 8) & MyString.PadLeft(loanSales.ToString("#,0"), 15) & _
                "" & vbCrLf & "" & "ポイント値引      " & MyString.PadLeft(discountPointCount.ToString("0組"), 8) & MyString.PadLeft(discountPointSales.ToString("#,0"), 15) & _
                "" & vbCrLf & "" & vbCrLf & "現金在高          " & MyString.PadLeft((sales - ticketSales - creditSales - debitSales - giftSales - discountPointSales + collectSales - loanSales).ToString("#,0"), 23) & _
                "" & vbCrLf

            ' The close button and the form height follow Label1's new height.
            Button2.Top = Label1.Top + Label1.Height + 3
            Me.Height = Button2.Top + Button1.Height + 48

            If checkout = 1 AndAlso ret = 0 Then

                Dim drawerMessage As String
                Dim drawerResult As Integer

                drawerMessage = Nothing
                drawerResult = OposIF.OpenCashDrawer(drawerMessage)
                ' Drawer results 0 and 1 both count as success; any other value shows the message
                ' OpenCashDrawer returned.
                If drawerResult <> 1 AndAlso drawerResult <> 0 Then
                    MsgBoxForm.ShowBox(Me, "ドロワーエラー", drawerMessage, "了解", 1, 0)
                End If

            End If

            ' Startup (0) and date changes (-2) only refresh the display; printing happens only
            ' for flag -1.
            If flag <> -2 AndAlso flag <> 0 AndAlso ret = 0 Then

                Dim receStr As String

                'transactionヘッダの設定
                Dim transHead As Integer
                Dim journalFlag As Integer

                transHead = 0
                ' The journal setting is read as the string "True"; when set, bit 2 of the
                ' transaction header is turned on.
                If Config.GetJournalUseFlag = "True" Then
                    transHead = transHead Or 2
                End If

                journalFlag = 0

                If checkout = 1 Then
                    journalFlag = 1
                End If

                If type = 3 Then
                    journalFlag = 3
                End If

                receStr = Nothing

                ' Label1's text is printed as the receipt with an identifier such as "12-3" for
                ' store 12, terminal 3; on failure the printer's message is shown.
                If OposIF.WriteSales(transHead, _
                    addDate, _
                    Config.GetStoreNo & "-" & Config.GetTerminalNo, _
                    checkout, _
                    Label1.Text, receStr) <> 0 Then
                    MsgBoxForm.ShowBox(Me, "レシートプリンタエラー", receStr, "了解", 1, 0)
                End If

                ' A print failure is not reported as a failure, so OKButton still closes the form.
                ret = 0

            End If

        Else
            ' When loading fails, the label is blanked and the layout shrinks to fit it.
            Label1.Text = vbCrLf
            Button2.Top = Label1.Top + Label1.Height + 3
            Me.Height = Button2.Top + Button1.Height + 48

        End If

        Return ret
    End Function

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        If DateTimePicker1.Enabled = True Then
            ' Date changes recalculate only for the DB.receiptPath(3) file, and flag -2 keeps them
            ' from printing.
            If filePath = DB.receiptPath(3) Then
                SetReceiptSlip(-2)
            End If
        End If
    End Sub

#End Region
End Class
