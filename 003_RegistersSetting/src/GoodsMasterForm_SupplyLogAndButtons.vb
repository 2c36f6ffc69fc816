' Implements the goods master form's keyboard shortcuts and label buttons for the goods code typed
' in DigitTextBox1: a supplier delivery-history popup, a printed list of customers with special
' prices, in-store PLU creation and duplicate-PLU search, deletion of store prices, and a preview
' of the easy-registration goods list. Form_KeyDown and the label click handlers route into the
' same private routines, so a shortcut and its button behave the same way. Printed output is built
' as an array of text lines and passed to Start4 on VP880 or Printer2, chosen by the configured
' slip printer type. Every routine reads the goods code fresh from DigitTextBox1 and stops when it
' does not parse to a positive number.
Option Strict Off
Option Explicit On
Imports vb = Microsoft.VisualBasic
Imports System.Net.Sockets
Imports System.Threading
Imports System.Runtime.InteropServices

Partial Public Class GoodsMasterForm
    Inherits BaseFButtonForm1

    ''' <summary>
    ''' Arrow keys are ignored entirely, so Up and Down never trigger the shortcuts. Every other
    ''' branch depends on which control has focus, compared by control name, so renaming a control
    ''' in the designer silently disables its shortcut.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode <> Keys.Up AndAlso e.KeyCode <> Keys.Down Then
            ' P on either PLU box starts the full duplicate-PLU scan, the same as clicking
            ' Label27.
            If (Me.ActiveControl.Name = "DigitTextBox3" OrElse Me.ActiveControl.Name = "DigitTextBox12") AndAlso _
                    e.KeyCode = Keys.P Then
                FindMultiPLU()
            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape clears the status bar by writing a single space in black.
                WriteStatusBar(" ", Color.Black, 1)
            ElseIf (Me.ActiveControl.Name = "DigitTextBox1" OrElse Me.ActiveControl.Name = "DigitTextBox1") AndAlso _
                    ((Not e.Shift AndAlso e.KeyCode = Keys.OemQuestion) OrElse e.KeyCode = Keys.Divide) Then
                ' An unshifted slash key or the numpad divide key on the goods code box opens the
                ' supplier history popup.
                SupplyLog(0)
            ElseIf (Me.ActiveControl.Name = "ComboBox2" OrElse _
                    Me.ActiveControl.Name = "ComboBox4" OrElse _
                    Me.ActiveControl.Name = "ComboBox3" OrElse _
                    Me.ActiveControl.Name = "DigitTextBox6" OrElse _
                    Me.ActiveControl.Name = "DigitTextBox13" OrElse _
                    Me.ActiveControl.Name = "DigitTextBox7" OrElse _
                    Me.ActiveControl.Name = "DigitTextBox14" OrElse _
                    Me.ActiveControl.Name = "DigitTextBox2" OrElse _
                    Me.ActiveControl.Name = "DigitTextBox11") AndAlso _
                    e.KeyCode = Keys.T Then
                ' T on any of the price or tax fields prints the customers that have a special
                ' price for this goods code.
                SpecialPricePartner()
            ElseIf Me.ActiveControl.Name = "ComboBox5" Then
                If e.KeyCode = Keys.Back OrElse e.KeyCode = Keys.Delete Then
                    ' Backspace or Delete leaves ComboBox5 with no selection, because the user
                    ' cannot clear a dropdown selection any other way.
                    ComboBox5.SelectedIndex = -1
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a popup beside the goods code box listing deliveries of the current goods, one line
    ''' per delivery with date, supplier, unit, quantity, total and unit cost.
    ''' </summary>
    Private Sub SupplyLog(Optional ByVal monthChange As Integer = 0)
        Dim tanka As Double = 0
        ' A failed parse leaves the value at 0, which the next test rejects, so an empty or
        ' non-numeric code shows nothing.
        Double.TryParse(DigitTextBox1.Value, tanka)
        If tanka <= 0 Then
            Exit Sub
        End If

        Dim printLine As String = Nothing
        Dim textBoxLocation As Point = Me.DigitTextBox1.PointToScreen(Me.DigitTextBox1.ClientRectangle.Location)

        Dim SirenHmb() As Double = Nothing
        Dim SirenName As String = Nothing
        Dim Bara() As Integer = Nothing
        Dim Haisu() As Integer = Nothing
        Dim Genka() As Double = Nothing
        Dim CaseGenka() As Double = Nothing
        Dim HikiatariBi() As Date = Nothing


        ' The configured look-back period is clamped to 1 through 36 months. For example, a
        ' setting of 0 becomes 1 and a setting of 48 becomes 36.
        Dim targetMonth As Integer = Config.GetLogMonth()
        If targetMonth <= 0 Then
            targetMonth = 1
        ElseIf targetMonth > 36 Then
            targetMonth = 36
        End If

        If monthChange <> 0 Then
        End If

        If DB.GetSupplierCostLog3(Config.GetStoreNo(), tanka, targetMonth, _
                                 SirenHmb, Bara, Haisu, Genka, CaseGenka, HikiatariBi) = 0 Then
            ' The rows are used only when every output array is non-empty and the per-row arrays
            ' match Bara in length, because the loop indexes all of them by the same position.
            If SirenHmb IsNot Nothing AndAlso SirenHmb.Length > 0 AndAlso _
               Bara IsNot Nothing AndAlso Bara.Length > 0 AndAlso _
               Haisu IsNot Nothing AndAlso Haisu.Length > 0 AndAlso _
               Genka IsNot Nothing AndAlso Genka.Length > 0 AndAlso _
               CaseGenka IsNot Nothing AndAlso CaseGenka.Length > 0 AndAlso _
               HikiatariBi IsNot Nothing AndAlso HikiatariBi.Length > 0 AndAlso _
               Bara.Length = Haisu.Length AndAlso _
               Bara.Length = Genka.Length AndAlso _
               Bara.Length = CaseGenka.Length AndAlso _
               Bara.Length = HikiatariBi.Length Then

                For i As Integer = 0 To Bara.Length - 1
                    Dim SirenInfoTable As DataRow = Nothing
                    SirenName = Nothing
                    ' Each row looks up its supplier name separately. If that lookup fails, the
                    ' name stays Nothing and only the supplier code is printed.
                    If (DB.GetSupplierInfo(SirenHmb(i), SirenInfoTable) = 0) Then
                        If SirenInfoTable IsNot Nothing Then
                            SirenName = SirenInfoTable("Name").ToString()
                        End If
                    End If

                    ' A positive case count prints the row as a case delivery valued at cases
                    ' times case cost, for example 3 cases at 1,200 giving 3,600. Otherwise the
                    ' row is priced as loose units times unit cost.
                    If Haisu(i) > 0 Then
                        printLine &= HikiatariBi(i).ToString("yyyy/MM/dd") & "|" & MyString.PadRight(SirenHmb(i) & " " & SirenName, 19) & "|ｹｰｽ|" &
                            Haisu(i).ToString("#,0").PadLeft(6) & "|" & (Haisu(i) * CaseGenka(i)).ToString("#,0").PadLeft(10) & "|@" & CaseGenka(i).ToString("#,0").PadLeft(10) & vbCrLf
                    Else
                        printLine &= HikiatariBi(i).ToString("yyyy/MM/dd") & "|" & MyString.PadRight(SirenHmb(i) & " " & SirenName, 19) & "|ﾊﾞﾗ|" &
                            Bara(i).ToString("#,0").PadLeft(6) & "|" & (Bara(i) * Genka(i)).ToString("#,0").PadLeft(10) & "|@" & Genka(i).ToString("#,0").PadLeft(10) & vbCrLf
                    End If

                Next
                ' Removes the trailing line break after the last row so the popup shows no blank
                ' final line.
                printLine = printLine.Substring(0, printLine.LastIndexOf(vbCrLf))
            End If
        End If

        ' The point starts at the box's top-left corner in screen coordinates and is shifted right
        ' by the box width, so the popup opens just to the right of the goods code box. When no
        ' rows were found, printLine is still Nothing and the popup shows only its header.
        textBoxLocation.X += (Me.DigitTextBox1.ClientRectangle.Location.X + Me.DigitTextBox1.Width)
        ChipForm.ShowPopup(Me, "   納入日 |  納入先           |  個数    | 金額                     ", printLine, textBoxLocation, 1)
    End Sub


    ''' <summary>
    ''' Prints the goods header followed by one line for each customer holding a special price for
    ''' the current goods code, or shows a message when there are none.
    ''' </summary>
    Private Sub SpecialPricePartner()
        Dim tanka As Double = 0
        Double.TryParse(DigitTextBox1.Value, tanka)
        If tanka <= 0 Then
            MsgBoxForm.ShowBox(Me, "特単設定の得意先", "商品コードが取得できませんでした", "了解", 1, 0)
            Exit Sub
        End If

        Dim printLine() As String = Nothing
        Dim vpPrinter As VP880
        Dim normalPrinter As Printer2

        Dim list() As DataRow = Nothing
        If (DB.GetCustomerSpecialPricePartnerList(Config.GetStoreNo(), tanka, list) = 0) Then
            If list IsNot Nothing AndAlso list.Length > 0 Then
                Dim customerCode As Double = 0
                For i As Integer = 0 To list.Length - 1
                    ' Rows whose customer code is null, non-numeric or not positive are skipped,
                    ' so they neither print nor create the header.
                    If list(i)("CustomerCode") IsNot DBNull.Value AndAlso _
                            Double.TryParse(list(i)("CustomerCode").ToString(), customerCode) AndAlso _
                            customerCode > 0 Then

                        Dim price As Double = 0
                        If list(i)("Price") IsNot DBNull.Value Then
                            Double.TryParse(list(i)("Price").ToString(), price)
                        End If

                        Dim casePrice As Double = 0
                        If list(i)("CasePrice") IsNot DBNull.Value Then
                            Double.TryParse(list(i)("CasePrice").ToString(), casePrice)
                        End If

                        ' Tax starts at -1 so that a null value falls through to the last label.
                        ' In the printed text, 0 is shown as tax-exempt, 1 as tax added on top,
                        ' and any other value, including -1, as tax included.
                        Dim tax As Integer = -1
                        If list(i)("TaxConfig") IsNot DBNull.Value Then
                            Integer.TryParse(list(i)("TaxConfig").ToString(), tax)
                        End If

                        Dim customerName As String = ""
                        Dim customerInfo As DataRow = Nothing
                        If DB.GetCustomerInfo(Config.GetStoreNo(), customerCode, customerInfo) = 0 Then
                            If customerInfo IsNot Nothing Then
                                customerName = customerInfo("Name").ToString()
                            End If
                        End If

                        ' The first qualifying customer creates the array with three slots: index
                        ' 0 holds the goods header, index 1 is left unset, and the customer goes
                        ' into the last slot, index 2.
                        If printLine Is Nothing OrElse printLine.Length = 0 Then
                            ReDim printLine(0)
                            ReDim printLine(2)

                            Dim goodsInfo As DataRow = Nothing
                            If DB.GetGoodsInfo(tanka.ToString(), True, goodsInfo) = 0 Then
                                If goodsInfo IsNot Nothing Then
                                    Dim price2 As Double = 0
                                    If goodsInfo("Price") IsNot DBNull.Value Then
                                        Double.TryParse(goodsInfo("Price").ToString(), price2)
                                    End If

                                    Dim casePrice2 As Double = 0
                                    Dim caseNum As Integer = 0
                                    If goodsInfo("CaseAmount") IsNot DBNull.Value Then
                                        Integer.TryParse(goodsInfo("CaseAmount").ToString(), caseNum)
                                    End If
                                    ' The goods case price is printed only when the goods has a
                                    ' positive case amount. Otherwise the case column stays blank.
                                    If caseNum > 0 Then
                                        If goodsInfo("CasePrice") IsNot DBNull.Value Then
                                            Double.TryParse(goodsInfo("CasePrice").ToString(), casePrice2)
                                        End If
                                    End If

                                    Dim tax2 As Integer = -1
                                    If goodsInfo("TaxConfig") IsNot DBNull.Value Then
                                        Integer.TryParse(goodsInfo("TaxConfig").ToString(), tax2)
                                    End If

                                    printLine(0) = MyString.PadRight(goodsInfo("GoodsName").ToString() & _
                                                    "(" & tanka & ")", 40) & "  バラ：" & _
                                                    MyString.PadLeft(price2.ToString("#,0"), 15) & "円, ケース：" & _
                                                        MyString.PadLeft(IIf(casePrice2 <> 0, casePrice2.ToString("#,0"), "").ToString(), 15) & "円 " & _
                                                        IIf(tax2 = 0, "(非課税)", IIf(tax2 = 1, "(外税)", "(内税)")).ToString()

                                End If
                            End If

                        Else
                            ' Each later customer grows the array by exactly one slot. Using the
                            ' current length as the new upper bound turns, for example, 3 slots
                            ' into 4, and the customer is written into the last one.
                            ReDim Preserve printLine(printLine.Length)
                        End If

                        ' Zero prices print as blanks rather than 0, so a customer with only a
                        ' case price shows an empty loose-unit column.
                        printLine(printLine.Length - 1) = MyString.PadRight(customerName & _
                                                        "(" & customerCode & ")", 40) & "  バラ：" & _
                                                        MyString.PadLeft(IIf(price <> 0, price.ToString("#,0"), "").ToString(), 15) & "円, ケース：" & _
                                                            MyString.PadLeft(IIf(casePrice <> 0, casePrice.ToString("#,0"), "").ToString(), 15) & "円 " & _
                                                            IIf(tax = 0, "(非課税)", IIf(tax = 1, "(外税)", "(内税)")).ToString()
                    End If

                Next
            End If
        End If

        If printLine IsNot Nothing AndAlso printLine.Length > 0 Then
            ' A printer type of "VP880" or "1" routes the lines to VP880. Any other value uses
            ' Printer2.
            If Config.GetOutSaleSlipPrinterType = "VP880" OrElse Config.GetOutSaleSlipPrinterType = "1" Then
                vpPrinter = New VP880()
                Call vpPrinter.Start4(printLine, Me, 0, Nothing)
            Else
                normalPrinter = New Printer2()
                Call normalPrinter.Start4(printLine, Me, 0, Nothing)
            End If
        Else
            MsgBoxForm.ShowBox(Me, "特単設定の得意先", "ありません", "了解", 1, 0)
        End If

    End Sub


    ''' <summary>
    ''' Entering the store combo box with nothing selected picks the first entry, so later
    ''' store-based actions always have a store to work with.
    ''' </summary>
    Private Sub ComboBox2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.Enter
        If ComboBox2.Enabled AndAlso ComboBox2.Items.Count > 0 AndAlso _
            ComboBox2.SelectedIndex = -1 Then
            ComboBox2.SelectedIndex = 0
        End If
    End Sub


    ''' <summary>
    ''' Emptying the goods name also clears the reading box, which restarts the reading that the
    ''' conversion handler below builds up.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If Len(TextBox1.Text) = 0 Then
            TextBox3.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Appends each converted reading to TextBox3 only when it is entirely single-byte, so other
    ''' readings are dropped rather than mixed in.
    ''' </summary>
    Private Sub clsFurigana_Converted(ByVal sender As Object, ByVal e As IMEComp.ConvertedEventArgs) Handles clsTextBoxFuri.Converted
        If IsNarrow(e.FuriganaString) Then
            TextBox3.Text &= e.FuriganaString
        End If
    End Sub


    ''' <summary>
    ''' Returns True when every character's Asc code lies between 0 and 255. A double-byte character
    ''' in the system code page falls outside that range and makes the result False, and an empty
    ''' string returns True.
    ''' </summary>
    Private Function IsNarrow(ByVal s As String) As Boolean
        Dim result As Boolean = True
        Dim i As Integer
        Dim code As Integer
        For i = 1 To Len(s)
            code = Asc(Mid(s, i, 1))
            If code < 0 Or code > 255 Then
                result = False
                Exit For
            End If
        Next
        Return result
    End Function


    ''' <summary>
    ''' Changing either rate-related combo box recomputes the displayed rate through WriteRate.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        WriteRate()
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        WriteRate()
    End Sub


    Private Sub DigitTextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DigitTextBox12.KeyPress
        If e.KeyChar = "i"c OrElse e.KeyChar = "I"c Then
            If DigitTextBox1.Value <> "" Then
                Dim goodsc As Double = 0
                Double.TryParse(DigitTextBox1.Value, goodsc)
                If goodsc <= 0 Then
                    Exit Sub
                End If

                'PLU作成
                Dim PLU As Double = 0
                Dim rtn As Integer = MakeInStorePLUForm.ShowForm(Me, 21.0, goodsc, PLU)
                If rtn = 0 AndAlso PLU > 0 Then
                    DigitTextBox12.Value = PLU.ToString
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Same as the DigitTextBox12 handler, but the created PLU goes into the first PLU box.
    ''' </summary>
    Private Sub DigitTextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DigitTextBox3.KeyPress
        If e.KeyChar = "i"c OrElse e.KeyChar = "I"c Then
            If DigitTextBox1.Value <> "" Then
                Dim goodsc As Double = 0
                Double.TryParse(DigitTextBox1.Value, goodsc)
                If goodsc <= 0 Then
                    Exit Sub
                End If

                'PLU作成
                Dim PLU As Double = 0
                Dim rtn As Integer = MakeInStorePLUForm.ShowForm(Me, 21.0, goodsc, PLU)
                If rtn = 0 AndAlso PLU > 0 Then
                    DigitTextBox3.Value = PLU.ToString
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Unlike the key handlers, the button takes its prefix from the configuration and then decides
    ''' which of the two PLU boxes receives the new code.
    ''' </summary>
    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label24.Click
        'PLU作成ボタンが押された
        If DigitTextBox1.Value <> "" Then
            '商品コードがあったらPLU作成可能
            '商品コードのチェック
            Dim goodsCode As Double = 0
            Double.TryParse(DigitTextBox1.Value, goodsCode)
            If goodsCode <= 0 Then
                'ダメだったら
                Exit Sub
            End If

            'PLU作成
            Dim PLU As Double = 0
            Dim rtn As Integer = MakeInStorePLUForm.ShowForm(Me, Config.GetPrePlu(), goodsCode, PLU)
            ' A box counts as writable when it is empty or has no text selected. The focused box
            ' is preferred, then DigitTextBox3, then DigitTextBox12. When every candidate box has
            ' text selected, the user chooses: 2 overwrites the first box, 3 overwrites the
            ' second, and cancel changes nothing.
            If rtn = 0 AndAlso PLU > 0 Then
                'PLUを表示
                If Me.ActiveControl.Name = "DigitTextBox12" AndAlso _
                        (DigitTextBox12.Value.Length = 0 OrElse DigitTextBox12.SelectionLength = 0) Then
                    DigitTextBox12.Value = PLU.ToString
                ElseIf Me.ActiveControl.Name = "DigitTextBox12" AndAlso _
                        (DigitTextBox3.Value.Length = 0 OrElse DigitTextBox3.SelectionLength = 0) Then
                    DigitTextBox3.Value = PLU.ToString
                ElseIf Me.ActiveControl.Name = "DigitTextBox3" AndAlso _
                        (DigitTextBox3.Value.Length = 0 OrElse DigitTextBox3.SelectionLength = 0) Then
                    DigitTextBox3.Value = PLU.ToString
                ElseIf Me.ActiveControl.Name = "DigitTextBox3" AndAlso _
                        (DigitTextBox12.Value.Length = 0 OrElse DigitTextBox12.SelectionLength = 0) Then
                    DigitTextBox12.Value = PLU.ToString
                ElseIf DigitTextBox3.Value.Length = 0 OrElse DigitTextBox3.SelectionLength = 0 Then
                    DigitTextBox3.Value = PLU.ToString
                ElseIf DigitTextBox12.Value.Length = 0 OrElse DigitTextBox12.SelectionLength = 0 Then
                    DigitTextBox12.Value = PLU.ToString
                Else
                    Dim result As Integer = _
                        MsgBoxForm.ShowBox(Me, "PLU作成", "PLUを上書きしますか？", "取消", "１に上書き", "２に上書き", 0, 0)
                    If result = 2 Then
                        DigitTextBox3.Value = PLU.ToString
                    ElseIf result = 3 Then
                        DigitTextBox12.Value = PLU.ToString
                    End If
                End If
            End If

        End If
    End Sub


    Private Sub Label27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label27.Click
        FindMultiPLU()
    End Sub

    ''' <summary>
    ''' Scans every goods row and reports each goods whose PLU1 or PLU2 code is also used by a
    ''' different goods code. Because the lookup excludes only the current goods, a shared code is
    ''' listed once from each goods that uses it.
    ''' </summary>
    Private Sub FindMultiPLU()
        '全ての商品を取得して、そのPLUコードに関連する商品が複数ある商品を発見する
        Dim GoodsInfoRows() As DataRow = Nothing
        If DB.GetGoodsInfo(GoodsInfoRows, True) = 0 AndAlso _
                GoodsInfoRows IsNot Nothing AndAlso GoodsInfoRows.Length > 0 Then

            Dim multiGoodsCode() As Double = Nothing
            Dim multiGoodsCodeDown()() As Double = Nothing
            ' messageLine starts with a line break, so a length above 1 means at least one
            ' finding. After splitting, the first printed line is blank.
            Dim messageLine As String = vbCrLf
            Dim printLine As String()
            Dim vpPrinter As VP880
            Dim normalPrinter As Printer2

            Dim GoodsCode As Double = 0
            Dim PLU1 As Double = 0
            Dim PLU2 As Double = 0
            Dim GoodsInfoPLU1() As DataRow = Nothing
            Dim GoodsInfoPLU2() As DataRow = Nothing

            ' The progress dialog stays open for the whole scan and is also the source of the
            ' cancel flag.
            CalcForm.ShowForm(Me, "処理中", True)

            For i As Integer = 0 To GoodsInfoRows.Length - 1
                ' The short sleep and DoEvents on each row keep the dialog repainting and let a
                ' cancel click register during the loop.
                Threading.Thread.Sleep(1)
                System.Windows.Forms.Application.DoEvents()
                ' On cancel, whatever has been found so far is printed before the routine exits,
                ' so a partial scan still produces a report.
                If CalcForm.GetCancelFlag() Then
                    Call CalcForm.CloseForm()
                    If messageLine IsNot Nothing AndAlso messageLine.Length > 1 Then
                        printLine = messageLine.TrimEnd(vbCrLf).Replace(vbCrLf, vbCr).Split(vbCr)
                        If printLine IsNot Nothing AndAlso printLine.Length > 0 Then
                            If messageLine IsNot Nothing AndAlso messageLine.Length > 0 Then
                                If Config.GetOutSaleSlipPrinterType() = "VP880" OrElse _
                                        Config.GetOutSaleSlipPrinterType() = "1" Then
                                    vpPrinter = New VP880()
                                    Call vpPrinter.Start4(printLine, Me, 0, Nothing)
                                Else
                                    normalPrinter = New Printer2()
                                    Call normalPrinter.Start4(printLine, Me, 0, Nothing)
                                End If
                            End If
                        End If
                    End If
                    Exit Sub
                End If

                ' The find count is the number of split lines minus one, because of the leading
                ' blank line. For example, "\r\nA\r\n" trims to "\r\nA", splits into two lines,
                ' and shows find:1.
                CalcForm.SetText((i + 1).ToString() & "/" & _
                                    GoodsInfoRows.Length.ToString() & vbCrLf & _
                                    "(find:" & (messageLine.TrimEnd(vbCrLf).Replace(vbCrLf, vbCr).Split(vbCr).Length - 1) & ")")

                System.Threading.Thread.Sleep(1)
                System.Windows.Forms.Application.DoEvents()

                ' Goods with a null, non-numeric or non-positive code are skipped. Each of the two
                ' PLU fields is checked independently, so one goods can add up to two lines.
                If GoodsInfoRows(i)("GoodsCode") IsNot DBNull.Value AndAlso _
                        Double.TryParse(GoodsInfoRows(i)("GoodsCode").ToString(), GoodsCode) AndAlso _
                        GoodsCode > 0 Then
                    If GoodsInfoRows(i)("JanCode1") IsNot DBNull.Value AndAlso _
                            Double.TryParse(GoodsInfoRows(i)("JanCode1").ToString(), PLU1) AndAlso _
                            PLU1 > 0 AndAlso _
                            DB.GetGoodsInfoByPluCodeWithoutGoodsCode(PLU1.ToString(), _
                                                                        GoodsCode, _
                                                                        GoodsInfoPLU1) = 0 AndAlso _
                            GoodsInfoPLU1 IsNot Nothing AndAlso _
                            GoodsInfoPLU1.Length > 0 _
                            Then
                        messageLine &= "商品コード:" & GoodsCode.ToString() & "(PLU1:" & PLU1.ToString() & ")" & " 重複商品コード:("
                        For j As Integer = 0 To GoodsInfoPLU1.Length - 1
                            ' Each conflicting goods code is appended and followed by a space
                            ' inside the parentheses.
                            messageLine &= CDbl(GoodsInfoPLU1(j)("GoodsCode")) & " "
                        Next
                        messageLine &= ")" & vbCrLf
                    End If
                    If GoodsInfoRows(i)("JanCode2") IsNot DBNull.Value AndAlso _
                                                Double.TryParse(GoodsInfoRows(i)("JanCode2").ToString(), PLU2) AndAlso _
                                                PLU2 > 0 AndAlso _
                                                DB.GetGoodsInfoByPluCodeWithoutGoodsCode(PLU2.ToString(), _
                                                                                            GoodsCode, _
                                                                                            GoodsInfoPLU2) = 0 AndAlso _
                                                GoodsInfoPLU2 IsNot Nothing AndAlso _
                                                GoodsInfoPLU2.Length > 0 _
                                                Then
                        messageLine &= "商品コード:" & GoodsCode.ToString() & "(PLU2:" & PLU2.ToString() & ")" & " 重複商品コード:("
                        For j As Integer = 0 To GoodsInfoPLU2.Length - 1
                            messageLine &= CDbl(GoodsInfoPLU2(j)("GoodsCode")) & " "
                        Next
                        messageLine &= ")" & vbCrLf
                    End If

                End If

            Next


            ' After a full scan, the report is printed on the configured slip printer, or a
            ' message says no duplicates were found.
            CalcForm.CloseForm()
            If messageLine IsNot Nothing AndAlso messageLine.Length > 1 Then
                printLine = messageLine.TrimEnd(vbCrLf).Replace(vbCrLf, vbCr).Split(vbCr)
                If printLine IsNot Nothing AndAlso printLine.Length > 0 Then
                    If Config.GetOutSaleSlipPrinterType = "VP880" OrElse Config.GetOutSaleSlipPrinterType = "1" Then
                        vpPrinter = New VP880()
                        Call vpPrinter.Start4(printLine, Me, 0, Nothing)
                    Else
                        normalPrinter = New Printer2()
                        Call normalPrinter.Start4(printLine, Me, 0, Nothing)
                    End If
                Else
                    MsgBoxForm.ShowBox(Me, "重複PLU検索", "PLUコードが重複している商品はありませんでした", "了解", 0, 0)
                End If
            Else
                MsgBoxForm.ShowBox(Me, "重複PLU検索", "PLUコードが重複している商品はありませんでした", "了解", 0, 0)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Passes the configured out-sale slip printer to PrinterSub.PrnCanSub.
    ''' </summary>
    Private Sub PrintCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintCancelButtonLabel.Click
        PrinterSub.PrnCanSub(Me, Config.GetOutSaleSlipPrinter)
    End Sub


    ''' <summary>
    ''' The button has the same effect as pressing T on a price field.
    ''' </summary>
    Private Sub Label28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label28.Click
        SpecialPricePartner()
    End Sub

    '店舗価格の削除
    Private Sub Label29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label29.Click
        'Confirm
        Dim confirm As Double = 1
        ' Deletes the goods' store-specific price and store cost for the store chosen in the combo
        ' box, after the user confirms. It acts only when the code in DigitTextBox1 equals
        ' editGoodsCode, so it cannot delete prices for a code that was typed but not loaded.
        Dim price1 As Double = 0
        Dim price2 As Double = 0
        Dim price3 As Double = 0
        Dim price4 As Double = 0
        Dim price5 As Double = 0
        'StorecodeからStoreNumberを取得
        Dim StoreNumber As Integer = GetStoreCodeFromComboBox()
        'Goodscode
        Dim goodscode As Double = 0

        '編集中商品コードと現在の商品コードが一致していれば、それを削除
        If StoreNumber > 0 AndAlso _
            Double.TryParse(DigitTextBox1.Value, goodscode) AndAlso _
                    goodscode > 0 AndAlso _
                    editGoodsCode = goodscode Then

            If confirm <> 0 OrElse _
                    price1 <> 0 OrElse _
                    price2 <> 0 OrElse _
                    price3 <> 0 OrElse _
                    price4 <> 0 OrElse _
                    price5 <> 0 Then

                ' Choosing the delete button (return value 2) writes to the database immediately,
                ' independent of the F10 registration.
                If MsgBoxForm.ShowBox(Me, "店舗価格の削除", Me.ComboBox2.Text & "の価格を削除しますか？" & vbCrLf & vbCrLf & "（登録(F10)をしなくても更新されます。）",
                                      "取消", "店舗価格の削除", 1, 0) = 2 Then
                    ' Both deletes are always attempted. If either one succeeds, saveVersionType
                    ' is set, and the six store price fields are cleared whatever the result.
                    Dim res1 As Integer = DB.DeleteGoodsStorePrice(StoreNumber, goodscode)
                    Dim res2 As Integer = DB.DeleteGoodsCostStorePrice(StoreNumber, goodscode)


                    If res1 = 0 OrElse res2 = 0 Then
                        saveVersionType = True
                    End If

                    Me.DigitTextBox6.Value = ""
                    Me.DigitTextBox13.Value = ""
                    Me.DigitTextBox7.Value = ""
                    Me.DigitTextBox14.Value = ""
                    Me.DigitTextBox2.Value = ""
                    Me.DigitTextBox11.Value = ""

                End If
            End If


        End If
    End Sub

    ''' <summary>
    ''' Shows the wait cursor, asks for confirmation, then sends the easy-registration goods list to
    ''' the printer routine. The cursor is restored on both the cancel path and the normal exit.
    ''' </summary>
    Private Sub Label30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label30.Click
        Me.Cursor = Cursors.WaitCursor

        ' Only the first button (return value 1), the preview, continues. Any other result
        ' restores the cursor and returns.
        If MsgBoxForm.ShowBox(Me, "簡易登録リスト", "簡易登録リストのプレビュー", "プレビュー", "取消", 0, 0) <> 1 Then
            Me.Cursor = Cursors.Default

            Exit Sub
        End If

        Dim GoodsCodeList() As Double = Nothing
        Dim GoodsNameList() As String = Nothing
        Dim JanCodeList() As Double = Nothing
        Dim OriginalPriceList() As Double = Nothing
        Dim DeptCodeList() As Double = Nothing
        Dim GenkaCOPPrice() As Double = Nothing
        Dim TaxConfigArray() As Integer = Nothing

        ' The list is used when the query returns 0 with at least one name. The other arrays are
        ' indexed by the same position, so they are expected to have the same length as the name
        ' list.
        If DB.GetEasyRegGoodsInfo(1, GoodsCodeList, GoodsNameList, JanCodeList, OriginalPriceList, DeptCodeList, GenkaCOPPrice, TaxConfigArray) = 0 AndAlso _
                GoodsNameList IsNot Nothing AndAlso GoodsNameList.Length > 0 Then

            ' The array has three header lines plus one line per goods. For example, 5 goods give
            ' 8 lines, with goods at indexes 3 to 7.
            Dim printLine() As String = New String(GoodsNameList.Length + 2) {}

            printLine(0) = "簡易登録商品リスト"
            printLine(1) = ""
            printLine(2) = "商品コード｜       商      品      名       ｜ＰＬＵ コード｜部門コード｜   価  格"

            For i As Integer = 0 To GoodsNameList.Length - 1
                Dim Hyoji As String = ""

                ' The last column prints JanCodeList when it is non-zero, otherwise
                ' OriginalPriceList. The "0,0" format groups thousands, so 1234 prints as 1,234.
                ' When both values are zero, the column stays blank and gets no tax suffix.
                If JanCodeList(i) <> 0 Then
                    Hyoji = MyString.PadLeft(JanCodeList(i).ToString("0,0"), 10)
                ElseIf OriginalPriceList(i) <> 0 Then
                    Hyoji = MyString.PadLeft(OriginalPriceList(i).ToString("0,0"), 10)
                End If

                ' Tax values 0, 1 and 2 add the tax-exempt, tax-added and tax-included suffixes.
                ' Any other value leaves the amount without a suffix.
                If TaxConfigArray(i) = 0 Then
                    If Hyoji <> "" Then
                        Hyoji &= "円(非)"
                    End If

                ElseIf TaxConfigArray(i) = 1 Then
                    '外
                    If Hyoji <> "" Then
                        Hyoji &= "円(外)"
                    End If


                ElseIf TaxConfigArray(i) = 2 Then
                    If Hyoji <> "" Then
                        Hyoji &= "円(内)"
                    End If
                End If

                ' Fixed-width padding keeps the columns aligned with the header text. In each row,
                ' DeptCodeList is printed under the third heading and GenkaCOPPrice under the
                ' fourth.
                printLine(i + 3) = MyString.PadLeft(GoodsCodeList(i).ToString(), 10) & "｜" & _
                      MyString.PadRight(GoodsNameList(i), 32) & "｜" & _
                      MyString.PadLeft(DeptCodeList(i).ToString(), 13) & "｜" & _
                      MyString.PadLeft(GenkaCOPPrice(i).ToString(), 10) & "｜" & _
                      Hyoji
            Next

            ' The printer is chosen by the same type test as the other reports.
            If Config.GetOutSaleSlipPrinterType = "VP880" OrElse Config.GetOutSaleSlipPrinterType = "1" Then
                Dim vpPrinter As New VP880()
                Call vpPrinter.Start4(printLine, Me, 0, Nothing)
            Else
                Dim normalPrinter As New Printer2()
                Call normalPrinter.Start4(printLine, Me, 0, Nothing)
            End If
        Else
            MsgBoxForm.ShowBox(Me, "簡易登録リスト", "リストはありませんでした", "了解", 0, 0)
        End If


        Me.Cursor = Cursors.Default
    End Sub


End Class
