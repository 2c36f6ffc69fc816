Imports System.Drawing.Color
Imports DotNetBarcode
''' <summary>
''' Register.vb
''' </summary>
''' <remarks></remarks>
Partial Public Class Register
#Region "メンバー変数"

    ''' <summary>
    ''' Written only by SetTrain on the UI thread. SetReceiptNumberLabel passes it to
    ''' DB.GetReceiptSlipCode, so training and live sales read separate receipt numbers.
    ''' </summary>
    Private trainingMode As Boolean = False         '訓練モード
    '会員制度移行用
    Private memberCardStart As Double = 0                   '会員カード導入制限日付の開始日
    Private memberCardEnd As Double = 0                     '会員カード導入制限日付の終了日

    ''' <summary>
    ''' SetDisplay shows this text after the customer display error, e.g. Sub2 "E1" and Sub1 "X"
    ''' appear as "E1, X" in red.
    ''' </summary>
    Private statusBarMessage1Sub1 As String = ""
    ''' <summary>
    ''' Holds the last customer display error from SetDisplay. A successful write resets it to "",
    ''' so a stale error drops off the status bar on the next good write.
    ''' </summary>
    Private statusBarMessage1Sub2 As String = ""

    Private opeModeFlag As Integer = 0
    Private totalModeFlag As Integer = 0      'TotalModeFlag'

    ''' <summary>
    ''' Table rows for the current sale; pause0 below has the same element type.
    ''' </summary>
    Private tableItem() As tableItemStructure = Nothing

#Region "Pause用のメンバー変数"
    ''' <summary>
    ''' The pause fields mirror the live fields one for one: pause0 matches tableItem, pause1 to
    ''' pause8 are goods lists, and the pauseMember* fields copy the member* fields further down.
    ''' </summary>
    Private pause As Integer = 0
    Private pause0() As tableItemStructure = Nothing
    Private pause1() As goodsItemStructure = Nothing
    Private pause2() As goodsItemStructure = Nothing
    Private pause3 As goodsItemStructure = Nothing
    Private pause4() As goodsItemStructure = Nothing
    Private pause5() As goodsItemStructure = Nothing
    Private pause6() As goodsItemStructure = Nothing
    Private pause7() As goodsItemStructure = Nothing
    Private pause8() As goodsItemStructure = Nothing
    Private pauseMemberCode As Double = 0
    Private pauseMemberName As String = Nothing
    Private pauseMemberEmail As String = Nothing
    Private pauseMemberPro As Boolean = Nothing
    Private pauseMemberPoint As Double = 0
    Private pauseMemberDisenabled As Boolean = Nothing

    ''' <summary>
    ''' Left at the Date default like memberLastBuyDay; SetMemberLabel treats that default as no
    ''' previous visit.
    ''' </summary>
    Private pauseMemberLastBuyDay As Date
    Private pauseMemberLastTotal As Double = 0
    Private pauseMemberLastRegi As Integer = 0
    Private pauseMemberPhone As String = ""

    ''' <summary>
    ''' Index of the selected row kept with the pause state.
    ''' </summary>
    Private indicateRow As Integer = 0               '選択されている行数'
