' Shows a modal price-check screen and reports whether the user confirmed it. ShowForm resets the
' shared result flag and the form's default instance, subscribes to touch events, and returns OK
' only when Enter was pressed in the input box. Touch, Tab or Period input runs PriceLookUp, which
' queries DB.GetPriceRow, fills a Register.goodsItemStructure and renders product, price and PLU
' details into Label1. A failed lookup plays a sound, starts a looping beep and puts the code back
' in the box. Escape then undoes one state per press: the beep, the typed text, case mode, and
' finally the form itself.
Public Partial Class PriceLookUpForm

    ''' <summary>
    ''' Set by ShowForm and used only to build the path of the looping beep sound.
    ''' </summary>
    Dim appPath As String = ""
    ''' <summary>
    ''' Case mode as 0 or 1. It is passed to DB.GetPriceRow, read as a Boolean elsewhere (non-zero
    ''' is on), and cleared after each completed lookup.
    ''' </summary>
    Dim caseFlag As Integer = 0
    ''' <summary>
    ''' True while the beep sound loops. It makes Escape stop the beep before doing anything else.
    ''' </summary>
    Dim beepFlag As Boolean = False

    Dim displayText0 As String = ""
    Dim displayText1 As String = ""
    Dim displayText2 As String = ""
    Dim displayText3 As String = ""
    Dim displayText4 As String = ""

    ''' <summary>
    ''' Shared because ShowForm is Shared. A value of 1 means Enter closed the dialog. It is reset
    ''' at the start of every ShowForm call.
    ''' </summary>
    Private Shared ok As Integer = 0

    ''' <summary>
    ''' Handles TouchForm.UserTouch. When val1 is 1, val2 replaces the input text. When val1 is -1
    ''' and val2 is "9", case mode toggles. Both paths use the Invoke-aware helpers, so a call from
    ''' another thread is safe for the controls.
    ''' </summary>
    Private Sub UserTouch(ByVal val1 As Double, ByVal val2 As String)
        If val1 = 1 Then
            SetInputBox(val2)

            SetInputBoxFocus()
        ElseIf val1 = -1 Then
            If val2 = "9" Then
                ' IIf turns caseFlag 0 into True and 1 into False, so each touch flips case mode.
                SetCase(IIf(caseFlag = 0, True, False))
            End If

            SetInputBoxFocus()
        End If
    End Sub

    ''' <summary>
    ''' Returns DialogResult.OK or Cancel as an Integer. The form is reached through its default
    ''' instance, so each call reuses the same form and its fields must be reset here.
    ''' </summary>
    Public Shared Function ShowForm(ByVal appPath As String, ByVal touchKey As Boolean) As Integer
        Dim ret As Integer = DialogResult.Cancel

        ok = 0

        PriceLookUpForm.appPath = appPath

        With PriceLookUpForm
            .caseFlag = 0

            .InputTextBox.Value() = ""
            .Label1.Text() = ""
            .CaseLabel.Visible = False

            .InputTextBox.Select()
            .InputTextBox.Focus()

            If touchKey = True Then
                ' Places the close button 71 px above the client bottom and makes it 59 px tall.
                ' With a client height of 600, Top is 529 and the bottom edge is at 588, leaving a
                ' 12 px margin.
                .CloseButtonLabel.Top = .ClientSize.Height - 12 - 29 - 30
                .CloseButtonLabel.Height = 59
            End If

            ' The subscription exists only while the dialog is open. Without the RemoveHandler
            ' after ShowDialog, every call would add one more handler and touches would reach the
            ' hidden form.
            AddHandler TouchForm.UserTouch, AddressOf .UserTouch

            .ShowDialog()

            RemoveHandler TouchForm.UserTouch, AddressOf .UserTouch
        End With

        If ok = 1 Then
            ret = DialogResult.OK
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Resets the non-touch timer both before and after handling the key. F12 closes the form
    ''' without setting ok, so ShowForm returns Cancel.
    ''' </summary>
    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ScreenControl.SetNonTouchTime(0)

        If e.KeyCode = Keys.F12 Then
            Close()
        End If

        ScreenControl.SetNonTouchTime(0)
    End Sub

    ''' <summary>
    ''' This is the only path that sets ok to 1.
    ''' </summary>
    Private Sub InputTextBox_PressEnter() Handles InputTextBox.PressEnter
        ok = 1

        Close()
    End Sub

    ''' <summary>
    ''' A touch looks the code up as a number (janFlag False).
    ''' </summary>
    Private Sub InputTextBox_PressTouch() Handles InputTextBox.PressTouch
        PriceLookUp(False)
    End Sub

    ''' <summary>
    ''' Tab or Period looks the code up through its text form (janFlag True).
    ''' </summary>
    Private Sub InputTextBox_PressPeriodTab() Handles InputTextBox.PressTab, InputTextBox.PressPeriod
        PriceLookUp(True)
    End Sub

    ''' <summary>
    ''' Each Escape clears the first active state in this order: beep, non-empty input, case mode.
    ''' With none of them active, it closes the form.
    ''' </summary>
    Private Sub InputTextBox_PressEscape() Handles InputTextBox.PressEscape
        If beepFlag Then
            SetBeep(False)
        ElseIf InputTextBox.Value IsNot Nothing AndAlso InputTextBox.Value.Length > 0 Then
            SetInputBox("")
        ElseIf caseFlag Then
            SetCase(False)
        Else
            Close()

        End If
    End Sub

    ''' <summary>
    ''' Returns early on empty, non-numeric or zero input and leaves the box unchanged. Parsing
    ''' normalises the code, so an input of "0012" is looked up and restored as "12".
    ''' </summary>
    Private Sub PriceLookUp(ByVal janFlag As Boolean)
        MySound.PlayPi()

        SetLabel("")

        Dim strIn As String = ""
        Dim dValue As Double = 0

        strIn = InputTextBox.Value
        If strIn = "" Then Exit Sub

        If Double.TryParse(strIn, dValue) = False Then Exit Sub

        If dValue = 0 Then Exit Sub

        ' The box is cleared before the lookup and refilled only on failure, so after a success it
        ' is empty for the next scan.
        SetInputBox("")

        '
        ' 商品を登録する
        '
        Dim storeNo As Integer = Config.GetStoreNo()
        Dim dr As DataRow = Nothing
        Dim goodsCode As Double = 0
        Dim goodsName As String = Nothing
        Dim goodsGroup As Double = 0
        Dim goodsPrice As Long = 0
        Dim nonPoint As Integer = 0
        Dim campaignFlag As Boolean = False
        Dim sectionName As String = Nothing
        Dim sectionPoint As Double = 0
        Dim mmtTable As DataRow() = Nothing
        Dim campaignPrice As Long = 0
        Dim campaignTaxConfig As Integer = 0
        Dim specialPrice As Long = 0
        Dim specialTaxConfig As Integer = 0
        Dim memberPrice As Long = 0
        Dim memberTaxConfig As Integer = 0
        Dim mMemberPrice As Long = 0
        Dim mMemberTaxConfig As Integer = 0
        Dim eMemberPrice As Long = 0
        Dim eMemberTaxConfig As Integer = 0
        Dim taxConfig As Integer = 0
        Dim netCostPrice As Double = 0
        Dim taxConfigNetCostPrice As Integer = 0
        Dim netCostPrice2 As Double = 0

        If janFlag Then
            ' A non-zero return or a missing row counts as not found. The two branches differ only
            ' in passing dValue as text or as a Double. The later steps read the values this call
            ' leaves in the price, campaign, member, mix-match and cost variables.
            If DB.GetPriceRow(dValue.ToString, storeNo, caseFlag, False, _
                   dr, goodsPrice, nonPoint, campaignFlag, _
                   sectionName, sectionPoint, mmtTable, campaignPrice, campaignTaxConfig, _
                   specialPrice, specialTaxConfig, memberPrice, memberTaxConfig, _
                   mMemberPrice, mMemberTaxConfig, eMemberPrice, eMemberTaxConfig, _
                   netCostPrice, netCostPrice2, taxConfig, taxConfigNetCostPrice) <> 0 OrElse dr Is Nothing Then

                My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Asterisk)
                ' The loop keeps sounding until Escape or form closing calls SetBeep(False).
                SetBeep(True)
                SetInputBox(dValue.ToString)
                Exit Sub
            End If
        Else
            If DB.GetPriceRow(dValue, storeNo, caseFlag, False, _
                   dr, goodsPrice, nonPoint, campaignFlag, _
                   sectionName, sectionPoint, mmtTable, campaignPrice, campaignTaxConfig, _
                   specialPrice, specialTaxConfig, memberPrice, memberTaxConfig, _
                   mMemberPrice, mMemberTaxConfig, eMemberPrice, eMemberTaxConfig, _
                   netCostPrice, netCostPrice2, taxConfig, taxConfigNetCostPrice) <> 0 OrElse dr Is Nothing Then

                My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Asterisk)
                SetBeep(True)
                SetInputBox(dValue.ToString)
                Exit Sub
            End If
        End If

        '
        ' マスタ登録用データを取得する
        '
        If janFlag AndAlso dr Is Nothing Then

            '新登録データからの取得
            Dim regGoodsPrice As Long = 0

            If (DB.GetEasyRegGoodsInfo(dValue, goodsCode, goodsName, goodsPrice, regGoodsPrice, goodsGroup, taxConfig)) = 0 Then
                If caseFlag Then
                    goodsPrice = regGoodsPrice
                End If
            End If
        Else

            ' TryParse leaves goodsCode and goodsGroup at 0 when the row text does not parse.
            Double.TryParse(dr.Item("GoodsCode").ToString, goodsCode)
            goodsName = dr.Item("GoodsName").ToString
            Double.TryParse(dr.Item("SectionCode").ToString, goodsGroup)
        End If

        '該当のデータなし
        If caseFlag AndAlso goodsPrice = 0 Then
            My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Asterisk)
            SetBeep(True)
            InputTextBox.Text = dValue.ToString
        ElseIf goodsPrice = 0 Then
            My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Asterisk)
            SetBeep(True)
        End If

        '
        ' GoodsItem にデータを設定する
        '
        Dim goodsItem As Register.goodsItemStructure

        ' The item is always built for a quantity of 1.
        goodsItem.goodsQuantity = 1

        goodsItem.goodsCode = goodsCode
        goodsItem.goodsName = goodsName
        goodsItem.goodsPrice = goodsPrice

        goodsItem.campaignFlag = IIf(campaignFlag, 1, 0)
        goodsItem.netGoodsPrice = goodsPrice

        ' DBNull columns fall back to 0 here and in the Capacity and CaseAmount checks below.
        If (dr IsNot Nothing) AndAlso (dr.Item("Discount") IsNot System.DBNull.Value) Then
            goodsItem.nonDiscount = CInt(dr.Item("Discount"))
        Else
            goodsItem.nonDiscount = 0
        End If

        goodsItem.nonPoint = nonPoint

        goodsItem.netCostPrice = MyRound.Round(netCostPrice, 5, -3)
        goodsItem.netCostPrice2 = MyRound.Round(netCostPrice2, 5, -3)

        goodsItem.sectionCode = goodsGroup
        goodsItem.sectionName = sectionName
        goodsItem.sectionPoint = sectionPoint

        goodsItem.taxConfig = taxConfig

        goodsItem.netCostPriceTaxConfig = taxConfigNetCostPrice

        goodsItem.netCostPrice2TaxConfig = taxConfigNetCostPrice

        ' 消費税率を調べる
        DB.GetTaxRate(goodsItem.tax, Now)

        If (dr IsNot Nothing) AndAlso (dr.Item("Capacity") IsNot System.DBNull.Value) Then
            Double.TryParse(dr.Item("Capacity").ToString, goodsItem.capacity)
        Else
            goodsItem.capacity = 0
        End If

        If (dr IsNot Nothing) AndAlso (dr.Item("CaseAmount") IsNot System.DBNull.Value) Then
            Integer.TryParse(dr.Item("CaseAmount").ToString, goodsItem.caseAmount)
        Else
            goodsItem.caseAmount = 0
        End If

        ' Case mode is used up by one lookup: the case quantity copies the quantity of 1, and the
        ' flag and its label are cleared.
        If caseFlag Then
            goodsItem.goodsCaseQuantity = goodsItem.goodsQuantity
            SetCase(False)
        End If

        If (dr IsNot Nothing) AndAlso (dr.Item("GoodsType") IsNot System.DBNull.Value) Then
            Integer.TryParse(dr.Item("GoodsType").ToString, goodsItem.goodsType)
        End If

        ' With discountType 0, discountAmount is a fixed amount: price 300 with amount 20 gives
        ' (300-20)×1 = 280. Any other discountType treats it as a percentage: 20 gives 300-60 =
        ' 240.
        goodsItem.goodsAmount = (goodsItem.goodsPrice - CInt(IIf(goodsItem.discountType = 0, goodsItem.discountAmount, goodsItem.goodsPrice * goodsItem.discountAmount / 100))) * goodsItem.goodsQuantity

        '
        ' ミックスマッチ情報をセットする
        '
        If (mmtTable IsNot Nothing) AndAlso (mmtTable.Length > 0) Then

            goodsItem.mmtCode = mmtTable(0).Item("MmtCode")
            goodsItem.mmtAmount = mmtTable(0).Item("Amount")
            goodsItem.mmtPrice = mmtTable(0).Item("Price")
            goodsItem.mmtType = IIf(mmtTable(0).Item("MmtType") Is System.DBNull.Value, 0, mmtTable(0).Item("MmtType"))
            goodsItem.mmtTaxConfig = IIf(mmtTable(0).Item("TaxConfig") Is System.DBNull.Value, 0, mmtTable(0).Item("TaxConfig"))
            goodsItem.mmtPoint = 0
        End If

        ' Sales tax label: taxConfig 0 gives "(非)", 1 gives "(外)", and any other value gives
        ' "(内)".
        Dim postfix As String = "(内)"

        If goodsItem.taxConfig = 0 Then
            postfix = "(非)"

        ElseIf goodsItem.taxConfig = 1 Then
            postfix = "(外)"

        End If

        ' Cost tax label uses a different default: 0 gives "(非)", 2 gives "(内)", and any other
        ' value, including 1, gives "(外)".
        Dim postfix2 As String = "(外)"

        If goodsItem.netCostPriceTaxConfig = 0 Then
            postfix2 = "(非)"

        ElseIf goodsItem.netCostPriceTaxConfig = 2 Then
            postfix2 = "(内)"

        End If

        Dim strPluCode1 As String = ""

        ' Without a stored JanCode1, the typed (normalised) number is shown instead.
        If dr IsNot Nothing AndAlso dr("JanCode1") IsNot DBNull.Value Then
            strPluCode1 = dr("JanCode1").ToString
        Else
            strPluCode1 = dValue.ToString
        End If

        Dim strPluCode2 As String = ""

        If dr IsNot Nothing AndAlso dr("JanCode2") IsNot DBNull.Value Then
            strPluCode2 = dr("JanCode2").ToString
        End If

        ' Maps the configured tax rounding to the mode passed to MyRound.Round: 1 becomes 0, 9
        ' stays 9, and anything else becomes 5.
        Dim roundingValue As Integer = 5

        Select Case Config.GetRegTaxRounding()
            Case 1
                roundingValue = 0
            Case 9
                roundingValue = 9
        End Select

        '消費税率を調べる
        Dim taxRate2 As Double = 0.08
        ' Tax-inclusive figures use price × (1 + rate). For example, 1000 at 0.08 is rounded from
        ' 1080 and shown as "8％込".
        DB.GetTaxRate(taxRate2, Now)

        Dim dPrice1 As String = goodsItem.goodsPrice.ToString("#,0") & "円" & postfix _
            & IIf(taxConfig = 1, "（" & (taxRate2 * 100).ToString & "％込" & MyRound.Round(goodsItem.goodsPrice * (1 + taxRate2), roundingValue) & "円）", "").ToString _
            & IIf(campaignFlag, "＊キャンペーン価格" & vbCrLf & "（通常価格：￥" & campaignPrice.ToString("#,0") & "円）" _
                  & IIf(taxConfig = 1, "　（" & (taxRate2 * 100).ToString & "％込" & MyRound.Round(campaignPrice * (1 + taxRate2), roundingValue).ToString("#,0") & "円）", "").ToString, "").ToString _
            & vbCrLf

        ' This is the price block that priceInfo displays. Tax-inclusive text appears only when
        ' taxConfig is 1. Each member tier adds a line only when its price is non-zero. A
        ' mix-match line is added when mmtCode is non-zero. The block ends with vbCrLf, so the
        ' cost line follows it directly.
        Dim dPrice2 As String = goodsItem.goodsPrice.ToString("#,0") & "円" & postfix _
            & IIf(taxConfig = 1, "（" & (taxRate2 * 100).ToString & "％込" & MyRound.Round(goodsItem.goodsPrice * (1 + taxRate2), roundingValue).ToString("#,0") & "円）", "").ToString _
            & IIf(campaignFlag, "＊キャンペーン価格" & vbCrLf & "          ：￥" & campaignPrice.ToString("#,0") & "円  " _
                  & IIf(taxConfig = 1, "　（" & (taxRate2 * 100).ToString & "％込" & MyRound.Round(campaignPrice * (1 + taxRate2), roundingValue).ToString("#,0") & "円）", "").ToString _
                  & "＊通常価格", "").ToString _
            & vbCrLf _
            & IIf(Not (memberPrice = 0), "          ：￥" & memberPrice.ToString("#,0") & "円  " _
                  & IIf(taxConfig = 1, "　（" & (taxRate2 * 100).ToString & "％込" & MyRound.Round(memberPrice * (1 + taxRate2), roundingValue).ToString("#,0") & "円）", "").ToString _
                  & "＊会員価格" & vbCrLf, "").ToString _
            & IIf(Not (mMemberPrice = 0), "          ：￥" & mMemberPrice.ToString("#,0") & "円  " _
                  & IIf(taxConfig = 1, "　（" & (taxRate2 * 100).ToString & "％込" & MyRound.Round(mMemberPrice * (1 + taxRate2), roundingValue).ToString("#,0") & "円）", "").ToString _
                  & "＊メール会員価格" & vbCrLf, "").ToString _
            & IIf(Not (eMemberPrice = 0), "          ：￥" & eMemberPrice.ToString("#,0") & "円  " _
                  & IIf(taxConfig = 1, "　（" & (taxRate2 * 100).ToString & "％込" & MyRound.Round(eMemberPrice * (1 + taxRate2), roundingValue).ToString("#,0") & "円）", "").ToString _
                  & "＊業務会員価格" & vbCrLf, "").ToString _
            & IIf(Not (goodsItem.mmtCode = 0), "           :ミックスマッチ対象商品" & vbCrLf, "").ToString

        Dim priceInfo As String = ""

        priceInfo = "商品コード：" & goodsItem.goodsCode _
                    & vbCrLf & "商  品  名：" & goodsItem.goodsName _
                    & vbCrLf & "部      門：" & goodsItem.sectionName _
                    & vbCrLf & "容      量：" & goodsItem.capacity _
                    & vbCrLf & "入      数：" & goodsItem.caseAmount _
                    & vbCrLf & "価      格：￥" & dPrice2 _
                    & "仕      入：￥" & goodsItem.netCostPrice & postfix2 _
                    & vbCrLf & "PLUコード1：" & strPluCode1 _
                    & vbCrLf & "PLUコード2：" & strPluCode2 _
                    & vbCrLf

        ' Goes through SetLabel so the text reaches Label1 on the control's thread.
        SetLabel(priceInfo)

    End Sub

    Private Delegate Sub SetDisplayInvoker(ByVal text0 As String, ByVal text1 As String, ByVal text2 As String, ByVal text3 As String, ByVal text4 As String)

    ''' <summary>
    ''' If called off the UI thread, it re-invokes itself on it. It then caches the five texts and
    ''' writes them to both customer displays.
    ''' </summary>
    Protected Sub SetDisplay(ByVal text0 As String, ByVal text1 As String, ByVal text2 As String, ByVal text3 As String, ByVal text4 As String)

        If Me.InvokeRequired Then

            Me.Invoke(New SetDisplayInvoker(AddressOf SetDisplay), New String() {text0, text1, text2, text3, text4})
        Else

            displayText0 = text0
            displayText1 = text1
            displayText2 = text2
            displayText3 = text3
            displayText4 = text4

            OposIF.WriteDisplay(displayText0, 0, Nothing)
            SubDisplayForm.ShowLine(displayText1, displayText2, displayText3, displayText4)

        End If

    End Sub

    Private Sub PriceLookUpForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SetBeep(False)
    End Sub

    Private Sub PriceLookUpForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = "c" Then
            SetCase(IIf(caseFlag = 0, True, False))
        End If
    End Sub

    Private Delegate Sub SetInputBoxInvoker(ByVal val As String)

    ''' <summary>
    ''' Each Set helper below uses the same pattern: when InvokeRequired is true, the call is
    ''' re-marshalled to the control's thread and the control is touched only there.
    ''' </summary>
    Private Sub SetInputBox(ByVal val As String)

        If InputTextBox.InvokeRequired Then
            InputTextBox.Invoke(New SetInputBoxInvoker(AddressOf SetInputBox), New String() {val})
        Else
            InputTextBox.Value = val

        End If

    End Sub

    Private Sub SetInputBoxFocus()

        If InputTextBox.InvokeRequired Then
            InputTextBox.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf SetInputBoxFocus))
        Else
            InputTextBox.Select()
            InputTextBox.Focus()

        End If
    End Sub

    Private Delegate Sub SetLabelInvoker(ByVal text As String)

    Private Sub SetLabel(ByVal text As String)


        If Label1.InvokeRequired Then
            Label1.Invoke(New SetLabelInvoker(AddressOf SetLabel), New String() {text})
        Else
            Label1.Text = text

        End If

    End Sub

    ''' <summary>
    ''' Stores the flag as 1 or 0 and keeps the CASE label in step with it.
    ''' </summary>
    Private Sub SetCase(ByVal val As Boolean)
        If val Then
            caseFlag = 1
        Else
            caseFlag = 0
        End If

        SetCaseVisible()

    End Sub

    Private Sub SetCaseVisible()
        If CaseLabel.InvokeRequired Then
            CaseLabel.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf SetCaseVisible))
        Else
            If caseFlag Then
                CaseLabel.Visible = True
            Else
                CaseLabel.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' BackgroundLoop repeats the wav until Audio.Stop. Stop ends whatever My.Computer.Audio is
    ''' playing, not only this loop.
    ''' </summary>
    Private Sub SetBeep(ByVal val As Boolean)
        beepFlag = val

        If beepFlag Then
            My.Computer.Audio.Play(appPath & ".\..\data\pee.wav", AudioPlayMode.BackgroundLoop)
        Else
            My.Computer.Audio.Stop()
        End If

    End Sub


    ''' <summary>
    ''' Closing here leaves ok at 0, so ShowForm returns Cancel.
    ''' </summary>
    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Me.Close()
    End Sub
End Class
