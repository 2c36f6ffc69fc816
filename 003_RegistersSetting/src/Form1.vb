' Generates bulk test receipt slips. On load it reads a receipt slip code through
' DB.GetReceiptSlipCode, shows it as ten digits, and pre-fills the count box. Pressing Button1
' validates the count and then calls DB.a20130301TestPutReceiptSlip once per index. Each call gets
' a header built from the loop index and the same three fixed detail rows. Label2 collects one
' entry per slip, and the button stays disabled while the loop runs.
Imports System.Math
Imports Utility.Constraints
Imports Utility.Store

#Region "Form1Classの定義"
Public Class Form1

  ''2013.03.01
  Dim receiptSlipCode As Double = 0
  ''' <summary>
  ''' Default count shown at load; the click handler overwrites it through TryParse before every
  ''' run, so a rejected entry still leaves 0 or a non-positive value here.
  ''' </summary>
  Dim slipSize As Integer = 100

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    If TextBox1.Text IsNot Nothing AndAlso TextBox1.Text.Length > 0 Then
      ' TryParse writes straight into the field and accepts surrounding whitespace; "abc" leaves 0
      ' and "-5" leaves -5, and both are rejected by returning without any message.
      If Integer.TryParse(TextBox1.Text, slipSize) AndAlso slipSize > 0 Then

      Else
        Exit Sub
      End If
    Else
      Exit Sub
    End If
    ' Writes back the parsed value, so an entry like " 007" is shown as "7".
    TextBox1.Text = slipSize.ToString

    ' Disabled first because DoEvents inside the loop would otherwise let a second click start a
    ' nested run.
    Button1.Enabled = False
    Try
    ' Runs slipSize calls, indexes 0 to slipSize - 1; with the default 100 that is 0 to 99.
    For index As Integer = 0 To slipSize - 1

      ' Thirteen header values; the second exceeds Integer range, so it is computed as Long, e.g.
      ' index 5 gives "2900000000005".
      Dim headerItemEnter As String() = {"1", (2900000000000 + index).ToString, index.ToString _
        , "係員名前（" + index.ToString + "）", (10000 + index).ToString, (100000 + index).ToString, (100 + index).ToString _
        , index.ToString, (index + 10).ToString, (index + 20).ToString, (index + 30).ToString, index.ToString, (index + 50).ToString}

      Dim detailListItemEnter As [String]()() = Nothing
      ' Three detail rows of 29 strings each, because upper bounds 28 give indexes 0 to 28.
      detailListItemEnter = New [String](2)() {New [String](28) {}, New [String](28) {}, New [String](28) {}}

      'データリスト2（あるだけ）
      detailListItemEnter(0)(0) = "101"
      detailListItemEnter(0)(1) = "goodsName"
      detailListItemEnter(0)(2) = "301"
      detailListItemEnter(0)(3) = "3"
      detailListItemEnter(0)(4) = "0"
      detailListItemEnter(0)(5) = "1"
      detailListItemEnter(0)(6) = "0"
      detailListItemEnter(0)(7) = "900"
      detailListItemEnter(0)(8) = "2"
      detailListItemEnter(0)(9) = "sectionName"
      detailListItemEnter(0)(10) = ""
      detailListItemEnter(0)(11) = ""
      detailListItemEnter(0)(12) = ""
      detailListItemEnter(0)(13) = "300"
      detailListItemEnter(0)(14) = "250"
      detailListItemEnter(0)(15) = ""
      detailListItemEnter(0)(16) = "1"
      detailListItemEnter(0)(17) = "301"
      detailListItemEnter(0)(18) = "1"
      detailListItemEnter(0)(19) = "3"
      detailListItemEnter(0)(20) = "900"
      detailListItemEnter(0)(21) = "2"
      detailListItemEnter(0)(22) = "2"
      detailListItemEnter(0)(23) = "1"
      detailListItemEnter(0)(24) = "1"
      detailListItemEnter(0)(25) = "20"
      detailListItemEnter(0)(26) = "180"
      detailListItemEnter(0)(27) = "6"
      detailListItemEnter(0)(28) = "2"

      detailListItemEnter(1)(0) = "102"
      detailListItemEnter(1)(1) = "goodsName2商品２"
      detailListItemEnter(1)(2) = "332"
      detailListItemEnter(1)(3) = "0"
      detailListItemEnter(1)(4) = "3"
      detailListItemEnter(1)(5) = "2"
      detailListItemEnter(1)(6) = "1"
      detailListItemEnter(1)(7) = "990"
      detailListItemEnter(1)(8) = "2"
      detailListItemEnter(1)(9) = "sectionName部門２"
      detailListItemEnter(1)(10) = ""
      detailListItemEnter(1)(11) = ""
      detailListItemEnter(1)(12) = ""
      detailListItemEnter(1)(13) = "300"
      detailListItemEnter(1)(14) = "250"
      detailListItemEnter(1)(15) = ""
      detailListItemEnter(1)(16) = "1"
      detailListItemEnter(1)(17) = "330"
      detailListItemEnter(1)(18) = "1"
      detailListItemEnter(1)(19) = "3"
      detailListItemEnter(1)(20) = "990"
      detailListItemEnter(1)(21) = "2"
      detailListItemEnter(1)(22) = "2"
      detailListItemEnter(1)(23) = "1"
      detailListItemEnter(1)(24) = "1"
      detailListItemEnter(1)(25) = "20"
      detailListItemEnter(1)(26) = "180"
      detailListItemEnter(1)(27) = "6"
      detailListItemEnter(1)(28) = "2"

      detailListItemEnter(2)(0) = "103"
      detailListItemEnter(2)(1) = "goodsName商品名3"
      detailListItemEnter(2)(2) = "363"
      detailListItemEnter(2)(3) = "3"
      detailListItemEnter(2)(4) = "0"
      detailListItemEnter(2)(5) = "33"
      detailListItemEnter(2)(6) = "0"
      detailListItemEnter(2)(7) = "1080"
      detailListItemEnter(2)(8) = "6"
      detailListItemEnter(2)(9) = "部門名６"
      detailListItemEnter(2)(10) = ""
      detailListItemEnter(2)(11) = ""
      detailListItemEnter(2)(12) = ""
      detailListItemEnter(2)(13) = "300"
      detailListItemEnter(2)(14) = "250"
      detailListItemEnter(2)(15) = ""
      detailListItemEnter(2)(16) = "1"
      detailListItemEnter(2)(17) = "301"
      detailListItemEnter(2)(18) = "1"
      detailListItemEnter(2)(19) = "3"
      detailListItemEnter(2)(20) = "900"
      detailListItemEnter(2)(21) = "2"
      detailListItemEnter(2)(22) = "2"
      detailListItemEnter(2)(23) = "1"
      detailListItemEnter(2)(24) = "1"
      detailListItemEnter(2)(25) = "20"
      detailListItemEnter(2)(26) = "180"
      detailListItemEnter(2)(27) = "6"
      detailListItemEnter(2)(28) = "2"

      ' Store and terminal numbers go through CInt, so a non-numeric config value throws and the
      ' Finally below still re-enables the button.
      Dim ret As Integer = DB.a20130301TestPutReceiptSlip( _
               CInt(Config.GetStoreNo()), CInt(Config.GetTerminalNo()), receiptSlipCode, Now, headerItemEnter, detailListItemEnter)
      ' Only 0 counts as success; any other code is listed separately with "NG:" on its own line.
      If ret = 0 Then
        Label2.Text &= index.ToString + ", "
      Else
        Label2.Text &= vbCrLf + "NG:" + index.ToString + vbCrLf
      End If
      ' Pumps messages so Label2 repaints and the form can be closed mid-run; the check after it
      ' stops before touching controls of a disposed form.
      Application.DoEvents()
      If Me.IsDisposed Then Exit Sub

    Next
    Finally
      ' Checked again because the early Exit Sub on disposal also passes through Finally.
      If Not Me.IsDisposed Then Button1.Enabled = True
    End Try

  End Sub

  Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    DB.GetReceiptSlipCode(False, receiptSlipCode)
    ' The custom format pads to ten digits and rounds away any fraction of the Double, e.g. 123
    ' shows as "0000000123".
    Label1.Text = receiptSlipCode.ToString("0000000000")
    TextBox1.Text = slipSize.ToString

  End Sub

End Class
#End Region