#End Region

    Private beepFlag As Boolean = False              'スキャン後のビープの有無'
    ''' <summary>
    ''' Set when a scanned code found no price; prePlu1 and prePlu2 keep the code and subcode read
    ''' by that scan.
    ''' </summary>
    Private priceSearchFailer As Boolean = False     'スキャン後の価格未検索フラグ'
    Private prePlu1 As Integer = 0                  'スキャン後PLUCODE'
    Private prePlu2 As Double = 0                   'スキャン後のPLUSUBCODE'
    Private piVolumn As Integer = 0
    Private filePathPee As String = Nothing
    Private filePathPi As String = Nothing

    Private digitSound As Boolean = False            '_KeyUp'
    '##0080##　↓
    Private subTotal As Boolean = False          'サブトータルパネルの表示の有無'
    '##0080##　↑

    Private goodsItem() As goodsItemStructure = Nothing
    Private mmtItem() As goodsItemStructure = Nothing

    Private subtotalDiscount As goodsItemStructure
    ''' <summary>
    ''' Declared with upper bound 1, so it holds exactly two entries (indexes 0 and 1).
    ''' </summary>
    Private creditItem(1) As goodsItemStructure
    Private giftCardItem() As goodsItemStructure = Nothing
    Private couponPointItem() As goodsItemStructure = Nothing
    Private pointChangeItem() As goodsItemStructure = Nothing

    '##0040##　↓
    Private bottleReturnItem() As goodsItemStructure = Nothing
    '##0040##　↑

    Private sumTotal As Long = 0

#Region "Calc用のメンバー変数"
    ''' <summary>
    ''' Sale-wide counters: item count and the summed goods price, both as Long, while the tax split
    ''' sums below are Double.
    ''' </summary>
    Private goodsQuantity As Long = 0                '点数'
    Private goodsTotal As Long = 0                   'goodsItem.GoodsPrice'

    '非課税/課税(外税/内税)別の金額の合計'
    Private goodsTotalNonTaxSum As Double = 0        '商品部門を非課税の各商品の金額の合計'
    Private goodsTotalOutTaxSum As Double = 0        '商品部門を外税の各商品の金額の合計'
    Private goodsTotalInTaxSum As Double = 0         '商品部門を内税の各商品の金額の合計'
    '本体10%(外税)/内税分'
    Private goodsTotalOutTax As Double = 0           'goodsTotalに消費税金額を含まない合計'
    Private goodsTotalInTax As Double = 0            '外税にした時に課税だけを外税計算して足し込む額を求めるための内税'

    ''' <summary>
    ''' Subtotal discounts use the same three-way tax split as the goods totals, so each class can
    ''' be reduced separately.
    ''' </summary>
    Private subtotalDiscountTotal As Double = 0      '小計値引金額'
    Private subtotalDiscountNonTaxSum As Double = 0  '非課税の小計値引額の合計'
    Private subtotalDiscountOutTaxSum As Double = 0  '外税の小計値引額の合計'
    Private subtotalDiscountInTaxSum As Double = 0   '内税の小計値引額の合計'

    'ポイント加算対象金額'
    Private pointableTotalTaxIncludeX As Double = 0  'ポイント加算対象金額(税込)のポイント加算率x掛ける前の金額'
    Private pointableTotalTaxExcludeX As Double = 0  'ポイント加算対象金額(税抜)のポイント加算率x掛ける前の金額'
    Private pointableTotalTaxIncludeBase As Double = 0 'ポイント加算対象金額(税込)のもとになる額の合計
    Private pointableTotalTaxExcludeBase As Double = 0 'ポイント加算対象金額(税抜)のもとになる額の合計
    '##0076## ↓
    Private moneyTotalTaxInclude As Double = 0
    Private moneyTotalTaxExclude As Double = 0
    '##0076## ↑
    Private cashTotal As Long = 0

    '##0040##　ビンリターン対応
    Private bottleReturnTotal As Long = 0
    Private bottleReturnTotalNonTaxSum As Double = 0        '商品部門を非課税の各商品の金額の合計'
    Private bottleReturnTotalOutTaxSum As Double = 0        '商品部門を外税の各商品の金額の合計'
    Private bottleReturnTotalInTaxSum As Double = 0         '商品部門を内税の各商品の金額の合計'
    '本体10%(外税)/内税分'
    Private bottleReturnTotalOutTax As Double = 0
    Private bottleReturnTotalInTax As Double = 0
    '##0040##　↑

    Private giftcardTotal As Long = 0                'ギフトカード関連'
    Private couponTotal As Long = 0
    Private pointChangeTotal As Long = 0

    Private credit1Total As Long = 0                 'クレジット関連'
    Private credit2Total As Long = 0

    Private point As Long = 0

    '##0080##　↓
#End Region
    '##0080##　↑

    Private memberCode As Double = 0
    ''' <summary>
    ''' memberName, memberEmail, memberPoint, memberDisenabled, memberPro and the last-visit fields
    ''' feed SetMemberLabel directly; the label text reflects their state at call time.
    ''' </summary>
    Private memberName As String = Nothing
    Private memberEmail As String = Nothing
    Private memberPro As Boolean = Nothing
    Private memberPoint As Double = 0
    Private memberDisenabled As Boolean = Nothing

    ''' <summary>
    ''' A value equal to the Date default is shown as no last visit in SetMemberLabel.
    ''' </summary>
    Private memberLastBuyDay As Date
    Private memberLastTotal As Double = 0
    Private memberLastRegi As Integer = 0
    Private memberPhone As String = Nothing

    Private y10000Flag As Integer = 0
    Private y10000Flag2 As Integer = 0

    ''' <summary>
    ''' Mirrors CaseLabel visibility: SetCase writes 1 when shown and 0 when hidden.
    ''' </summary>
    Private caseFlag As Integer = 0
    ''' <summary>
    ''' Defaults to printing the receipt; NonReceiptLabel is the matching screen indicator.
    ''' </summary>
    Private receiptFlag As Boolean = True           'レシート印字を行うか否かを選択するフラグ'

    Private touchGoodsCode As String = ""
    Private touchSectionCode As Integer = 0
    Private touchVal As Integer = 0
    Private touchKey As Boolean = False

    ''' <summary>
    ''' Last texts passed to SetDisplay: text0 goes to the OPOS customer display and text1 to text4
    ''' to the sub display form.
    ''' </summary>
    Private displayText0 As String = ""
    Private displayText1 As String = ""
    Private displayText2 As String = ""
    Private displayText3 As String = ""
    Private displayText4 As String = ""

    Private mmtIndex As Integer()

    Private isTrial As Boolean = False

    Private orderCustomerCode As Integer() = Nothing
    ''' <summary>
    ''' Host form for all UI dispatch below; every wrapper type-tests it against RegisterForm1 and
    ''' RegisterForm2 and does nothing for any other value, Nothing included.
    ''' </summary>
    Private f As BaseFButtonForm1 = Nothing
    Private trainingLabel As Label = Nothing
    Private ReceiptNumberLabel As Label = Nothing
    Private PauseLabel As Label = Nothing
    Private RegTimeLabel As Label = Nothing
    Private MemberLabel1 As Label = Nothing
    Private MemberLabel2 As Label = Nothing
    Private TotalLabel As Label = Nothing
    Private TotalSubLabel As Label = Nothing
    Private TotalSubLabel2 As MyLabel1 = Nothing
    Private TotalSubLabel3 As Label = Nothing
    Private TotalSubLabel4 As MyLabel1 = Nothing
    Private TotalSubLabel5 As MyLabel1 = Nothing
    Private ReceiptMoneyLabel As Label = Nothing
    Private ChangeLabel As Label = Nothing
    Private CaseLabel As MyLabel1 = Nothing
    Private NonReceiptLabel As Label = Nothing
    Private InputTextBox As TextBox = Nothing
    ''' <summary>
    ''' Set only while SetInputTextBox is retrying, so a failing retry cannot start another one.
    ''' </summary>
    Private inputTextBoxRetry As Boolean = False
    Private TouchCallLabel As ButtonLabel = Nothing
    Private ButtonLabelGiftPresent As ButtonLabel = Nothing
    ''' <summary>
    ''' Panel and MyLabel1 references below may be Nothing; the MyLabel1 and panel setters check for
    ''' that before use.
    ''' </summary>
    Private subTotalPanel As Panel = Nothing
    Private subTotalLabel1 As MyLabel1 = Nothing
    Private subTotalLabel2 As MyLabel1 = Nothing
    Private subTotalLabel3 As MyLabel1 = Nothing
    Private subTotalLabel4 As MyLabel1 = Nothing
    Private subTotalLabel5 As MyLabel1 = Nothing
    Private subTotalLabel6 As MyLabel1 = Nothing
    Private subTotalLabel7 As MyLabel1 = Nothing
    Private RegisterGoodsTable1 As RegisterGoodsTable = Nothing

    'レジ精算機から引っ越し'
    Private discountableTotalNonTax As Long = 0
    ''' <summary>
    ''' Discount-eligible totals per tax class; the tax-added class is kept with its tax included.
    ''' </summary>
    Private discountableTotalOutTax As Long = 0       '標準９％（外税）の内割引可の合計(外税のため消費税入れておく。)'
    Private discountableTotalInTax As Long = 0

    'ポイント対象額'
    Private pointableTotalNonTaxSumX As Double = 0
    Private pointableTotalOutTaxSumX As Double = 0   'ポイント加算対象金額(税抜)のポイント加算率x掛ける前の金額'
    Private pointableTotalInTaxSumX As Double = 0   'ポイント加算対象金額(税込)のポイント加算率x掛ける前の金額'
    Private pointableTotalNonTaxSumBase As Double = 0
    Private pointableTotalOutTaxSumBase As Double = 0
    Private pointableTotalInTaxSumBase As Double = 0 '表示用ポイント加算額（あまり意味はない）の元になる額の合計'

    ''' <summary>
    ''' Money totals per tax class for the no-change payment case, using the same three-way split as
    ''' the other sums.
    ''' </summary>
    Private moneyTotalOutTaxSum As Double = 0  'お釣りなし時使用（外税）'
    Private moneyTotalNonTaxSum As Double = 0
    Private moneyTotalInTaxSum As Double = 0

