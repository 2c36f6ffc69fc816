' Handles two register keys and the clearing logic they share on the partial Register class. The
' first key reprints the latest receipt or reloads it into the register, and the second is a
' cancel key that undoes one piece of state per press, pauses, or closes the screen. In the reload
' path (mode 2), each stored slip row passes through the row-to-structure addItem into a per-type
' array (goodsItem, mmtItem, bottleReturnItem, giftCardItem, couponPointItem, creditItem), while
' tableItem keeps the display order as type-plus-index pairs. The cancel key delegates to
' ClearALL, which calls SetSubTotal to toggle the subtotal mode, and the two addItem overloads map
' the same 29-column string layout in opposite directions. All of these methods read and change
' shared fields such as opeModeFlag, totalModeFlag, beepFlag, caseFlag and the member fields.
Imports System.Drawing.Color
Imports System.Runtime.InteropServices
Imports System.Environment
Imports MyUtility
Imports MyUtility.Math
Imports Registers.Setting.DB
Imports MyUtility.InOut
Imports MyUtility.Mail
Imports MyUtility.File
Imports MyUtility.Config
Imports MyUtility.Disp
Imports MyUtility.Device
Imports MyUtility.Printer
Imports MyUtility.Scale
Imports MyUtility.COM
Imports MyUtility.FlashROM
Imports MyUtility.Display
Imports MyUtility.JRERD250
Imports MyUtility.Office
Imports MyUtility.OPOS

Partial Public Class Register


