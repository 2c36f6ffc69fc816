''' <summary>
''' Shows a modal history window where the user picks a slip code and browses that slip's details,
''' then reports the choice back to the caller. ShowForm configures the default form instance,
''' stores the caller's values in shared fields and blocks on ShowDialog. Key and button handlers
''' step the code up or down, or re-read it, and each time call WriteReceiptDetail, which fetches
''' the slip (out-store for type 1, supply for type 2) and rebuilds the text in Label2. Enter in the
''' input box, or a key press on CheckBox1, parses the code into the shared field, sets ok to 1 and
''' closes. ShowForm then copies the results back out.
''' </summary>
Public Class PartnerJournalForm
  ' 伝票コードタイプ
  '    0：レジ（デフォルト）
  '    1：外営倉
  '    2：仕入
  Private partnerCodeType As Integer = 0

#Region " ShowForm "

  ''' <summary>
  ''' Shared so the instance event handlers can hand results back to the shared ShowForm after
  ''' ShowDialog returns.
  ''' </summary>
  Private Shared slipCode As Double = 0
  Private Shared deleteFlag As Boolean = False

  Private Shared ok As Integer = 0                                ' ボタン決定フラグ（0:キャンセル 1:OK）
  ''' <summary>
  ''' Returns 0 only when the dialog closed with ok = 1 and a nonzero code. Cancel leaves both ByRef
  ''' arguments unchanged and returns 1.
  ''' </summary>
  Shared Function ShowForm(ByVal owner As Form, ByVal codeType As Integer, ByRef slipCode As Double, ByRef deleteFlag As Boolean) As Integer
    ' 戻り値： 0：売上あり
    '          1：売上なし

    ' リターン値（0=レコードあり、1=なし）
    Dim ret As Integer = 1

    ' ボタン決定フラグ（0:キャンセル 1:OK）
    ok = 0

    ' 受取り用変数を保存
    PartnerJournalForm.slipCode = slipCode
    ' The deleteFlag field is stored here but is not read back; the result comes from CheckBox1
    ' instead.
    PartnerJournalForm.deleteFlag = deleteFlag

    ' 外営倉、仕入ラベルを保持
    My.Forms.PartnerJournalForm.partnerCodeType = codeType

    ' Everything is set on the My.Forms default instance, which is the same object whose handlers
    ' later set ok and slipCode.
    With My.Forms.PartnerJournalForm
      ' 外営倉、仕入表示の設定
      If codeType = 1 Then
        .Text = "外商履歴"
      Else
        .Text = "仕入履歴"
      End If

      ' 受取り用変数で初期化
      .InputTextBox.Value = slipCode.ToString
      ' The delete choice always starts unchecked, whatever deleteFlag the caller passed in.
      .CheckBox1.Checked = False

      ' フォーカス設定
      .InputTextBox.Focus()
      .InputTextBox.Select()

      ' MaximumSize caps the window at the owner's size, so a tall slip listing scrolls instead of
      ' growing past it.
      .AutoScroll = True
      .AutoScrollMargin = New System.Drawing.Size(12, 12)

      ' フォームの最大サイズを設定
      .MaximumSize = owner.Size
      ' オーナーの設定
      .Owner = owner

      ' 詳細書き込み
      .WriteReceiptDetail(slipCode)

      .StartPosition = FormStartPosition.CenterScreen

      ' 画面表示
      .ShowDialog()
    End With

    ' ok is 1 only if the Enter or CheckBox1 key-press handlers closed the form; Escape or the
    ' window's close box leave it at 0.
    If ok = 1 Then
      ' 値を受取り用変数に設定
      slipCode = PartnerJournalForm.slipCode

      If My.Forms.PartnerJournalForm.CheckBox1.Checked = False Then
        deleteFlag = False
      Else
        deleteFlag = True
      End If

      If slipCode <> 0 Then
        ret = 0
      End If
    End If

    Return ret
  End Function
#End Region

  ''' <summary>
  ''' Aligns the window's top edge with the owner's, or with the top of the screen when there is no
  ''' owner.
  ''' </summary>
  Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    ' メインフォームのスクリーン上の座標に合わせる
    If Owner IsNot Nothing Then
      Top = Owner.Top
    Else
      Top = 0
    End If
  End Sub

  ''' <summary>
  ''' Any key press on the checkbox confirms the dialog. Text that does not parse yields code 0,
  ''' which makes ShowForm return 1.
  ''' </summary>
  Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
    If Double.TryParse(InputTextBox.Value, slipCode) = False Then
      slipCode = 0
    End If
    ' OK
    ok = 1
    Close()
  End Sub

  ''' <summary>
  ''' Same confirm path as the checkbox key press; the parsed code is written to the shared field,
  ''' not the parameter shadowing it elsewhere.
  ''' </summary>
  Private Sub InputTextBox_PressEnter() Handles InputTextBox.PressEnter
    If Double.TryParse(InputTextBox.Value, slipCode) = False Then
      slipCode = 0
    End If
    ' OK
    ok = 1
    Close()
  End Sub

  ''' <summary>
  ''' Tab or period only refreshes the listing for the typed code, leaving the dialog open.
  ''' Unparsable text shows slip 0.
  ''' </summary>
  Private Sub InputTextBox_PressTab() Handles InputTextBox.PressTab, InputTextBox.PressPeriod
    Dim code As Double = 0
    Double.TryParse(InputTextBox.Value, code)
    WriteReceiptDetail(code)
  End Sub

  Private Sub InputTextBox_PressEscape() Handles InputTextBox.PressEscape
  End Sub

  Private Sub ButtonLabel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabel1.Click
    ' レシート番号を進める
    IncReceiptSlipCode()
  End Sub

  Private Sub ButtonLabel2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLabel2.Click
    ' レシート番号を戻す
    DecReceiptSlipCode()
  End Sub

  ''' <summary>
  ''' Unparsable input counts as 0, so the step gives 1. WriteReceiptDetail writes the new code back
  ''' into the box, so repeated steps accumulate.
  ''' </summary>
  Private Sub IncReceiptSlipCode()
    ' レシート番号を進める
    Dim code As Double = 0
    Double.TryParse(InputTextBox.Value, code)
    code += 1

    WriteReceiptDetail(code)
  End Sub

  Private Sub DecReceiptSlipCode()
    ' レシート番号を戻す
    Dim code As Double = 0
    Double.TryParse(InputTextBox.Value, code)
    code -= 1

    WriteReceiptDetail(code)
  End Sub

  Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    ' Reset both before and after handling the key, so the idle timer restarts even when the key
    ' leads to a slow slip lookup.
    ScreenControl.SetNonTouchTime(0)

    If e.KeyCode = Keys.Up Then

      ' レシート番号を進める
      IncReceiptSlipCode()
      InputTextBox.SelectAll()

    ElseIf e.KeyCode = Keys.Down Then
      ' レシート番号を戻す
      DecReceiptSlipCode()
      InputTextBox.SelectAll()

    ElseIf e.KeyCode = Keys.C OrElse e.KeyCode = Keys.D OrElse e.KeyCode = Keys.S Then
      ' C, D and S all flip the delete checkbox.
      CheckBox1.Checked = Not CheckBox1.Checked

    ElseIf e.KeyCode = Keys.PageUp Then
      ' The AutoScrollPosition getter returns negated offsets, so they are negated back before
      ' adjusting. At offset (0, 50) the getter gives (0, -50), and the new position is (-10, 40),
      ' which clamps to (0, 40): 10 pixels up.
      AutoScrollPosition = New System.Drawing.Point(-AutoScrollPosition.X - 10, -AutoScrollPosition.Y - 10)

    ElseIf e.KeyCode = Keys.PageDown Then
      AutoScrollPosition = New System.Drawing.Point(-AutoScrollPosition.X + 10, -AutoScrollPosition.Y + 10)

    ElseIf e.KeyCode = Keys.Escape Then
      ' Closes with ok still 0, so ShowForm treats it as a cancel.
      Close()

    End If
    ScreenControl.SetNonTouchTime(0)
  End Sub

  ''' <summary>
  ''' Rebuilds Label2 for one slip, then resizes the form so the client area ends 12 pixels below
  ''' the label. If the lookup fails or partnerCodeType is neither 1 nor 2, the label stays empty
  ''' and the height is unchanged.
  ''' </summary>
  Private Sub WriteReceiptDetail(ByVal slipCode As Double)
    ' 伝票コード設定
    InputTextBox.Value = slipCode.ToString

    ' 一覧クリア
    Label2.Text = Nothing

    ' 伝票ヘッダ
    Dim slipHead() As String = Nothing
    ' 伝票明細
    Dim slipDetail()() As String = Nothing
    ' 伝票明細取得
    If (partnerCodeType = 1 AndAlso DB.GetOutStoreSlip(Config.GetStoreNo, Config.GetTerminalNo, slipCode, slipHead, slipDetail) = 0) OrElse _
       (partnerCodeType = 2 AndAlso DB.GetSupplySlip(Config.GetStoreNo, Config.GetTerminalNo, slipCode, slipHead, slipDetail) = 0) Then
      ' 伝票文字列配列
      Dim cells() As String = New String() {}

      ' 伝票内容枠取得
      Dim frame() As String = Nothing

      ' 伝票出力回数、備考
      Dim header As String = ""
      Dim remarks As String = ""

      ' 伝票内容
      Dim itemName As String
      Dim number As String
      Dim priceText As String
      Dim amountText As String
      Dim price As Double
      Dim charges As String

      Dim index As Integer
      Dim sales As Double
      Dim sole As String
      Dim dt As DataRow

      Dim outTimes As Integer
      Dim pt As Integer
      Dim rest As Integer
      Dim reserve As Integer

      ' 伝票内容
      If slipDetail IsNot Nothing _
       AndAlso slipDetail.Length > 0 Then
        ' 値初期化
        itemName = ""
        number = ""
        priceText = ""
        price = 0
        amountText = ""
        charges = "  "

        For index = 0 To slipDetail.Length - 1
          sales = 0
          ' Rows whose first column is not numeric, or equals one of the credit, gift card, coupon
          ' or point-change codes, produce no line.
          If Double.TryParse(slipDetail(index)(0).ToString, sales) AndAlso _
             sales <> DB.CREDIT_CODE1 AndAlso _
             sales <> DB.CREDIT_CODE2 AndAlso _
             sales <> DB.GIFTCARD_CODE AndAlso _
             sales <> DB.COUPON_CODE AndAlso _
             sales <> DB.POINTCHANGE_CODE Then
            ' ReDim with the current length as upper bound grows the array by exactly one slot,
            ' filled at index Length - 1 below.
            ReDim Preserve cells(cells.Length)

            sole = ""
            ' The optional date column sits at index 18 for out-store slips and at 13 for supply
            ' slips.
            If partnerCodeType = 1 Then
              sole = slipDetail(index)(18)
            Else
              sole = slipDetail(index)(13)
            End If
            If sole = "" Then
              ' Padded to 30 so the following columns line up. With a date, e.g. 2024/05/01, it is
              ' appended after a space before padding.
              itemName = MyString.PadRight(slipDetail(index)(2), 30)
            Else
              itemName = MyString.PadRight(slipDetail(index)(2) & " " & CDate(sole).ToString("yyyy/MM/dd"), 30)
            End If
            ' 個数（最大７桁）
            number = CInt(slipDetail(index)(3)).ToString("@#,0").PadLeft(11)

            ' Codes 1, 2 and 3 map to one-character markers; any other value becomes two spaces.
            If slipDetail(index)(10) = "1" Then
              charges = "外"
            ElseIf slipDetail(index)(10) = "2" Then
              charges = "内"
            ElseIf slipDetail(index)(10) = "3" Then
              charges = "非"
            ElseIf slipDetail(index)(10) = "0" Then
              charges = "  "
            Else
              charges = "  "
            End If

            ' 本部入数文字列変換
            If slipDetail(index)(5) Is Nothing OrElse _
               slipDetail(index)(5) = "" OrElse _
               CDbl(slipDetail(index)(5)) = 0 Then
              ' When column 5 is empty or zero, the column 4 quantity is shown with the ｺ suffix
              ' plus two spaces. Otherwise column 5 is shown with ｹｰｽ. Both formats end three
              ' characters after the number, so the line stays aligned.
              Double.TryParse(slipDetail(index)(4), price)
              priceText = price.ToString("#,0ｺ  ").PadLeft(11)
            Else
              Double.TryParse(slipDetail(index)(5), price)
              priceText = price.ToString("#,0ｹｰｽ").PadLeft(11)
            End If

            ' 金額（最大６桁）
            amountText = CInt(slipDetail(index)(6)).ToString("#,0").PadLeft(10)

            ' The price text comes before the quantity. The quantity's @ is a literal in the
            ' format, so 1200 shows as @1,200.
            cells(cells.Length - 1) = itemName & " " & priceText & " " & number & charges & " " & amountText
          End If
        Next index
        ' Grows by two at once: a dashed separator, then the total from header field 6.
        ReDim Preserve cells(cells.Length + 1)
        cells(cells.Length - 2) = "- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -"

        cells(cells.Length - 1) = "    合    計                                          " & CInt(slipHead(6)).ToString("#,0").PadLeft(13) & "円"

        ' 得意先、仕入先マスタ
        ' 仕入先名称高速取得（得意先、仕入先マスタの内容一式）
        If slipHead(3) <> "0" Then
          ' The partner line is added only when the name lookup succeeds; the lookup differs by
          ' type, and the customer lookup also takes the store number.
          dt = Nothing
          If partnerCodeType = 1 AndAlso _
             DB.GetCustomerInfo(Config.GetStoreNo, CDbl(slipHead(3)), dt) = 0 AndAlso _
             dt IsNot Nothing Then
            ReDim Preserve cells(cells.Length)
            cells(cells.Length - 1) = "    得 意 先          " & MyString.PadRight(dt("Name").ToString, 32) & MyString.PadLeft("(" & slipHead(3) & ")", 14)
          ElseIf partnerCodeType = 2 AndAlso _
                 DB.GetSupplierInfo(CDbl(slipHead(3)), dt) = 0 AndAlso _
                 dt IsNot Nothing Then
            ReDim Preserve cells(cells.Length)
            cells(cells.Length - 1) = "    仕 入 先          " & MyString.PadRight(dt("Name").ToString, 32) & MyString.PadLeft("(" & slipHead(3) & ")", 14)
          End If
        End If
        ' 仕入先伝票コード
        If partnerCodeType = 2 AndAlso _
            slipHead(0) <> "" Then
          ReDim Preserve cells(cells.Length)
          cells(cells.Length - 1) = "    仕入先伝票コード  " & MyString.PadRight(slipHead(0), 32)
        End If
        ' A "0" date skips the line; otherwise both the slip date and the registration time from
        ' header field 1 are parsed with CDate.
        If slipHead(2) <> "0" Then
          ReDim Preserve cells(cells.Length)
          cells(cells.Length - 1) = "    伝票日付          " & MyString.PadRight(CDate(slipHead(2)).ToString("yyyy/MM/dd(ddd)"), 14) & _
                                    "     (" & CDate(slipHead(1)).ToString("yyyy/MM/dd(ddd) HH:mm") & " 登録)"
        End If


        ' 伝票出力回数、備考はレジ用
        If partnerCodeType = 1 Then
          ' 伝票出力回数
          outTimes = -1
          ' -1 is kept as a sentinel, so a lookup that leaves it untouched adds no print-count
          ' line.
          DB.GetOutStoreSlipPrint(Config.GetStoreNo, Config.GetTerminalNo, slipCode, outTimes)
          If outTimes <> -1 Then
            ' For example, 1500 shows as "1000回以上", while 7 shows as "7回".
            If outTimes > 1000 Then
              header = "    伝票出力回数      1000回以上"
            Else
              header = "    伝票出力回数      " & outTimes.ToString & "回"
            End If
          End If

          ' 備考
          If slipHead(8) IsNot Nothing AndAlso _
             slipHead(8).TrimEnd().Length > 0 Then
            ' 設定値取得
            pt = 0
            ' 設定値がある場合
            If Integer.TryParse(slipHead(9), pt) AndAlso _
               pt = 1 Then
              ' Field 9 equal to 1 selects 印字する; anything else, including unparsable text, selects
              ' 印字しない.
              remarks = "    備    考          " & slipHead(8).TrimEnd() & vbCrLf & _
                        "                      印字する"
            Else
              remarks = "    備    考          " & slipHead(8).TrimEnd() & vbCrLf & _
                        "                      印字しない"
            End If
          End If
        End If
      End If    ' 伝票内容

      ' 伝票内容、数量同時に表示
      If cells IsNot Nothing AndAlso _
         cells.Length > 0 Then
        ' Every line is prefixed by a line break, so the label starts with a blank line.
        ' Ampersands are doubled so the Label does not treat them as mnemonic markers.
        For rest = 0 To cells.Length - 1
          Label2.Text &= vbCrLf & cells(rest).Replace("&", "&&")
        Next
      End If

      If frame IsNot Nothing AndAlso _
         frame.Length > 0 Then
        For reserve = 0 To frame.Length - 1
          Label2.Text &= vbCrLf & frame(reserve).Replace("&", "&&")
        Next
      End If

      ' 伝票出力回数
      If header.Length > 0 Then
        Label2.Text &= vbCrLf & header
      End If

      ' 備考の処理
      If remarks.Length > 0 Then
        Label2.Text &= vbCrLf & remarks
      End If

      ' フォームの高さを調節する
      Height = Label2.Top + Label2.Height + 12 + (Height - ClientSize.Height)

    ElseIf slipCode < 0 Then
      ' When no slip is found for a negative code, for example after stepping below 0, the input
      ' box is cleared instead of showing the negative number.
      InputTextBox.Value = ""

    End If
  End Sub

End Class
