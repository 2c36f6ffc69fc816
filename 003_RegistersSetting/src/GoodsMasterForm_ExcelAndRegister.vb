' Builds the goods-master Excel export and handles the form's function keys, list setup and goods
' registration. F9 asks for confirmation, disables itself and calls MakeExcelFile, which drives
' Excel through COM behind a cancelable progress form and re-enables F9 when done. F10 and F11
' both run RegisterGoodsInfo: packFlag 0 is the normal save and 1 is the package-case path.
' RegisterGoodsInfo validates the entry through a chain of dialogs, writes through DB and then
' calls SetPackageCase. It also records the chosen set type in setType, which F6 later compares
' against the radio buttons before opening the set or combination form. SetSection1 and
' SetSection2 fill the section combo boxes in the same row order that RegisterGoodsInfo relies on
' when it maps SelectedIndex back to a code.
Imports System.IO
Imports System.Threading
Imports Microsoft.Office.Interop
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices
Imports Utility

Partial Public Class GoodsMasterForm
    Inherits BaseFButtonForm1

    ' 商品マスタ Excelファイル作成
    Private Sub MakeExcelFile()
        ' The COM objects are declared outside Try so that Finally can release whichever ones were
        ' created before a failure. Each starts as Nothing, so cleanup skips any object that was
        ' never reached.
        Dim objBook As Excel.Workbook = Nothing
        Dim objBooks As Excel.Workbooks = Nothing
        Dim objApp As Excel.Application = Nothing

        ' status becomes 0 only after the save and the Explorer launch succeed, and Finally uses
        ' it to decide whether to show the completion message.
        Dim status As Integer = 1

        objApp = Nothing
        objBooks = Nothing
        objBook = Nothing

        Dim oSheets As Excel.Sheets = Nothing
        Dim oSheetG As Excel.Worksheet = Nothing

        Try

            WriteStatusBar("Excelファイル作成中", Color.Black, 1)

            ' CalcForm is the progress dialog; its cancel flag is polled in the row loop, and it
            ' is closed again in Finally on every path.
            CalcForm.ShowForm(Me, "処理中", True)

            ' EXCEL起動     
            objApp = CType(CreateObject("Excel.Application"), Excel.Application)
            ' Excel runs hidden; the user sees the result only through the Explorer window opened
            ' at the end.
            objApp.Application.Visible = False
            objBooks = objApp.Workbooks
            objBook = objApp.Workbooks.Add
            oSheets = objApp.Worksheets
            ' Only the first sheet is kept. Sheets 3 and 2 are deleted from the highest index down
            ' so that the second Delete still finds its target. If the new workbook has fewer than
            ' three sheets, Delete throws and the Catch reports failure.
            oSheetG = CType(oSheets.Item(1), Excel.Worksheet)
            CType(objApp.Worksheets(3), Excel.Worksheet).Delete()
            CType(objApp.Worksheets(2), Excel.Worksheet).Delete()


            'タイトルを付ける 
            oSheetG.Name = "商品マスターエキスポート"

            ' Row 1 holds the nine column headings and data starts at row 2, so record i is
            ' written to row 2 + i in the same column order.
            oSheetG.Cells(1, 1) = "商品コード"
            oSheetG.Cells(1, 2) = "商品名"
            oSheetG.Cells(1, 3) = "容量"
            oSheetG.Cells(1, 4) = "ＪＡＮコード"
            oSheetG.Cells(1, 5) = "メーカー"
            oSheetG.Cells(1, 6) = "入数"
            oSheetG.Cells(1, 7) = "仕入単価"
            oSheetG.Cells(1, 8) = "売上単価"
            oSheetG.Cells(1, 9) = "部門コード"

            ' データ読み込み

            Dim dr() As DataRow = Nothing

            ' A non-zero return, a Nothing array or an empty array skips the loop, and the
            ' workbook is still saved with headings only.
            If (DB.GetGoodsInfo(dr, True) = 0) Then
                If (dr IsNot Nothing) Then
                    If dr.Length > 0 Then
                        Dim i As Integer

                        For i = 0 To dr.Length - 1
                            ' Sleep plus DoEvents lets the progress form repaint and register a
                            ' cancel click while this loop keeps the UI thread busy.
                            Thread.Sleep(1)
                            Application.DoEvents()

                            ' Cancelling closes the progress form and leaves the loop, but
                            ' execution continues to the save, so the file holds only the rows
                            ' written so far.
                            If (CalcForm.GetCancelFlag() = True) Then
                                CalcForm.CloseForm()
                                Exit For
                            End If

                            ' How often the progress text changes depends on the row count. Under
                            ' 1000 rows, every row shows a count such as 5/800. Under 10000, every
                            ' 10th row shows an integer percent, e.g. 5000 rows at i = 2490 gives
                            ' 2491 * 100 \ 5000 = 49%. Otherwise every 100th row shows one
                            ' decimal, e.g. 40000 rows at i = 200 gives 0.5025, shown as 0.5%.
                            If (dr.Length < 1000) Then
                                CalcForm.SetText((i + 1).ToString() & "/" & dr.Length.ToString())
                                Thread.Sleep(1)
                                Application.DoEvents()
                            ElseIf (dr.Length < 10000) Then
                                If i Mod 10 = 0 Then
                                    CalcForm.SetText(((i + 1) * 100 \ dr.Length).ToString() & "%")
                                    Thread.Sleep(1)
                                    Application.DoEvents()
                                End If
                            Else
                                If i Mod 100 = 0 Then
                                    CalcForm.SetText(((i + 1) / dr.Length * 100).ToString("0.0") & "%")
                                    Thread.Sleep(1)
                                    Application.DoEvents()
                                End If
                            End If

                            ' Every value is written as the text from ToString, so a DBNull field
                            ' becomes an empty cell.
                            oSheetG.Cells(2 + i, 1) = dr(i)("GoodsCode").ToString()
                            oSheetG.Cells(2 + i, 2) = dr(i)("GoodsName").ToString()
                            oSheetG.Cells(2 + i, 3) = dr(i)("Capacity").ToString()
                            oSheetG.Cells(2 + i, 4) = dr(i)("JanCode1").ToString()
                            oSheetG.Cells(2 + i, 5) = dr(i)("MakerCode").ToString()
                            oSheetG.Cells(2 + i, 6) = dr(i)("CaseAmount").ToString()
                            oSheetG.Cells(2 + i, 7) = dr(i)("CostPrice").ToString()
                            oSheetG.Cells(2 + i, 8) = dr(i)("Price").ToString()
                            oSheetG.Cells(2 + i, 9) = dr(i)("SectionCode").ToString()
                        Next
                    End If
                End If
            End If

            ' Alerts are turned off so that SaveAs replaces an existing file at the same path
            ' without a prompt.
            objApp.DisplayAlerts = False


            Dim fileName As String

            ' The export path is fixed, and its folder is created on first use so that SaveAs does
            ' not fail on a missing directory.
            fileName = "C:\POS\export\商品マスター.xls"

            If (Directory.Exists(Path.GetDirectoryName(fileName)) = False) Then
                Directory.CreateDirectory(Path.GetDirectoryName(fileName))
            End If

            Dim x As Integer

            ' The major version is the text of objApp.Version before the first dot, e.g. "16.0"
            ' gives 16 and "11.0" gives 11. It selects which format code is passed to SaveAs
            ' below.
            x = CInt(Mid(objApp.Version, 1, (InStr(objApp.Version, ".") - 1)))

            If x > 11 Then
                'エクセル2007以降
                oSheetG.SaveAs(fileName, 56)
            Else
                'エクセル2003
                oSheetG.SaveAs(fileName, 43)
            End If

            ' Explorer opens a new window on the export folder so the user can find the file.
            Process.Start("EXPLORER.EXE", "/n, " & Path.GetDirectoryName(fileName))

            status = 0

        Catch ex As Exception
            ' Any failure in the steps above lands here; status stays 1, so Finally shows no
            ' completion message.
            WriteStatusBar("Excelファイル作成失敗", Color.Black, 1)
        Finally

            ' 後始末  
            If (oSheetG IsNot Nothing) Then
                ' Each wrapper is released with FinalReleaseComObject, working outward from the
                ' sheet to the application, so the references held here do not keep the hidden
                ' Excel instance open after Quit.
                If Marshal.IsComObject(oSheetG) Then Marshal.FinalReleaseComObject(oSheetG)
            End If
            If (oSheets IsNot Nothing) Then
                If Marshal.IsComObject(oSheets) Then Marshal.FinalReleaseComObject(oSheets)
            End If

            If (objBook IsNot Nothing) Then
                ' Close(False) discards any changes made after SaveAs instead of prompting to
                ' save.
                objBook.Close(False)
                If Marshal.IsComObject(objBook) Then Marshal.FinalReleaseComObject(objBook)
            End If
            If (objBooks IsNot Nothing) Then
                If Marshal.IsComObject(objBooks) Then Marshal.FinalReleaseComObject(objBooks)
            End If

            If (objApp IsNot Nothing) Then
                objApp.Quit()
                If Marshal.IsComObject(objApp) Then Marshal.FinalReleaseComObject(objApp)
            End If

            If status = 0 Then
                WriteStatusBar("Excelファイル作成完了", Color.Black, 1)
            End If

            ' F9 was disabled by F9Button_Click before this call and is re-enabled here after
            ' success, failure and cancel alike.
            PutF9Enabled(True)
            CalcForm.CloseForm()
        End Try

    End Sub

    '------------------------------------------------------------------------------
    ' ファンクションキー処理
    '------------------------------------------------------------------------------

    ' F06処理
    Protected Overrides Sub F6Button_Click()
        ' goodsCode stays 0 when DigitTextBox1 does not parse, and every branch below requires it
        ' to be positive.
        Dim goodsCode As Double = 0

        Double.TryParse(DigitTextBox1.Value, goodsCode)

        Dim goodsName As String = TextBox1.Text

        ' A dialog opens only when setType matches the radio button checked now. RegisterGoodsInfo
        ' sets setType from the radio buttons once the goods code passes its checks. Type 0 opens
        ' GoodsCombiForm with the case amount, and types 1 to 3 open GoodsSetForm with that type
        ' number. The dialogs' return values are not acted on.
        If setType = 0 AndAlso RadioButton1.Checked = True Then
            Dim goodsAmount As Integer = 0

            ' A blank or non-numeric case amount is passed as 0.
            Integer.TryParse(DigitTextBox5.Value, goodsAmount)

            If goodsCode > 0 Then
                If GoodsCombiForm.ShowForm(Me, 0, goodsCode, goodsName, goodsAmount) = 0 Then
                End If
            End If

        ElseIf setType = 1 AndAlso RadioButton2.Checked = True Then
            If goodsCode > 0 Then
                If GoodsSetForm.ShowForm(Me, 1, goodsCode, goodsName) = 0 Then
                End If
            End If
        ElseIf setType = 2 AndAlso RadioButton3.Checked = True Then
            If goodsCode > 0 Then
                If GoodsSetForm.ShowForm(Me, 2, goodsCode, goodsName) = 0 Then
                End If
            End If

        ElseIf setType = 3 AndAlso RadioButton4.Checked = True Then
            If goodsCode > 0 Then
                If GoodsSetForm.ShowForm(Me, 3, goodsCode, goodsName) = 0 Then
                End If
            End If
        End If
    End Sub

    ' F7処理
    Protected Overrides Sub F7Button_Click()
        Dim supplierCode As Integer = 0

        ' SelectPartnerForm fills supplierCode; the text box and label are changed only when it
        ' returns 0 with a positive code.
        If SelectPartnerForm.ShowForm(Me, 0, 2, supplierCode, 0) = 0 Then
            If supplierCode > 0 Then
                DigitTextBox10.Value = supplierCode.ToString()

                ' The label is cleared first so that a failed lookup or a null name leaves it
                ' empty rather than showing the previous supplier.
                SupplierNameLabel.Text = ""

                Dim r As DataRow = Nothing

                If DB.GetSupplierInfo(supplierCode, r) = 0 Then
                    If r("Name") IsNot DBNull.Value Then
                        SupplierNameLabel.Text = r("Name").ToString()
                    End If
                End If
            End If
        End If

    End Sub

    ' F8処理
    Protected Overrides Sub F8Button_Click()
        SupplyLog(0)
    End Sub

    ' F9処理
    Protected Overrides Sub F9Button_Click()
        ' Only a return of 2, matching the second button text passed, starts the export. F9 is
        ' disabled first because the export pumps messages with DoEvents, so the button could
        ' otherwise be clicked again mid-export.
        If MsgBoxForm.ShowBox(Me, "商品マスタ出力", "商品マスタを出力しますか？", "取消", "出力", 0, 0) = 2 Then
            PutF9Enabled(False)
            MakeExcelFile()
        End If
    End Sub

    ' F10処理
    Protected Overrides Sub F10Button_Click()
        ' F10 saves the goods record itself; F11 below goes through the package-case branch of the
        ' same method.
        RegisterGoodsInfo(0)
    End Sub

    ' F11処理
    Protected Overrides Sub F11Button_Click()
        RegisterGoodsInfo(1)
    End Sub

    ' F12処理
    Protected Overrides Sub F12Button_Click()
        ' A return of 1, matching the first button text passed, closes the form.
        If MsgBoxForm.ShowBox(Me, "商品登録", "閉じますか？", "はい", "いいえ", 0, 0) = 1 Then
            CloseForm()
        End If
    End Sub

    '------------------------------------------------------------------------------
    ' 支店
    '------------------------------------------------------------------------------

    ' 初期セット
    Private Sub SetStore()
        Dim r() As DataRow = Nothing

        ' When the store query returns 0, the combo is cleared and disabled. It is re-enabled only
        ' when more than one store row exists, so with zero or one store it stays empty and
        ' disabled.
        If DB.GetStoreName(r) = 0 Then
            ComboBox2.Items.Clear()
            ComboBox2.Enabled = False
            If r IsNot Nothing AndAlso r.Length > 1 Then
                ComboBox2.Enabled = True

                ' The common-price entry is always item 0, so store names occupy indexes 1 to
                ' r.Length in query order.
                ComboBox2.Items.Add("共通価格")

                Dim i As Integer

                For i = 0 To r.Length - 1
                    ComboBox2.Items.Add(r(i)("StoreName"))
                Next
            End If
        End If
    End Sub

    '------------------------------------------------------------------------------
    ' 商品登録
    '------------------------------------------------------------------------------

    ' セクション初期セット1
    Private Sub SetSection1()
        ' listIndex1 runs parallel to ComboBox1: entry i holds the numeric section code of the
        ' item added at position i. It stays Nothing when the query fails or returns no rows.
        listIndex1 = Nothing

        Dim dr() As DataRow = Nothing

        If DB.GetSectionInfo(dr) = 0 Then
            If (dr IsNot Nothing) Then
                If dr.Length > 0 Then
                    ReDim listIndex1(dr.Length - 1)

                    Dim i As Integer

                    For i = 0 To dr.Length - 1
                        ' Each item shows the code right-aligned in 10 characters, a bar, then the
                        ' name padded by MyString.PadRight to 20 characters.
                        ComboBox1.Items.Add(dr(i)("SectionCode").ToString.PadLeft(10) & " | " & MyString.PadRight(dr(i)("SectionName").ToString(), 20))
                        ' An unparseable section code leaves 0 in that slot.
                        Double.TryParse(dr(i)("SectionCode").ToString(), listIndex1(i))
                    Next
                End If
            End If
        End If
    End Sub

    ' セクション初期セット2
    Private Sub SetSection2()
        ' Follows the same pattern as SetSection1 for the liquor sections, filling ComboBox5 and
        ' listIndex2 in query order. RegisterGoodsInfo later re-queries the same list and indexes
        ' it with ComboBox5.SelectedIndex.
        listIndex2 = Nothing

        Dim dr() As DataRow = Nothing

        If DB.GetLiquorSectionInfo(dr) = 0 Then
            If (dr IsNot Nothing) Then
                If dr.Length > 0 Then
                    ReDim listIndex2(dr.Length - 1)

                    Dim i As Integer

                    For i = 0 To dr.Length - 1
                        ComboBox5.Items.Add(dr(i)("SectionCode").ToString.PadLeft(10) & " | " & MyString.PadRight(dr(i)("SectionName").ToString(), 20))
                        Double.TryParse(dr(i)("SectionCode").ToString(), listIndex2(i))
                    Next
                End If
            End If
        End If
    End Sub


    ' 商品登録
    Private Sub RegisterGoodsInfo(ByVal packFlag As Integer)
        ' errType drives the flow. 0 means keep going, 1 stops after a message or a declined
        ' prompt, -1 marks a code over 13 digits and -2 marks a non-integer code. Each later check
        ' is guarded by errType = 0, so after the first problem no further dialogs appear and
        ' nothing is written.
        Dim errType As Integer

        Dim goodsCode As Double = 0
        Dim goodsName As String = Nothing
        Dim goodsName2 As String = Nothing
        Dim unitPrice As Double
        Dim caseUnitPrice As Double
        Dim costPrice As Double
        Dim costPriceTax As Double
        Dim caseCostPrice As Double
        Dim caseCostPriceTax As Double
        Dim jan11 As Double
        Dim jan12 As Double
        Dim sectionCode As Integer = 0
        Dim sectionCode1 As Integer = 0
        Dim caseAmount As Integer
        Dim categoryClass2 As Integer = -1
        Dim taxConfig As Integer = -1
        Dim priceType1 As Integer
        Dim priceType2 As Integer
        Dim costRate As Double
        Dim centerUnitPrice As Double
        Dim centerUnitPriceTax As Double
        Dim centerCaseUnitPrice As Double
        Dim centerCaseUnitPriceTax As Double
        Dim fill0Figures As Integer
        Dim description As String = Nothing
        Dim comparePrice As Double
        Dim storeCode As Integer
        Dim storeMgrFlag As Integer
        Dim supplierCode As Integer
        Dim supplierGoodsCode As String = Nothing
        ' The store selection is read once here; a positive value later triggers the per-store
        ' price writes.
        Dim supplyPropriety As Integer = GetStoreCodeFromComboBox()


        ' The code checks, traced: blank or 0 leaves errType at 1; 12.5 passes the positive test,
        ' then becomes -2; a 14-digit whole number becomes -1; 4901234567890 stays 0. The length
        ' test runs only when the earlier checks passed, so -2 is never overwritten.
        Double.TryParse(DigitTextBox1.Value, goodsCode)

        errType = 1
        If goodsCode > 0 Then
            errType = 0
        End If

        If goodsCode <> Math.Truncate(goodsCode) Then
            errType = -2
        End If

        If errType = 0 AndAlso goodsCode.ToString().Length > 13 Then
            errType = -1
        End If

        ' Only a code that passed all three checks reaches the field validation; the ElseIf
        ' branches at the end report which code check failed.
        If errType = 0 Then

            ' F11 (packFlag 1) requires the goods code to exist already, and otherwise returns at
            ' once before any other prompt.
            If packFlag <> 0 Then
                Dim existsFlag2 As Boolean = False

                If DB.ExistsGoodsInfo(goodsCode, existsFlag2) = False Then
                    MsgBoxForm.ShowBox(Me, "商品登録", "パッケージケース登録はできません先に登録してください", "了解", 1, 0)
                    Exit Sub
                End If
            End If

            ' 名称チェック
            goodsName = TextBox1.Text

            If errType = 0 Then
                ' The confirm prompts in this method share one pattern: a return of 2, the second
                ' button such as saving without a name, accepts the value, and any other result
                ' sets errType to 1.
                If goodsName.Length = 0 AndAlso MsgBoxForm.ShowBox(Me, "商品登録", "商品名を見直してください", "了解", "商品名なしで入力", 1, 0) <> 2 Then
                    errType = 1
                End If
            End If

            goodsName2 = TextBox3.Text

            ' コードチェック
            If packFlag = 0 Then
                ' The PLU prompt appears only when both PLU boxes are empty; one filled box is
                ' enough to pass.
                If errType = 0 AndAlso DigitTextBox3.Value.Length = 0 AndAlso DigitTextBox12.Value.Length = 0 AndAlso MsgBoxForm.ShowBox(Me, "商品登録", "PLUコードを見直してください", "了解", "PLUコードなしで入力", 1, 0) <> 2 Then
                    errType = 1
                End If

                ' JANチェック
                Double.TryParse(DigitTextBox3.Value, jan11)
                ' Parsing into Double drops leading zeros, so a code typed as 0123456789012 is
                ' checked as a 12-digit number and skips the 8/13-digit test below.
                If errType = 0 AndAlso jan11.ToString().Length > 13 Then
                    MsgBoxForm.ShowBox(Me, "商品登録", "PLUコード1が長いので見直してください", "了解", 1, 0)
                    errType = 1
                End If
                If errType = 0 Then
                    ' Only 8- and 13-digit values are compared against MyPlu.MakeJanCD, and a
                    ' difference offers to keep the value as typed. Other lengths, including 0 for
                    ' an empty box, pass unchecked.
                    If jan11.ToString().Length = 8 OrElse jan11.ToString().Length = 13 Then
                        If jan11 <> MyPlu.MakeJanCD(jan11) Then
                            If MsgBoxForm.ShowBox(Me, "商品登録", "PLUコード1のタイプミスを見直してください", "了解", "そのまま登録", 1, 0) <> 2 Then
                                errType = 1
                            End If
                        End If
                    End If
                End If

                ' 代替JANチェック
                Double.TryParse(DigitTextBox12.Value, jan12)
                ' The second PLU code goes through the same length and MakeJanCD checks as the
                ' first.
                If errType = 0 AndAlso jan12.ToString().Length > 13 Then
                    MsgBoxForm.ShowBox(Me, "商品登録", "PLUコード2が長いので見直してください", "了解", 1, 0)
                    errType = 1
                End If
                If errType = 0 Then
                    If jan12.ToString().Length = 8 OrElse jan12.ToString().Length = 13 Then
                        If jan12 <> MyPlu.MakeJanCD(jan12) Then
                            If MsgBoxForm.ShowBox(Me, "商品登録", "PLUコード2のタイプミスを見直してください", "了解", "そのまま登録", 1, 0) <> 2 Then
                                errType = 1
                            End If
                        End If
                    End If
                End If
            End If

            ' 部門、価格チェック
            Dim dr() As DataRow = Nothing

            ' The section list is fetched again and indexed with ComboBox1.SelectedIndex, so the
            ' combo must hold the same rows in the same order as when SetSection1 filled it. No
            ' selection or a failed query leaves sectionCode at 0 and triggers the prompt below.
            If DB.GetSectionInfo(dr) = 0 Then
                If (dr IsNot Nothing) Then
                    If dr.Length > 0 Then
                        If (ComboBox1.SelectedIndex >= 0) Then
                            Integer.TryParse(dr(ComboBox1.SelectedIndex)("SectionCode").ToString(), sectionCode)
                        End If
                    End If
                End If
            End If

            If errType = 0 AndAlso sectionCode = 0 AndAlso MsgBoxForm.ShowBox(Me, "商品登録", "部門コードの入力を見直してください", "了解", "部門なしで登録", 1, 0) <> 2 Then
                errType = 1
            End If


            ' The liquor section is read only when Config.GetLiqSecMax returns 0 and ComboBox5 is
            ' visible; otherwise sectionCode1 is saved as 0.
            If Config.GetLiqSecMax() = 0 Then
                Dim dr1() As DataRow = Nothing

                If ComboBox5.Visible AndAlso DB.GetLiquorSectionInfo(dr1) = 0 Then
                    If (dr1 IsNot Nothing) Then
                        If dr1.Length > 0 Then
                            If (ComboBox5.SelectedIndex >= 0) Then
                                Integer.TryParse(dr1(ComboBox5.SelectedIndex)("SectionCode").ToString(), sectionCode1)
                            End If
                        End If
                    End If
                End If
            End If

            Double.TryParse(DigitTextBox2.Value, unitPrice)
            Double.TryParse(DigitTextBox11.Value, caseUnitPrice)
            ' A zero selling price, including a blank or unparseable box, needs explicit
            ' confirmation.
            If errType = 0 AndAlso unitPrice = 0 AndAlso MsgBoxForm.ShowBox(Me, "商品登録", "販売価格の入力を見直してください", "了解", "０円で登録", 1, 0) <> 2 Then
                errType = 1
            End If

            taxConfig = GetTaxConfigFromComboBox()

            ' priceType1, priceType2 and later storeMgrFlag are fixed codes chosen by check boxes
            ' and passed unchanged to AddGoodsInfo and SetPackageCase.
            If CheckBox1.Checked Then
                priceType1 = 2
            Else
                priceType1 = 1
            End If

            If CheckBox2.Checked Then
                priceType2 = 3
            Else
                priceType2 = 1
            End If

            Double.TryParse(DigitTextBox4.Value, costRate)
            Integer.TryParse(DigitTextBox5.Value, caseAmount)

            Double.TryParse(DigitTextBox9.Value, comparePrice)

            ' A case selling price without a case amount is refused outright, with no option to
            ' continue.
            If errType = 0 AndAlso caseUnitPrice <> 0 AndAlso caseAmount = 0 Then
                MsgBoxForm.ShowBox(Me, "商品登録", "ケース価格があるときは、入数を入力してください", "了解", 1, 0)
                errType = 1
            End If

            Double.TryParse(DigitTextBox6.Value, costPrice)
            Double.TryParse(DigitTextBox7.Value, costPriceTax)
            Double.TryParse(DigitTextBox13.Value, caseCostPrice)
            Double.TryParse(DigitTextBox14.Value, caseCostPriceTax)

            ' Both branches apply the same cost rules, but only the store branch offers a third
            ' choice. That choice copies the values held in the six check variables after
            ' GetCommonPrice into both the cost variables and the four text boxes. Choice 1 or any
            ' unexpected return stops, and choice 2 keeps zero.
            If GetStoreCodeFromComboBox() > 0 Then
                Dim checkPrice As Double = 0
                Dim checkCasePrice As Double = 0
                Dim checkCostPrice As Double = 0
                Dim checkCaseCostPrice As Double = 0
                Dim checkCostPriceTax As Double = 0
                Dim checkCaseCostPriceTax As Double = 0

                GetCommonPrice(goodsCode, checkPrice, checkCasePrice, checkCostPrice, checkCaseCostPrice, checkCostPriceTax, checkCaseCostPriceTax)

                If errType = 0 AndAlso costPrice = 0 AndAlso costPriceTax = 0 Then
                    Select Case MsgBoxForm.ShowBox(Me, "商品登録", "仕入価格の入力を見直してください" + vbCrLf + "伝票：" & MyString.PadLeft(checkCostPrice.ToString("#,0.00円"), 14) & ",ケース：" & MyString.PadLeft(checkCaseCostPrice.ToString("#,0.00円"), 14) + vbCrLf + "評価：" & MyString.PadLeft(checkCostPriceTax.ToString("#,0.00円"), 14) & ",ケース：" & MyString.PadLeft(checkCaseCostPriceTax.ToString("#,0.00円"), 14), "了解", "０円で登録", "共通仕入で登録", 1, 0)
                        Case 1
                            errType = 1
                        Case 2
                        Case 3
                            costPrice = checkCostPrice
                            DigitTextBox6.Value = costPrice.ToString
                            costPriceTax = checkCostPriceTax
                            DigitTextBox7.Value = costPriceTax.ToString
                            caseCostPrice = checkCaseCostPrice
                            DigitTextBox13.Value = caseCostPrice.ToString
                            caseCostPriceTax = checkCaseCostPriceTax
                            DigitTextBox14.Value = caseCostPriceTax.ToString
                        Case Else
                            errType = 1
                    End Select
                End If
                ' Case cost prices, with or without tax, require a case amount.
                If errType = 0 AndAlso (caseCostPrice <> 0 OrElse caseCostPriceTax <> 0) Then
                    If caseAmount = 0 Then
                        MsgBoxForm.ShowBox(Me, "商品登録", "仕入ケース価格があるときは、入数を入力してください", "了解", 1, 0)
                        errType = 1
                    End If
                End If
            Else
                If errType = 0 AndAlso costPrice = 0 AndAlso costPriceTax = 0 Then
                    If MsgBoxForm.ShowBox(Me, "商品登録", "仕入価格の入力を見直してください", "了解", "０円で登録", 1, 0) <> 2 Then
                        errType = 1
                    End If
                End If
                If errType = 0 Then
                    If caseCostPrice <> 0 OrElse caseCostPriceTax <> 0 Then
                        If caseAmount = 0 Then
                            MsgBoxForm.ShowBox(Me, "商品登録", "仕入ケース価格があるときは、入数を入力してください", "了解", 1, 0)
                            errType = 1
                        End If
                    End If
                End If
            End If

            categoryClass2 = GetTaxConfigFromComboBox2()
            Integer.TryParse(DigitTextBox8.Value, fill0Figures)
            Integer.TryParse(DigitTextBox10.Value, supplierCode)
            supplierGoodsCode = TextBox4.Text
            ' A supplier goods code is kept only when both a supplier and a code are given.
            ' Otherwise it is saved empty, and the supplier mapping write after registration is
            ' skipped.
            If (supplierCode = 0 OrElse supplierGoodsCode.Length = 0) Then
                supplierGoodsCode = ""
            Else
                ' When Config.GetFill0Figures is positive and longer than the code, the code is
                ' padded by MyString.PadLeft2 to that width and upper-cased. A code already that
                ' long keeps its case as typed.
                If Config.GetFill0Figures > 0 Then
                    If (Config.GetFill0Figures > supplierGoodsCode.Length) Then
                        supplierGoodsCode = MyString.PadLeft2(supplierGoodsCode, Config.GetFill0Figures).ToUpper
                    End If
                End If
            End If

            description = TextBox2.Text

            ' Descriptions are limited to 255 characters, and longer text stops the save.
            If errType = 0 AndAlso description.Length > 255 Then
                MsgBoxForm.ShowBox(Me, "商品登録", "説明が長いので見直してください", "了解", 1, 0)
                errType = 1
            End If

            If CheckBox3.Checked Then
                storeMgrFlag = 5
            Else
                storeMgrFlag = 1
            End If

            ' setType is a form-level field read by F6Button_Click; storeCode receives the same
            ' value and is stored with the goods record.
            If RadioButton2.Checked Then
                setType = 1
            ElseIf RadioButton3.Checked Then
                setType = 2
            ElseIf RadioButton4.Checked Then
                setType = 3
            Else
                setType = 0
            End If
            storeCode = setType
        ElseIf errType = -2 Then
            WriteStatusBar("商品コードは整数で入力してください", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "商品登録", "商品コードは整数で入力してください", "了解", 0, 0)

        ElseIf errType = -1 Then
            WriteStatusBar("商品コードは13桁以内で入力してください", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "商品登録", "商品コードは13桁以内で入力してください", "了解", 0, 0)

        Else
            WriteStatusBar("商品コードを入力してください", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "商品登録", "商品コードを入力してください", "了解", 0, 0)
        End If

        ' Writes happen only when every check and prompt above left errType at 0.
        If errType = 0 Then

            Dim existsFlag As Boolean = False

            ' On the F10 path a new code is added directly, while an existing code needs the
            ' overwrite prompt answered with 1.
            If packFlag = 0 Then
                ' 登録

                If DB.ExistsGoodsInfo(goodsCode, existsFlag) = False OrElse MsgBoxForm.ShowBox(Me, "登録", "上書きしますか？", "はい", "いいえ", 0, 0) = 1 Then
                    Dim goodsCode_org As Double = 0
                    Dim result As Integer

                    ' goodsCode_org is passed to AddGoodsInfo and, after a duplicate failure, is
                    ' shown as the other goods code when non-zero. The center prices are never
                    ' assigned here, so they go in as 0.
                    result = DB.AddGoodsInfo(goodsCode, goodsName, goodsName2, unitPrice, caseUnitPrice, centerUnitPrice, centerCaseUnitPrice, centerUnitPriceTax, centerCaseUnitPriceTax, jan11, jan12, 0, sectionCode, sectionCode1, taxConfig, priceType1, priceType2, costRate, caseAmount, comparePrice, costPrice, costPriceTax, caseCostPrice, caseCostPriceTax, categoryClass2, fill0Figures, supplierCode, supplierGoodsCode, description, storeCode, storeMgrFlag, supplyPropriety, goodsCode_org)

                    If result = 0 Then
                        ' After a successful add, the goods database is compacted and copied
                        ' before the dependent price and supplier writes.
                        DB.CompactMdb(DB.goodsPath(0))
                        DB.copy(DB.goodsPath(0))

                        ' Per-store selling and cost prices are written only when a store was
                        ' selected at entry. result then holds the first failure of these calls.
                        If supplyPropriety > 0 Then
                            ' 価格登録
                            result = DB.PutGoodsStorePrice(supplyPropriety, goodsCode, unitPrice, caseUnitPrice, centerUnitPrice, centerCaseUnitPrice, centerUnitPriceTax, centerCaseUnitPriceTax)
                            ' 仕入価格
                            Dim costResult As Integer = DB.PutGoodsCostStorePrice(supplyPropriety, goodsCode, costPrice, costPriceTax, caseCostPrice, caseCostPriceTax)
                            If result = 0 Then result = costResult
                            ' Both price databases are compacted and copied whether or not the
                            ' price writes succeeded.
                            DB.CompactMdb(DB.goodsPricePath(0))
                            DB.copy(DB.goodsPricePath(0))
                            DB.CompactMdb(DB.goodsPricePath(2))
                            DB.copy(DB.goodsPricePath(2))
                        End If

                        If supplierCode <> 0 AndAlso supplierGoodsCode.Length > 0 Then
                            ' The return of the supplier mapping write is not checked, so it
                            ' cannot block the package-case step.
                            DB.PutGoodsCodeBySupplierGoodsCode(goodsCode, supplierCode, supplierGoodsCode)
                            DB.CompactMdb(DB.supplierPath(1))
                            DB.copy(DB.supplierPath(1))
                        End If

                        ' The package-case step runs only when every price write reported 0.
                        If result = 0 Then
                            ' saveVersionType is set just before SetPackageCase in mode 0, which
                            ' receives the validated values and the current store code.
                            saveVersionType = True
                            SetPackageCase(0, goodsCode, goodsName, goodsName2, costRate, caseAmount, taxConfig, unitPrice, centerUnitPrice, centerUnitPriceTax, categoryClass2, costPrice, costPriceTax, caseCostPrice, caseCostPriceTax, GetStoreCodeFromComboBox(), sectionCode, sectionCode1, comparePrice, priceType1, priceType2, fill0Figures, supplierCode, supplierGoodsCode, description, storeMgrFlag)
                        Else
                            WriteStatusBar("商品登録 支店価格失敗" & "-" & result, Color.Black, 1)
                            MsgBoxForm.ShowBox(Me, "商品登録", "商品登録 支店価格失敗" & "-" & result, "了解", 1, 0)
                        End If

                    ElseIf (result = 11 OrElse result = 12 OrElse result = 13 OrElse result = 21 OrElse result = 22 OrElse result = 23) Then
                        ' Results 11 to 13 and 21 to 23 produce the duplicate message, and result
                        ' Mod 10 gives the digit shown after JANコード. For example, 22 shows 2 and
                        ' -22, with the other goods code appended when goodsCode_org is non-zero.
                        WriteStatusBar("商品登録失敗-JANコード" & result Mod 10 & "が重複しています" & "-" & result & IIf(goodsCode_org <> 0, "商品コード:" & goodsCode_org.ToString(), "").ToString(), Color.Black, 1)
                        MsgBoxForm.ShowBox(Me, "商品登録", "商品登録失敗-JANコード" & result Mod 10 & "が重複しています" & "-" & result & IIf(goodsCode_org <> 0, vbCrLf & "商品コード:" & goodsCode_org.ToString(), "").ToString(), "了解", 1, 0)
                    Else
                        ' Any other non-zero result is reported with its raw number.
                        WriteStatusBar("商品登録失敗" & "-" & result, Color.Black, 1)
                        MsgBoxForm.ShowBox(Me, "商品登録", "商品登録失敗(" & result & ")", "了解", 1, 0)
                    End If
                End If
            Else

                ' On the F11 path, SetPackageCase runs in mode 1 only when ExistsGoodsInfo returns
                ' True, existsFlag is False, and both costRate and caseAmount are non-zero.
                ' existsFlag True gets the deleted-goods message, and every other case gets the
                ' message about missing values.
                If DB.ExistsGoodsInfo(goodsCode, existsFlag) AndAlso existsFlag = False AndAlso costRate <> 0 AndAlso caseAmount <> 0 Then
                    SetPackageCase(1, goodsCode, goodsName, goodsName2, costRate, caseAmount, taxConfig, unitPrice, centerUnitPrice, centerUnitPriceTax, categoryClass2, costPrice, costPriceTax, caseCostPrice, caseCostPriceTax, GetStoreCodeFromComboBox(), sectionCode, sectionCode1, comparePrice, priceType1, priceType2, fill0Figures, supplierCode, supplierGoodsCode, description, storeMgrFlag)
                ElseIf existsFlag = True Then
                    MsgBoxForm.ShowBox(Me, "登録", "削除された商品では登録できません。", "了解", 0, 0)
                Else
                    MsgBoxForm.ShowBox(Me, "登録", "容量と入数が入力されていない商品では登録できません。", "了解", 0, 0)
                End If


            End If

        End If


    End Sub

End Class