#Region "個別の処理用アルゴリズムを記述(Fxxx関数を記述)"

    '過去の領収書を再表示
    Public Sub F11_Reprint()
        ' The reprint key acts only when no beep is pending, opeModeFlag is 0 or 1, and either
        ' totalModeFlag is 3 or the register is idle (totalModeFlag 0 with no table items and no
        ' order customer code), so an order in progress is not replaced by a reloaded slip.
        Dim receiptNo As Double
        Dim mode As Integer
        Dim dispInfo As String()
        Dim dispDetail As String()()
        Dim ret As Integer
        Dim i As Integer
        Dim item As goodsItemStructure

        ' PlayPi sounds before any check, so even a rejected press makes the key sound.
        PlayPi()

        ' A pending beep state blocks the key: the warning sound plays and nothing is changed.
        If beepFlag Then
            PlayWarning()
            Return
        End If

        ' Any other opeModeFlag value returns silently, without a warning sound.
        If opeModeFlag <> 0 AndAlso opeModeFlag <> 1 Then
            Return
        End If

        ' Both tableItem and orderCustomerCode are tested against Nothing and empty, because
        ' either one can hold an unfinished order.
        If totalModeFlag = 3 OrElse _
            (totalModeFlag = 0 _
            AndAlso (tableItem Is Nothing OrElse tableItem.Length = 0) _
            AndAlso (orderCustomerCode Is Nothing OrElse orderCustomerCode.Length = 0)) Then

            ' Called first, ahead of appending slip rows to the shared arrays below.
            ClearDim()

            receiptNo = 0
            ' receiptNo starts at 0, and a nonzero return or a code of 1 or less skips everything.
            ' Otherwise the code is stepped back by one, e.g. 125 becomes 124, and that slip is
            ' the one used.
            If GetReceiptSlipCode(trainingMode, receiptNo) = 0 AndAlso receiptNo > 1 Then
                receiptNo = receiptNo - 1

                ' Configured reprint index 1 gives mode 1, 2 gives 0 and 3 gives 3, while any
                ' other value keeps the default mode 2, the only mode that reloads the slip into
                ' the register.
                mode = 2
                Select Case GetRegReprintReceiptIndex()
                    Case 1
                        mode = 1
                    Case 2
                        mode = 0
                    Case 3
                        mode = 3
                End Select


                ' A nonzero result from the form ends the key with nothing written or loaded.
                ret = ReprintReceiptForm.ShowForm(f, trainingMode, receiptNo, mode, 0, Nothing, touchKey)

                If ret <> 0 Then
                    Return
                End If

                ' Modes 0, 1 and 3 only write output for receiptNo, while mode 2 rebuilds the
                ' order from the stored slip.
                If mode = 0 Then
                    WriteReceiptSum(receiptNo)
                ElseIf mode = 1 Then
                    WriteReceiptDetail(receiptNo, 1)
                ElseIf mode = 3 Then
                    WriteReceiptDetail(receiptNo, 3)
                ElseIf mode = 2 Then
                    If opeModeFlag = 0 OrElse opeModeFlag = 1 Then
                        dispInfo = Nothing
                        dispDetail = Nothing
                        ' dispInfo receives header fields and dispDetail one string row per line
                        ' in the 29-column layout read by the row-to-structure addItem. A nonzero
                        ' return loads nothing.
                        If GetReceiptSlip(trainingMode, False, receiptNo, dispInfo, dispDetail) = 0 Then
                            If Not dispInfo Is Nothing AndAlso dispInfo.Length > 7 Then
                                ' Header field 7 holds the member code, and Double.TryParse writes
                                ' 0 when parsing fails, so an unparsable value counts as no
                                ' member.
                                Double.TryParse(dispInfo(7), memberCode)

                                SetMemberLabel(False)
                                ' A positive code is looked up, and the member label is shown only
                                ' when the lookup returns 0. Code -2 shows the label with a
                                ' placeholder email, -3 shows it with memberPro set, other
                                ' negatives clear the email and hide it, and 0 leaves it hidden.
                                If memberCode > 0 Then
                                    If SendComMember.GetMemberInfoByMemberCode(memberCode, _
                                                                                GetStoreNo, _
                                                                                trainingMode, _
                                                                                memberName, _
                                                                                memberEmail, _
                                                                                memberPoint, _
                                                                                memberDisenabled, _
                                                                                memberLastBuyDay, _
                                                                                memberLastTotal, _
                                                                                memberLastRegi, _
                                                                                memberPhone, _
                                                                                memberPro) = 0 Then
                                        SetMemberLabel(True)
                                    End If
                                ElseIf memberCode < 0 Then
                                    If memberCode = -2 Then
                                        memberEmail = "x@x"
                                        SetMemberLabel(True)
                                    ElseIf memberCode = -3 Then
                                        memberPro = True
                                        SetMemberLabel(True)
                                    Else
                                        memberEmail = ""
                                        SetMemberLabel(False)
                                    End If
                                End If
                            End If

                            If Not dispDetail Is Nothing AndAlso dispDetail.Length > 0 Then

                                ' Each detail row is routed by its code in column 0, and CInt
                                ' throws on non-numeric text. Since codes of 0 or more are taken
                                ' as goods first, the special-code branches below are reached only
                                ' for negative codes, and a row matching no branch is dropped.
                                For i = 0 To dispDetail.Length - 1
                                    If CInt(dispDetail(i)(0)) >= 0 Then
                                        If goodsItem Is Nothing OrElse goodsItem.Length = 0 Then
                                            ' This growth pattern repeats throughout: ReDim
                                            ' Preserve arr(0) creates the first element and
                                            ' arr(arr.Length) adds one more. The Nothing test is
                                            ' needed because Length on Nothing throws, and the new
                                            ' last element is then filled in place through the
                                            ' ByRef addItem.
                                            ReDim Preserve goodsItem(0)
                                        Else
                                            ReDim Preserve goodsItem(goodsItem.Length)
                                        End If
                                        addItem(goodsItem(goodsItem.Length - 1), dispDetail(i))

                                        ' tableItem keeps receipt order as (type, index) pairs
                                        ' into the per-type arrays, e.g. rows goods, mmt, goods
                                        ' give (goods,0), (mmt,0), (goods,1).
                                        If tableItem Is Nothing OrElse tableItem.Length = 0 Then
                                            ReDim Preserve tableItem(0)
                                        Else
                                            ReDim Preserve tableItem(tableItem.Length)
                                        End If
                                        tableItem(tableItem.Length - 1).type = DataType.goods
                                        tableItem(tableItem.Length - 1).index = goodsItem.Length - 1
                                    ElseIf CInt(dispDetail(i)(0)) = MMT_CODE Then
                                        If mmtItem Is Nothing OrElse mmtItem.Length = 0 Then
                                            ReDim Preserve mmtItem(0)
                                        Else
                                            ReDim Preserve mmtItem(mmtItem.Length)
                                        End If
                                        addItem(mmtItem(mmtItem.Length - 1), dispDetail(i))

                                        If tableItem Is Nothing OrElse tableItem.Length = 0 Then
                                            ReDim Preserve tableItem(0)
                                        Else
                                            ReDim Preserve tableItem(tableItem.Length)
                                        End If
                                        tableItem(tableItem.Length - 1).type = DataType.mmt
                                        tableItem(tableItem.Length - 1).index = mmtItem.Length - 1
                                    ElseIf CInt(dispDetail(i)(0)) = BOTTLE_RETURN_CODE Then
                                        If bottleReturnItem Is Nothing OrElse bottleReturnItem.Length = 0 Then
                                            ReDim Preserve bottleReturnItem(0)
                                        Else
                                            ReDim Preserve bottleReturnItem(bottleReturnItem.Length)
                                        End If
                                        addItem(bottleReturnItem(bottleReturnItem.Length - 1), dispDetail(i))
                                        ' A bottle-return row with zero tax gets taxConfig 2 after
                                        ' loading, overriding whatever column 22 held.
                                        If bottleReturnItem(bottleReturnItem.Length - 1).tax = 0 Then
                                            bottleReturnItem(bottleReturnItem.Length - 1).taxConfig = 2
                                        End If

                                        If tableItem Is Nothing OrElse tableItem.Length = 0 Then
                                            ReDim Preserve tableItem(0)
                                        Else
                                            ReDim Preserve tableItem(tableItem.Length)
                                        End If
                                        tableItem(tableItem.Length - 1).type = DataType.bottleReturn
                                        tableItem(tableItem.Length - 1).index = bottleReturnItem.Length - 1
                                    ElseIf CInt(dispDetail(i)(0)) = GIFTCARD_CODE Then
                                        If giftCardItem Is Nothing OrElse giftCardItem.Length = 0 Then
                                            ReDim Preserve giftCardItem(0)
                                        Else
                                            ReDim Preserve giftCardItem(giftCardItem.Length)
                                        End If
                                        addItem(giftCardItem(giftCardItem.Length - 1), dispDetail(i))

                                        If tableItem Is Nothing OrElse tableItem.Length = 0 Then
                                            ReDim Preserve tableItem(0)
                                        Else
                                            ReDim Preserve tableItem(tableItem.Length)
                                        End If
                                        tableItem(tableItem.Length - 1).type = DataType.giftCard
                                        tableItem(tableItem.Length - 1).index = giftCardItem.Length - 1
                                    ElseIf CInt(dispDetail(i)(0)) = COUPON_CODE OrElse CInt(dispDetail(i)(0)) = POINTCHANGE_CODE Then
                                        ' Coupon and point-change rows share couponPointItem and a
                                        ' single tableItem type, so the two are told apart only by
                                        ' the code stored in the row.
                                        If couponPointItem Is Nothing OrElse couponPointItem.Length = 0 Then
                                            ReDim Preserve couponPointItem(0)
                                        Else
                                            ReDim Preserve couponPointItem(couponPointItem.Length)
                                        End If
                                        addItem(couponPointItem(couponPointItem.Length - 1), dispDetail(i))

                                        If tableItem Is Nothing OrElse tableItem.Length = 0 Then
                                            ReDim Preserve tableItem(0)
                                        Else
                                            ReDim Preserve tableItem(tableItem.Length)
                                        End If
                                        tableItem(tableItem.Length - 1).type = DataType.couponPointChange
                                        tableItem(tableItem.Length - 1).index = couponPointItem.Length - 1
                                    ElseIf CInt(dispDetail(i)(0)) = CREDIT_CODE1 Then
                                        ' Credit rows fill fixed slots 0 and 1 of creditItem
                                        ' instead of growing it. A second row with the same code
                                        ' overwrites the slot but still adds another tableItem
                                        ' entry with the same index.
                                        addItem(creditItem(0), dispDetail(i))

                                        If tableItem Is Nothing OrElse tableItem.Length = 0 Then
                                            ReDim Preserve tableItem(0)
                                        Else
                                            ReDim Preserve tableItem(tableItem.Length)
                                        End If
                                        tableItem(tableItem.Length - 1).type = DataType.creditData
                                        tableItem(tableItem.Length - 1).index = 0
                                    ElseIf CInt(dispDetail(i)(0)) = CREDIT_CODE2 Then
                                        addItem(creditItem(1), dispDetail(i))

                                        If tableItem Is Nothing OrElse tableItem.Length = 0 Then
                                            ReDim Preserve tableItem(0)
                                        Else
                                            ReDim Preserve tableItem(tableItem.Length)
                                        End If
                                        tableItem(tableItem.Length - 1).type = DataType.creditData
                                        tableItem(tableItem.Length - 1).index = 1
                                    ElseIf CInt(dispDetail(i)(0)) = SUBTOTAL_DISCOUNT_CODE Then
                                        ' Both subtotal discount codes load into the single
                                        ' subtotalDiscount structure and add no tableItem entry,
                                        ' so when both occur the later row wins.
                                        addItem(subtotalDiscount, dispDetail(i))
                                    ElseIf CInt(dispDetail(i)(0)) = SUBTOTAL_DISCOUNT_PERCENT_CODE Then
                                        addItem(subtotalDiscount, dispDetail(i))
                                    ElseIf (opeModeFlag = 1 OrElse opeModeFlag = 4) AndAlso _
                                                                CInt(dispDetail(i)(0)) = INPUT_CODE Then
                                        ' INPUT rows load only while opeModeFlag is 1 or 4, and
                                        ' they switch it to 4. Later INPUT rows still load, but
                                        ' OUTPUT rows, which need 1 or 5, are then dropped; the
                                        ' OUTPUT branch below works the same way in reverse.
                                        If goodsItem Is Nothing OrElse goodsItem.Length = 0 Then
                                            ReDim Preserve goodsItem(0)
                                        Else
                                            ReDim Preserve goodsItem(goodsItem.Length)
                                        End If
                                        addItem(goodsItem(goodsItem.Length - 1), dispDetail(i))

                                        If tableItem Is Nothing OrElse tableItem.Length = 0 Then
                                            ReDim Preserve tableItem(0)
                                        Else
                                            ReDim Preserve tableItem(tableItem.Length)
                                        End If
                                        tableItem(tableItem.Length - 1).type = DataType.goods
                                        tableItem(tableItem.Length - 1).index = goodsItem.Length - 1

                                        opeModeFlag = 4
                                    ElseIf (opeModeFlag = 1 OrElse opeModeFlag = 5) AndAlso _
                                                                CInt(dispDetail(i)(0)) = OUTPUT_CODE Then
                                        If goodsItem Is Nothing OrElse goodsItem.Length = 0 Then
                                            ReDim Preserve goodsItem(0)
                                        Else
                                            ReDim Preserve goodsItem(goodsItem.Length)
                                        End If
                                        addItem(goodsItem(goodsItem.Length - 1), dispDetail(i))

                                        If tableItem Is Nothing OrElse tableItem.Length = 0 Then
                                            ReDim Preserve tableItem(0)
                                        Else
                                            ReDim Preserve tableItem(tableItem.Length)
                                        End If
                                        tableItem(tableItem.Length - 1).type = DataType.goods
                                        tableItem(tableItem.Length - 1).index = goodsItem.Length - 1

                                        opeModeFlag = 5
                                    End If
                                Next
                            End If
                        End If

                    End If

                    ' Reached for every mode once the form returned 0, passing the local item,
                    ' which is never assigned and so holds default values.
                    DisplayOrder(item, 1, True, False)

                End If
            End If

        End If
    End Sub

    'キャンセルキー（レジ画面　一時閉じる　管理者モード戻る　類似キャンセル処理
    Public Sub F12_PauseClearClose()
        ' The cancel key works in priority order. A pending beep or opeModeFlag 2 to 5 goes
        ' straight to ClearALL, and otherwise any open state (subtotal mode, subtotal discount,
        ' table items, order customer code, member, case) is discarded in one press. With nothing
        ' open, opeModeFlag 1 or 6 returns to 0, and only from the fully idle state does the key
        ' offer to close the form.
        PlayPi()

        If beepFlag Then
            ClearALL()
        ElseIf opeModeFlag = 2 OrElse opeModeFlag = 3 OrElse opeModeFlag = 4 OrElse opeModeFlag = 5 Then
            ClearALL()
        Else
            If totalModeFlag > 0 OrElse _
                        subtotalDiscount.goodsCode <> 0 OrElse _
                        (totalModeFlag = 0 AndAlso _
                        ((Not tableItem Is Nothing AndAlso tableItem.Length > 0) OrElse _
                        (Not orderCustomerCode Is Nothing AndAlso orderCustomerCode.Length > 0))) OrElse _
                        memberCode <> 0 OrElse _
                        caseFlag <> 0 Then

                ' check(True) runs only when totalModeFlag is 0 or 1 and the setting is exactly
                ' the string "True". It runs before ClearALL and ClearDim, so it still sees the
                ' order as it stood.
                If totalModeFlag < 2 AndAlso GetStopReceiptUseFlag() = "True" Then
                    check(True)
                End If

                ' Beep and opeModeFlag 2 to 5 were handled above, so ClearALL takes its
                ' totalModeFlag branch here.
                ClearALL()
                ClearDim()

            Else
                If opeModeFlag = 1 OrElse opeModeFlag = 6 Then
                    opeModeFlag = 0
                    SetButtonText()
                    ClearDim()
                ElseIf MsgBoxForm.ShowBox(f, "閉じる", "閉じますか？", "閉じる", "取消", 0, 0) = 1 Then
                    ClearDim()
                    CloseForm()
                End If
            End If
        End If
    End Sub

    'クリア処理共通関数
    Private Sub ClearALL()
        ' Undoes one layer of state per call. With a beep pending it resets the beep, input and
        ' case; in opeModeFlag 2 to 5 it returns to mode 0; otherwise it acts on totalModeFlag.
        Dim inputCount As Integer
        Dim j As Integer
        Dim item As goodsItemStructure

        If beepFlag Then
            SetBeep(0)
            SetInputTextBox("")
            If caseFlag <> 0 Then
                SetCase(False)
            End If
        ElseIf opeModeFlag = 2 OrElse opeModeFlag = 3 OrElse opeModeFlag = 4 OrElse opeModeFlag = 5 Then
            opeModeFlag = 0
            SetButtonText()
            ClearDim()
        Else
            If totalModeFlag = 0 Then
                ' When typed input is present, only the input box is cleared, so a second press is
                ' needed to reach the order.
                If Not InputTextBox.Text = "" Then
                    SetInputTextBox("")
                Else
                    ' With no table items, one press clears just one of subtotal discount, member
                    ' or case, checked in that order. For example, with both a discount and a
                    ' member set, the first press removes the discount and the second the member.
                    If tableItem Is Nothing OrElse tableItem.Length = 0 Then
                        If subtotalDiscount.goodsCode <> 0 Then
                            subtotalDiscount.goodsCode = 0
                            DisplayOrder(item, 1, True, False)
                        ElseIf memberCode <> 0 Then
                            memberCode = 0
                            memberName = ""
                            memberEmail = ""
                            memberPro = False
                            memberPoint = 0
                            memberDisenabled = False
                            Dim dt As DateTime
                            ' Assigning Nothing to a DateTime gives its default value, which is
                            ' used here as the cleared last-buy date.
                            dt = Nothing
                            memberLastBuyDay = dt
                            memberLastTotal = 0
                            memberLastRegi = 0
                            memberPhone = ""
                            SetMemberLabel(False)
                        ElseIf caseFlag <> 0 Then
                            SetCase(False)
                        End If
                    Else
                        If caseFlag <> 0 Then
                            SetCase(False)
                        End If
                        ' A last goods row with a nonzero quantity but no name is removed from
                        ' both goodsItem and tableItem.
                        If Not goodsItem Is Nothing AndAlso goodsItem.Length > 0 _
                                        AndAlso goodsItem(goodsItem.Length - 1).goodsName Is Nothing _
                                        AndAlso goodsItem(goodsItem.Length - 1).goodsQuantity <> 0 Then
                            ' Compaction copies every tableItem entry except the one pointing at
                            ' the last goods row, then truncates by one. For example,
                            ' [(goods,0),(mmt,0),(goods,1)] with two goods rows becomes
                            ' [(goods,0),(mmt,0)]. Truncating by one relies on exactly one entry
                            ' referencing that row.
                            inputCount = 0
                            For j = 0 To tableItem.Length - 1
                                If tableItem(j).type <> DataType.goods OrElse tableItem(j).index <> goodsItem.Length - 1 Then
                                    tableItem(inputCount) = tableItem(j)
                                    inputCount = inputCount + 1
                                End If
                            Next
                            ' A single remaining element is replaced by Nothing, which matches the
                            ' Nothing-or-empty checks used throughout.
                            If tableItem.Length > 1 Then
                                ReDim Preserve tableItem(tableItem.Length - 2)
                            Else
                                tableItem = Nothing
                            End If
                            If goodsItem.Length > 1 Then
                                ReDim Preserve goodsItem(goodsItem.Length - 2)
                            Else
                                goodsItem = Nothing
                            End If

                            DisplayOrder(item, 1, True, False)
                        End If
                    End If
                    ' When goods rows remain and opeModeFlag is nonzero, the mode is reset to 0
                    ' and the button texts are refreshed.
                    If (Not goodsItem Is Nothing AndAlso goodsItem.Length > 0 AndAlso opeModeFlag <> 0) Then
                        opeModeFlag = 0
                        ClearDim()
                        SetButtonText()
                    End If
                End If
            ElseIf totalModeFlag = 1 Then
                ' In totalModeFlag 1, SetSubTotal toggles back to 0 when its totals test passes.
                ' Mode 2 does nothing here.
                SetSubTotal()
            ElseIf totalModeFlag = 2 Then
            ElseIf totalModeFlag = 3 Then
                ' 返品戻りのエンドキーで小計エラー防止のため
                opeModeFlag = 0
                ' Unlike mode 1, mode 3 leaves totalModeFlag unchanged and only resets
                ' opeModeFlag.
                SetButtonText()
                ClearDim()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles totalModeFlag between 0 and 1, but only when it is below 2, at least one of the six
    ''' totals is nonzero and tableItem is not empty. Otherwise the only action is hiding the
    ''' subtotal panel in mode 3.
    ''' </summary>
    Private Sub SetSubTotal()
        Dim item As goodsItemStructure

        If beepFlag Then
            PlayWarning()
            Return
        End If

        If totalModeFlag < 2 AndAlso _
                    (sumTotal <> 0 OrElse _
                    cashTotal <> 0 OrElse _
                    bottleReturnTotal <> 0 OrElse _
                    giftcardTotal <> 0 OrElse _
                    credit1Total <> 0 OrElse _
                    credit2Total <> 0) AndAlso _
                    Not (tableItem Is Nothing OrElse tableItem.Length = 0) Then

            SetInputTextBox("")
            If caseFlag <> 0 Then
                SetCase(False)
            End If
            ' Entering mode 1 colors the receipt money label aquamarine and shows the panel.
            ' Leaving restores the window color and resets both y10000 flags and two labels before
            ' hiding the panel.
            If totalModeFlag = 0 Then
                totalModeFlag = 1
                SetReceiptMoneyLabelBackColor(Aquamarine)
                SetPanelVisible(subTotalPanel, True)
            Else
                totalModeFlag = 0
                SetReceiptMoneyLabelBackColor(SystemColors.Window)
                y10000Flag = 0
                y10000Flag2 = 0
                SetMyLabelText(TotalSubLabel2, "")
                SetMyLabelText(subTotalLabel7, "")
                SetPanelVisible(subTotalPanel, False)
            End If
            ' In both directions the current total text is copied to subTotalLabel4, and the
            ' receipt money and change labels are blanked.
            SetMyLabelText(subTotalLabel4, TotalLabel.Text)
            SetLabel(ReceiptMoneyLabel, "")
            SetMyLabelText(subTotalLabel5, "")
            SetLabel(ChangeLabel, "")
            SetMyLabelText(subTotalLabel6, "")

            ' This is the same removal of a nameless goods row with a quantity as in ClearALL,
            ' done after the toggle and before the redraw.
            If Not goodsItem Is Nothing AndAlso goodsItem.Length > 0 _
                            AndAlso goodsItem(goodsItem.Length - 1).goodsName Is Nothing _
                            AndAlso goodsItem(goodsItem.Length - 1).goodsQuantity <> 0 Then
                Dim inputCount As Integer = 0
                For j As Integer = 0 To tableItem.Length - 1
                    If tableItem(j).type <> DataType.goods OrElse tableItem(j).index <> goodsItem.Length - 1 Then
                        tableItem(inputCount) = tableItem(j)
                        inputCount = inputCount + 1
                    End If
                Next
                If tableItem.Length > 1 Then
                    ReDim Preserve tableItem(tableItem.Length - 2)
                Else
                    tableItem = Nothing
                End If
                If goodsItem.Length > 1 Then
                    ReDim Preserve goodsItem(goodsItem.Length - 2)
                Else
                    goodsItem = Nothing
                End If
            End If
            DisplayOrder(item, 1, True, False)

        ElseIf totalModeFlag = 3 Then
            SetPanelVisible(subTotalPanel, False)
        End If
    End Sub

    ''' <summary>
    ''' Appends one 29-column string row (zItem(28) spans indices 0 to 28) built from goodsItem, the
    ''' parameter rather than the shared array of that name. sign scales only quantity, case
    ''' quantity and amount: sign -1 with quantity 3 and amount 300 writes "-3" and "-300", while
    ''' price and discount keep their sign.
    ''' </summary>
    Private Sub addItem(ByRef dbItem As String()(), ByVal goodsItem As goodsItemStructure, ByVal sign As Integer)
        Dim zItem(28) As String

        If dbItem Is Nothing OrElse dbItem.Length = 0 Then
            ReDim Preserve dbItem(0)
        Else
            ReDim Preserve dbItem(dbItem.Length)
        End If
        ' zItem is a new array on each call, so rows never share storage; the fields are then
        ' written into it through dbItem.
        dbItem(dbItem.Length - 1) = zItem

        dbItem(dbItem.Length - 1)(0) = goodsItem.goodsCode.ToString
        dbItem(dbItem.Length - 1)(1) = goodsItem.goodsName
        dbItem(dbItem.Length - 1)(2) = goodsItem.goodsPrice.ToString
        dbItem(dbItem.Length - 1)(3) = (goodsItem.goodsQuantity * sign).ToString
        dbItem(dbItem.Length - 1)(4) = (goodsItem.goodsCaseQuantity * sign).ToString
        ' goodsCaseQuantity is tested as a Boolean, true for any nonzero value. A case row stores
        ' "0" in column 3 and the count only in column 4, the inverse of the reader overload,
        ' which copies column 4 back into goodsQuantity. For example, case quantity 2 writes "0"
        ' and "2", and reading it back gives quantity 2 and case quantity 2.
        If goodsItem.goodsCaseQuantity Then
            dbItem(dbItem.Length - 1)(3) = "0"
        End If
        dbItem(dbItem.Length - 1)(5) = goodsItem.discountAmount.ToString
        dbItem(dbItem.Length - 1)(6) = goodsItem.discountType.ToString
        dbItem(dbItem.Length - 1)(7) = (goodsItem.goodsAmount * sign).ToString
        dbItem(dbItem.Length - 1)(8) = goodsItem.sectionCode.ToString
        dbItem(dbItem.Length - 1)(9) = goodsItem.sectionName
        dbItem(dbItem.Length - 1)(10) = goodsItem.nonReadCode
        dbItem(dbItem.Length - 1)(11) = goodsItem.nonDiscount.ToString
        dbItem(dbItem.Length - 1)(12) = goodsItem.nonPoint.ToString
        dbItem(dbItem.Length - 1)(13) = goodsItem.netGoodsPrice.ToString
        dbItem(dbItem.Length - 1)(14) = goodsItem.netCostPrice.ToString
        dbItem(dbItem.Length - 1)(15) = goodsItem.netCostPrice2.ToString
        dbItem(dbItem.Length - 1)(16) = goodsItem.unitAmount.ToString
        dbItem(dbItem.Length - 1)(17) = goodsItem.preGoodsPrice.ToString
        dbItem(dbItem.Length - 1)(18) = goodsItem.mmtCode.ToString
        dbItem(dbItem.Length - 1)(19) = goodsItem.mmtAmount.ToString
        dbItem(dbItem.Length - 1)(20) = goodsItem.mmtPrice.ToString
        dbItem(dbItem.Length - 1)(21) = goodsItem.mmtType.ToString
        dbItem(dbItem.Length - 1)(22) = goodsItem.taxConfig.ToString
        dbItem(dbItem.Length - 1)(23) = goodsItem.netCostPriceTaxConfig.ToString
        dbItem(dbItem.Length - 1)(24) = goodsItem.netCostPrice2TaxConfig.ToString
        dbItem(dbItem.Length - 1)(25) = goodsItem.tax.ToString
        dbItem(dbItem.Length - 1)(26) = goodsItem.capacity.ToString
        dbItem(dbItem.Length - 1)(27) = goodsItem.caseAmount.ToString
        dbItem(dbItem.Length - 1)(28) = goodsItem.sectionPoint.ToString
    End Sub

    ''' <summary>
    ''' Fills goodsItem, a ByRef parameter that shadows the shared array of that name, from one
    ''' 29-column row. Columns 0 to 3, 5 to 8, 13, 14 and 16 to 21 go through CInt, which throws on
    ''' empty or non-numeric text. Columns 4, 15 and 22 to 28 are optional and leave the field
    ''' unchanged when Nothing or empty.
    ''' </summary>
    Private Sub addItem(ByRef goodsItem As goodsItemStructure, ByVal dbItem As String())

        goodsItem.goodsCode = CInt(dbItem(0))
        goodsItem.goodsName = dbItem(1)
        goodsItem.goodsPrice = CInt(dbItem(2))
        goodsItem.goodsQuantity = CInt(dbItem(3))
        If Not dbItem(4) Is Nothing AndAlso dbItem(4) <> "" Then
            goodsItem.goodsCaseQuantity = CInt(dbItem(4))
        End If
        ' A nonzero case quantity replaces goodsQuantity, so the value read from column 3 is
        ' discarded for case rows.
        If goodsItem.goodsCaseQuantity Then
            goodsItem.goodsQuantity = goodsItem.goodsCaseQuantity
        End If
        goodsItem.discountAmount = CInt(dbItem(5))
        goodsItem.discountType = CInt(dbItem(6))
        goodsItem.goodsAmount = CInt(dbItem(7))
        goodsItem.sectionCode = CInt(dbItem(8))
        goodsItem.sectionName = dbItem(9)
        goodsItem.nonReadCode = dbItem(10)
        ' These flags are read as text: "True" maps to 3 for nonDiscount and 2 for nonPoint, and
        ' anything else maps to 0.
        goodsItem.nonDiscount = IIf(dbItem(11) = "True", 3, 0)
        goodsItem.nonPoint = IIf(dbItem(12) = "True", 2, 0)
        goodsItem.netGoodsPrice = CInt(dbItem(13))
        goodsItem.netCostPrice = CInt(dbItem(14))
        If Not dbItem(15) Is Nothing AndAlso dbItem(15).Length > 0 Then
            goodsItem.netCostPrice2 = CInt(dbItem(15))
        End If
        goodsItem.unitAmount = CInt(dbItem(16))
        goodsItem.preGoodsPrice = CInt(dbItem(17))
        goodsItem.mmtCode = CInt(dbItem(18))
        goodsItem.mmtAmount = CInt(dbItem(19))
        goodsItem.mmtPrice = CInt(dbItem(20))
        goodsItem.mmtType = CInt(dbItem(21))
        If Not dbItem(22) Is Nothing AndAlso dbItem(22).Length > 0 Then
            goodsItem.taxConfig = CInt(dbItem(22))
        End If
        If Not dbItem(23) Is Nothing AndAlso dbItem(23).Length > 0 Then
            goodsItem.netCostPriceTaxConfig = CInt(dbItem(23))
        End If
        If Not dbItem(24) Is Nothing AndAlso dbItem(24).Length > 0 Then
            goodsItem.netCostPrice2TaxConfig = CInt(dbItem(24))
        End If
        If Not dbItem(25) Is Nothing AndAlso dbItem(25).Length > 0 Then
            ' TryParse writes 0 into the field when parsing fails, so a malformed tax, capacity,
            ' case amount or section point becomes 0 instead of throwing.
            Double.TryParse(dbItem(25), goodsItem.tax)
        End If
        If Not dbItem(26) Is Nothing AndAlso dbItem(26).Length > 0 Then
            Double.TryParse(dbItem(26), goodsItem.capacity)
        End If
        If Not dbItem(27) Is Nothing AndAlso dbItem(27).Length > 0 Then
            Integer.TryParse(dbItem(27), goodsItem.caseAmount)
        End If
        If Not dbItem(28) Is Nothing AndAlso dbItem(28).Length > 0 Then
            Double.TryParse(dbItem(28), goodsItem.sectionPoint)
        End If

    End Sub

#End Region

End Class