#End Region


#Region "商品登録用"

    ''' <summary>
    ''' ラベルのRefresh
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetTrain(ByVal val As Boolean, ByRef trainingLabel As Label)
        ' Re-invokes itself with the same arguments on the label's thread, so trainingMode and the
        ' label visibility always change together on the UI thread.
        If trainingLabel.InvokeRequired() Then
            trainingLabel.Invoke(New SetTrainInvoker(AddressOf SetTrain), val, trainingLabel)
        Else
            trainingMode = val
            trainingLabel.Visible = val
        End If
    End Sub

    ''' <summary>
    ''' Reads the next slip code for the current trainingMode and shows it zero-padded, then
    ''' refreshes the RegisterForm2 title, so call it after SetTrain when the mode changes.
    ''' </summary>
    Private Sub SetReceiptNumberLabel(ByRef receiptNumberLabel As Label)
        If receiptNumberLabel.InvokeRequired() Then
            receiptNumberLabel.Invoke(New SetReceiptNumberLabelInvoker(AddressOf SetReceiptNumberLabel), receiptNumberLabel)
        Else
            Dim receiptSlipCode As Double = 0

            DB.GetReceiptSlipCode(trainingMode, receiptSlipCode)
            ' Pads to ten digits, e.g. 42 becomes "0000000042"; the Double has no fraction part in
            ' this format.
            receiptNumberLabel.Text = receiptSlipCode.ToString("0000000000")

            '再帰処理では、引数が渡されていないために挙動がおかしくなるため、再帰を排除'
            If TypeOf f Is RegisterForm2 Then
                DirectCast(f, RegisterForm2).RePutTitleLabel()
            End If

        End If
    End Sub

#End Region
    ''' <summary>
    ''' Nothing is ignored; the visible state is val only while subTotal is True, otherwise False.
    ''' </summary>
    Private Sub SetPanelVisible(ByRef panel As Panel, ByVal val As Boolean)
        If Not panel Is Nothing Then
            If panel.InvokeRequired() Then
                panel.Invoke(New SetPanelVisibleInvoker(AddressOf SetPanelVisible), panel, val)
            Else
                panel.Visible = IIf(subTotal = False, False, val)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Size and location are set in one UI-thread call so the label never shows a half-applied
    ''' layout; a Nothing label is ignored.
    ''' </summary>
    Private Sub SetMyLabelSizeChange(ByRef label As MyLabel1, ByVal size As Size, ByVal pos As Point)
        If Not label Is Nothing Then
            If label.InvokeRequired() Then
                label.Invoke(New SetMyLabelSizeChangeInvoker(AddressOf SetMyLabelSizeChange), label, size, pos)
            Else
                label.Size = size
                label.Location = pos
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same marshal-then-set pattern as the other MyLabel1 setters: Nothing is ignored, otherwise
    ''' the property is set on the label's thread.
    ''' </summary>
    Private Sub SetMyLabelFrame(ByRef label As MyLabel1, ByVal val As Boolean)
        If Not label Is Nothing Then
            If label.InvokeRequired() Then
                label.Invoke(New SetMyLabelFrameInvoker(AddressOf SetMyLabelFrame), label, val)
            Else
                label.Frame = val
            End If
        End If
    End Sub

    Private Sub SetMyLabelBlink(ByRef label As MyLabel1, ByVal val As Boolean)
        If Not label Is Nothing Then
            If label.InvokeRequired() Then
                label.Invoke(New SetMyLabelBlinkInvoker(AddressOf SetMyLabelBlink), label, val)
            Else
                label.Blink = val
            End If
        End If
    End Sub

    Private Sub SetMyLabelVisible(ByRef label As MyLabel1, ByVal val As Boolean)
        If Not label Is Nothing Then
            If label.InvokeRequired() Then
                label.Invoke(New SetMyLabelVisibleInvoker(AddressOf SetMyLabelVisible), label, val)
            Else
                label.Visible = val
            End If
        End If
    End Sub

    Private Sub SetMyLabelForeColor(ByRef label As MyLabel1, ByVal color As Color)
        If Not label Is Nothing Then
            If label.InvokeRequired() Then
                label.Invoke(New SetMyLabelForeColorInvoker(AddressOf SetMyLabelForeColor), label, color)
            Else
                label.TextForeColor = color
            End If
        End If
    End Sub

    Private Sub SetMyLabelBackColor(ByRef label As MyLabel1, ByVal color As Color)
        If Not label Is Nothing Then
            If label.InvokeRequired() Then
                label.Invoke(New SetMyLabelBackColorInvoker(AddressOf SetMyLabelBackColor), label, color)
            Else
                label.TextBackColor = color
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes LText, the MyLabel1 text property, rather than Text.
    ''' </summary>
    Private Sub SetMyLabelText(ByRef label As MyLabel1, ByVal text As String)
        If Not label Is Nothing Then
            If label.InvokeRequired() Then
                label.Invoke(New SetMyLabelTextInvoker(AddressOf SetMyLabelText), label, text)
            Else
                label.LText = text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the MyLabel1 setters there is no Nothing check here, so label must already be
    ''' assigned.
    ''' </summary>
    Private Sub SetLabel(ByRef label As Label, ByVal text As String)
        If label.InvokeRequired() Then
            label.Invoke(New SetLabelInvoker(AddressOf SetLabel), label, text)
        Else
            label.Text = text
        End If
    End Sub

    Private Sub SetLabelVisible(ByRef label As Label, ByVal val As Boolean)
        If Not label Is Nothing Then
            If label.InvokeRequired() Then
                label.Invoke(New SetLabelVisibleInvoker(AddressOf SetLabelVisible), label, val)
            Else
                label.Visible = val
            End If
        End If
    End Sub

    Private Sub SetButtonLabelVisible(ByRef label As ButtonLabel, ByVal val As Boolean)
        If Not label Is Nothing Then
            If label.InvokeRequired() Then
                label.Invoke(New SetButtonLabelVisibleInvoker(AddressOf SetButtonLabelVisible), label, val)
            Else
                label.Visible = val
            End If
        End If
    End Sub


    ''' <summary>
    ''' Works on the ReceiptMoneyLabel field directly, so that field must be assigned before the
    ''' first call.
    ''' </summary>
    Private Sub SetReceiptMoneyLabelBackColor(ByVal clr As Color)
        If ReceiptMoneyLabel.InvokeRequired() Then
            ReceiptMoneyLabel.Invoke(New SetReceiptMoneyLabelBackColorInvoker(AddressOf SetReceiptMoneyLabelBackColor), clr)
        Else
            ReceiptMoneyLabel.BackColor = clr
        End If
    End Sub

    ''' <summary>
    ''' Keeps caseFlag (0 or 1) and CaseLabel visibility in step; any code reading caseFlag sees the
    ''' shown state.
    ''' </summary>
    Private Sub SetCase(ByVal val As Boolean)
        If val = True Then
            caseFlag = 1
        Else
            caseFlag = 0
        End If
        SetMyLabelVisible(CaseLabel, val)
    End Sub

    ''' <summary>
    ''' InputTextBoxのTextをセットする（Invoke対応）
    ''' </summary>
    ''' <param name="text"></param>
    ''' <remarks></remarks>
    Public Sub SetInputTextBox(ByVal text As String)
        ' Any exception is caught. The first failure retries once with the same text; a failure
        ' during that retry is swallowed, so this method never throws to its caller.
        Try
            If InputTextBox.InvokeRequired() Then
                InputTextBox.Invoke(New SetInputTextBoxInvoker(AddressOf SetInputTextBox), text)
            Else
                ' Nothing and "" both end in Clear(), so the box is emptied the same way for both.
                If Not text Is Nothing AndAlso text.Length > 0 Then
                    InputTextBox.Text = text
                Else
                    InputTextBox.Clear()
                End If
            End If
        Catch ex As Exception

            '例外発生時は再試行'
            If Not inputTextBoxRetry Then
                inputTextBoxRetry = True
                ' Finally resets the flag even when the retry fails, so the next independent call
                ' may retry again.
                Try
                    SetInputTextBox(text)
                Finally
                    inputTextBoxRetry = False
                End Try
            End If

        End Try

    End Sub

    Private Sub SetInputTextBoxStart(ByVal val As Integer)
        If InputTextBox.InvokeRequired() Then
            InputTextBox.Invoke(New SetInputTextBoxStartInvoker(AddressOf SetInputTextBoxStart), val)
        ElseIf val >= 0 Then
            ' A negative start is ignored. When called off the UI thread the check happens in the
            ' re-invoked call.
            InputTextBox.SelectionStart = val
        End If
    End Sub

    ''' <summary>
    ''' Uses the stock MethodInvoker because the method takes no arguments.
    ''' </summary>
    Private Sub SetInputTextBoxSelectAll()
        If InputTextBox.InvokeRequired() Then
            InputTextBox.Invoke(New MethodInvoker(AddressOf SetInputTextBoxSelectAll))
        Else
            InputTextBox.SelectAll()
        End If
    End Sub

    Public Sub SetInputTextBoxBackColor(ByVal color As Color)
        If InputTextBox.InvokeRequired() Then
            InputTextBox.Invoke(New SetInputTextBoxBackColorInvoker(AddressOf SetInputTextBoxBackColor), color)
        Else
            InputTextBox.BackColor = color
        End If
    End Sub

    ''' <summary>
    ''' Records the five texts, writes text0 to the OPOS display (type True sends 1, False sends 0),
    ''' updates the status bar from the result, then shows text1 to text4 on SubDisplayForm.
    ''' </summary>
    Protected Sub SetDisplay(ByVal text0 As String, ByVal text1 As String, ByVal text2 As String, ByVal text3 As String, ByVal text4 As String, ByVal type As Boolean)
        displayText0 = text0
        displayText1 = text1
        displayText2 = text2
        displayText3 = text3
        displayText4 = text4

        '顧客表示のテキストをセット' 
        Dim resultCodeMessage As String = ""
        ' A non-zero return code is a failure; resultCodeMessage then carries the text put into
        ' statusBarMessage1Sub2.
        If OposIF.WriteDisplay(displayText0, IIf(type = True, 1, 0), resultCodeMessage) <> 0 Then
            Me.statusBarMessage1Sub2 = resultCodeMessage
            If Me.statusBarMessage1Sub1 IsNot Nothing AndAlso Me.statusBarMessage1Sub1.Length > 0 Then
                WriteStatusBar(Me.statusBarMessage1Sub2 + ", " + Me.statusBarMessage1Sub1, Color.Red, 1)
            Else
                WriteStatusBar(Me.statusBarMessage1Sub2, Color.Red, 1)
            End If
        Else
            ' On success the status bar still shows Sub1 in red if it is set; with nothing to show
            ' it writes a single space in black, clearing the previous message.
            Me.statusBarMessage1Sub2 = ""
            If Me.statusBarMessage1Sub1 IsNot Nothing AndAlso Me.statusBarMessage1Sub1.Length > 0 Then
                WriteStatusBar(Me.statusBarMessage1Sub1, Color.Red, 1)
            Else
                WriteStatusBar(" ", Color.Black, 1)
            End If
        End If

        '客面にも表示' 
        SubDisplayForm.ShowLine(displayText1, displayText2, displayText3, displayText4)
    End Sub

    ''' <summary>
    ''' With val False both member labels are set to "", which clears them. Otherwise the text
    ''' layout depends on the host form type.
    ''' </summary>
    Private Sub SetMemberLabel(ByVal val As Boolean)
        Dim text1 As String = ""
        Dim text2 As String = ""

        If val = True Then
            If TypeOf f Is RegisterForm2 Then
                ' RegisterForm2 layout: code with a deregistered mark, then name, points and tags,
                ' one per line.
                text1 = memberCode.ToString() + IIf(memberDisenabled = True, "登録抹消", "") + vbCrLf
                text1 += memberName + vbCrLf
                ' Format "0" rounds to a whole number, e.g. 123.6 points shows as "124ポイント".
                text1 += memberPoint.ToString("0") + "ポイント" + vbCrLf
                ' The mail tag needs a non-empty email and the config switch; in VB, Nothing
                ' compares equal to "", so a Nothing email shows no tag. The literal "x@x" adds
                ' the provisional prefix.
                text1 += IIf(memberEmail <> "" AndAlso Config.GetMailMemberUse(), "[" + IIf(memberEmail = "x@x", "仮", "").ToString() + "メール会員]", "").ToString()
                text1 += IIf(memberPro = True, "[業務店]", "").ToString()

                ' No previous-visit line when memberLastBuyDay is the Date default. Otherwise the
                ' register number is padded to four digits, e.g. 7 becomes "(レジ番：0007)".
                text2 = IIf(memberLastBuyDay = Nothing, "", memberLastBuyDay.ToString("前回 yyyy/MM/dd(ddd) HH:mm 御来店") + vbCrLf + "合計：" + memberLastTotal.ToString(" #,0円 ") + memberLastRegi.ToString("(レジ番：0000)")).ToString()
            Else
                ' Other host form layout: name and code on the first line, then points and tags on
                ' the second line.
                text1 = memberName + "(" + memberCode.ToString() + ")" + IIf(memberDisenabled = True, "登録抹消", "") + vbCrLf
                text1 += memberPoint.ToString("0") + "ポイント"
                text1 += IIf(memberEmail <> "" AndAlso Config.GetMailMemberUse(), " [" + IIf(memberEmail = "x@x", "仮", "").ToString() + "メール会員]", "").ToString()
                text1 += IIf(memberPro = True, "[業務店]", "").ToString()

                text2 = IIf(memberLastBuyDay = Nothing, "", memberLastBuyDay.ToString("前回 yyyy/MM/dd(ddd) HH:mm 御来店") + vbCrLf + "合計：" + memberLastTotal.ToString("#,0円 ") + memberLastRegi.ToString("(レジ番：0000)")).ToString()
            End If

        End If
        ' Both labels are always written, so a previous member's text is replaced even when val is
        ' False.
        SetLabel(MemberLabel1, text1)
        SetLabel(MemberLabel2, text2)
    End Sub

    ''' <summary>
    ''' Like the wrappers below, forwards to the matching Do* method on whichever form type f holds.
    ''' </summary>
    Private Sub PutCloseNotify(Optional ByVal closeNotify As Boolean = True)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoPutCloseNotify(closeNotify)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoPutCloseNotify(closeNotify)
        End If
    End Sub

    Private Sub SetInitial(Optional ByVal buttonEnabled As Boolean = True)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoSetInitial(buttonEnabled)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoSetInitial(buttonEnabled)
        End If
    End Sub

    Private Sub WriteStatusBar(ByVal text As String, ByVal textColor As Color, Optional ByVal index As Integer = 1)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoWriteStatusBar(text, textColor, index)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoWriteStatusBar(text, textColor, index)
        End If
    End Sub

    ''' <summary>
    ''' Returns "" when f is neither form type, so callers get an empty string instead of an error.
    ''' </summary>
    Private Function GetOnlyDigit(ByVal text As String) As String
        Dim result As String = ""

        If TypeOf f Is RegisterForm1 Then
            result = DirectCast(f, RegisterForm1).DoGetOnlyDigit(text)
        ElseIf TypeOf f Is RegisterForm2 Then
            result = DirectCast(f, RegisterForm2).DoGetOnlyDigit(text)
        End If

        Return result
    End Function

    Private Sub CloseForm()
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoCloseForm()
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoCloseForm()
        End If
    End Sub

    Private Sub PutTitleLabel(ByVal titleName As String)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoPutTitleLabel(titleName)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoPutTitleLabel(titleName)
        End If
    End Sub

    ''' <summary>
    ''' Forwards to PutTableRowTitle3, the table row title, rather than a Do* title method.
    ''' </summary>
    Private Sub PutTitleLabel3(ByVal titleName As String)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).PutTableRowTitle3(titleName)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).PutTableRowTitle3(titleName)
        End If
    End Sub

    ''' <summary>
    ''' On RegisterForm2 the color is also applied to the table row, so both stay in the same color;
    ''' RegisterForm1 only changes the title.
    ''' </summary>
    Private Sub PutTitleColor(ByVal titleColor As Color)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoPutTitleColor(titleColor)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoPutTitleColor(titleColor)
            DirectCast(f, RegisterForm2).PutTableRowColor(titleColor)
        End If

    End Sub


    ''' <summary>
    ''' PutF1Text to PutF12Text each forward the label text for one function key to the
    ''' same-numbered Do method on the host form.
    ''' </summary>
    Private Sub PutF1Text(ByVal text As String)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoPutF1Text(text)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoPutF1Text(text)
        End If
    End Sub


    Private Sub PutF2Text(ByVal text As String)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoPutF2Text(text)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoPutF2Text(text)
        End If
    End Sub

    Private Sub PutF3Text(ByVal text As String)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoPutF3Text(text)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoPutF3Text(text)
        End If
    End Sub

    Private Sub PutF4Text(ByVal text As String)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoPutF4Text(text)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoPutF4Text(text)
        End If
    End Sub

    Private Sub PutF5Text(ByVal text As String)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoPutF5Text(text)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoPutF5Text(text)
        End If
    End Sub

    Private Sub PutF6Text(ByVal text As String)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoPutF6Text(text)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoPutF6Text(text)
        End If
    End Sub

    Private Sub PutF7Text(ByVal text As String)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoPutF7Text(text)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoPutF7Text(text)
        End If
    End Sub

    Private Sub PutF8Text(ByVal text As String)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoPutF8Text(text)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoPutF8Text(text)
        End If
    End Sub

    Private Sub PutF9Text(ByVal text As String)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoPutF9Text(text)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoPutF9Text(text)
        End If
    End Sub

    Private Sub PutF10Text(ByVal text As String)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoPutF10Text(text)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoPutF10Text(text)
        End If
    End Sub

    Private Sub PutF11Text(ByVal text As String)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoPutF11Text(text)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoPutF11Text(text)
        End If
    End Sub

    Private Sub PutF12Text(ByVal text As String)
        If TypeOf f Is RegisterForm1 Then
            DirectCast(f, RegisterForm1).DoPutF12Text(text)
        ElseIf TypeOf f Is RegisterForm2 Then
            DirectCast(f, RegisterForm2).DoPutF12Text(text)
        End If
    End Sub


End Class
