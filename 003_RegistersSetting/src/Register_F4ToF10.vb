' Handles function keys F4 to F10 on the register form: changing a selected line, clearing,
' discounting, taking ticket or card payments, bottle returns, subtotal and check. Every line on
' screen is a tableItem row holding a type and an index into one per-kind array (goodsItem,
' bottleReturnItem, giftCardItem, creditItem, couponPointItem), so adding a line means growing
' both arrays together. Each handler stops with a warning while beepFlag is set, ends case entry,
' and branches on totalModeFlag (0 registering, 1 subtotal, 3 cancel display). Before opening a
' form, most handlers first drop a half-entered goods line, then finish with DisplayOrder, whose
' second argument matches the kind of line changed.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb
Imports ADODB

Partial Public Class Register

	Inherits System.Windows.Forms.Form

	' 操作モード

	' トータルモード

	' 表アイテム

	' ビープ

	' 商品

	' 小計割引

	' クレジット

	' 金券

	' クーポン・ポイント交換

	' 空瓶返却

	' 商品修正ボタンが押された時の処理
	Sub F4_Modify()

		' The key sound plays before the beep check, so it also plays when the warning follows.
		PlayPi()

		If beepFlag Then
			' ビープ中の動作
			PlayWarning()
		Else

			' ケース状態解除
			If caseFlag <> 0 Then

				SetCase(False)

			End If

			SetInputTextBox("")
			' 小計表示中の動作

			If totalModeFlag = 1 Then

				SetSubTotal()

			End If
			' 取消表示中の動作
			If totalModeFlag = 3 Then

				ClearALL()

			End If

			' 登録表示中の動作
			Dim rowNo As Integer
			Dim copy_I As Integer
			Dim i As Integer
			Dim goodsInfo As goodsItemStructure
			Dim mmtFlag As Integer
			Dim bottleReturnQuantity As Long
			Dim giftCardInfo As goodsItemStructure
			Dim giftCardPrice As Long
			Dim giftCardQuantity As Integer
			Dim selectedIndex As Integer
			Dim creditInfo As goodsItemStructure
			Dim creditPayment As Long
			Dim creditQuantity As Integer
			Dim couponPointInfo As goodsItemStructure
			Dim couponPriceChange As Long
			Dim couponPointQuantity As Integer
			Dim couponPointCommand As Integer

			' SelectedRow is 1-based, so subtracting one gives the tableItem index; with no row
			' selected it is 0 and rowNo becomes -1, which the bounds check below rejects.
			If totalModeFlag = 0 Then

				' 選択されている行
				rowNo = RegisterGoodsTable1.SelectedRow - 1
				' 入力中の商品があるなら削除
				If goodsItem IsNot Nothing AndAlso goodsItem.Length > 0 AndAlso goodsItem(goodsItem.Length - 1).goodsName Is Nothing AndAlso goodsItem(goodsItem.Length - 1).goodsQuantity <> 0 Then
					' The last goodsItem counts as pending when it has a quantity but no name yet.
					' Rows not pointing at it are shifted down, then one slot is trimmed from each
					' array, which relies on exactly one row pointing at that slot. An array that
					' would become empty is set to Nothing, which later checks test for.
					copy_I = 0
					For i = 0 To tableItem.Length - 1
						If Not (tableItem(i).type = DataType.goods AndAlso tableItem(i).index = goodsItem.Length - 1) Then
							tableItem(copy_I) = tableItem(i)
							copy_I += 1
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
					' goodsInfo has not been assigned yet, so this refreshes the goods display
					' with an empty item after the pending line is dropped.
					DisplayOrder(goodsInfo, 1, True, False)
				End If

				If rowNo >= 0 AndAlso tableItem IsNot Nothing AndAlso rowNo < tableItem.Length Then

					If tableItem(rowNo).type = DataType.goods Then
						goodsInfo = goodsItem(tableItem(rowNo).index)

						' The form edits a copy, and the copy is written back only when ShowForm
						' returns 0.
						If GoodsManualInputForm.ShowForm(goodsInfo, touchKey) = 0 Then
							' A discountType of 0 subtracts discountAmount as a fixed sum; any
							' other value takes it as a percent. Price 200, percent 10, quantity 3
							' gives (200 - 20) * 3 = 540; type 0 with 30 gives (200 - 30) * 3 =
							' 510.
							goodsInfo.goodsAmount = (goodsInfo.goodsPrice - CInt(IIf(goodsInfo.discountType = 0, goodsInfo.discountAmount, goodsInfo.goodsPrice * goodsInfo.discountAmount / 100))) * goodsInfo.goodsQuantity
							goodsInfo.goodsPriceNonMember = goodsInfo.goodsPrice
							' preGoodsPrice records the price from before the first change only;
							' later edits leave it alone.
							If goodsInfo.preGoodsPrice = 0 AndAlso goodsItem(tableItem(rowNo).index).goodsPrice <> goodsInfo.goodsPrice Then
								goodsInfo.preGoodsPrice = goodsItem(tableItem(rowNo).index).goodsPrice
							End If
							goodsItem(tableItem(rowNo).index) = goodsInfo
							mmtFlag = 1
							CalcMmt(goodsInfo, goodsInfo, mmtFlag, False)
							DisplayOrder(goodsInfo, mmtFlag, True, False)

						End If

					ElseIf tableItem(rowNo).type = DataType.mmt Then

					ElseIf tableItem(rowNo).type = DataType.bottleReturn Then

						' Bottle returns are stored as negative amounts, so the sign is flipped
						' for the form and flipped back on save: -50 is shown as 50 and stored
						' again as -50.
						bottleReturnQuantity = -bottleReturnItem(tableItem(rowNo).index).goodsAmount

						If BottleReturnForm.ShowForm(bottleReturnQuantity, touchKey) = 0 Then

							' レジスタへ登録
							bottleReturnItem(tableItem(rowNo).index).goodsAmount = -bottleReturnQuantity
							DisplayOrder(bottleReturnItem(tableItem(rowNo).index), 3, True, False)

						End If

					ElseIf tableItem(rowNo).type = DataType.giftCard Then
						giftCardInfo = giftCardItem(tableItem(rowNo).index)
						' Gift card prices are stored negative; selector 2 opens the form on the
						' gift card choice.
						giftCardPrice = -giftCardInfo.goodsPrice
						giftCardQuantity = giftCardInfo.goodsQuantity
						selectedIndex = 2
						'Show and process gift card form
						If CreditInputForm.ShowForm(giftCardPrice, giftCardQuantity, selectedIndex, False, touchKey) = 0 Then
							giftCardItem(tableItem(rowNo).index).goodsPrice = -giftCardPrice
							giftCardItem(tableItem(rowNo).index).goodsQuantity = giftCardQuantity
							' The line amount is rebuilt from the edited values: price 1000 and
							' quantity 2 store price -1000 and amount -2000.
							giftCardItem(tableItem(rowNo).index).goodsAmount = -giftCardPrice * giftCardQuantity
							DisplayOrder(giftCardItem(tableItem(rowNo).index), 4, True, False)

						End If

					ElseIf tableItem(rowNo).type = DataType.creditData Then
						creditInfo = creditItem(tableItem(rowNo).index)
						creditPayment = -creditInfo.goodsAmount
						creditQuantity = creditInfo.goodsQuantity
						' The credit slot index doubles as the form's selector, since F7 stores
						' the two credit kinds at slots 0 and 1. Only the amount is written back;
						' the quantity from the form is not used.
						selectedIndex = tableItem(rowNo).index
						If CreditInputForm.ShowForm(creditPayment, creditQuantity, selectedIndex, False, touchKey) = 0 Then
							'Change information credit card into modify form
							creditItem(selectedIndex).goodsAmount = -creditPayment
							DisplayOrder(creditItem(selectedIndex), 5, True, False)
						End If

					ElseIf tableItem(rowNo).type = DataType.couponPointChange Then
						couponPointInfo = couponPointItem(tableItem(rowNo).index)
						couponPriceChange = -couponPointInfo.goodsPrice
						couponPointQuantity = couponPointInfo.goodsQuantity
						couponPointCommand = 0
						' The form command is chosen by the stored code: 3 for coupon, 4 for point
						' exchange, and 0 when neither matches.
						If couponPointItem(tableItem(rowNo).index).goodsCode = DB.COUPON_CODE Then

							couponPointCommand = 3

						ElseIf couponPointItem(tableItem(rowNo).index).goodsCode = DB.POINTCHANGE_CODE Then

							couponPointCommand = 4

						End If
						If CreditInputForm.ShowForm(couponPriceChange, couponPointQuantity, couponPointCommand, False, touchKey) = 0 Then
							couponPointItem(tableItem(rowNo).index).goodsPrice = -couponPriceChange
							couponPointItem(tableItem(rowNo).index).goodsQuantity = couponPointQuantity
							couponPointItem(tableItem(rowNo).index).goodsAmount = -couponPriceChange * couponPointQuantity
							DisplayOrder(couponPointItem(tableItem(rowNo).index), 6, True, False)
						End If

					ElseIf tableItem(rowNo).type = 7 Then

					End If

				End If

			End If

		End If

	End Sub

	' クリア・取消ボタンが押された時の処理
	Sub F5_Clear()

		' Clear always goes straight to ClearALL, without the beep or mode checks the other keys
		' make.
		PlayPi()

		' 共通動作
		ClearALL()

	End Sub

	' 割引ボタンが押された時の処理
	Sub F6_Discount()

		PlayPi()

		Dim blankItem As goodsItemStructure

		If beepFlag Then
			' ビープ中の動作
			PlayWarning()
		Else

			SetInputTextBox("")
			' ケース状態解除
			If caseFlag <> 0 Then

				SetCase(False)

			End If
			' 小計割引
			Dim selectedIndex As Integer

			' The configured default type is used only when no earlier subtotal discount sets the
			' choice (0 for a fixed sum, 1 for a percent).
			selectedIndex = Config.GetRegSubtotalDiscountIndex()

			If totalModeFlag = 1 Then
				If subtotalDiscount.goodsCode = DB.SUBTOTAL_DISCOUNT_CODE Then
					selectedIndex = 0

				ElseIf subtotalDiscount.goodsCode = DB.SUBTOTAL_DISCOUNT_PERCENT_CODE Then
					selectedIndex = 1

				End If

				' The discount form opens only when there is a nonzero total to discount.
				If sumTotal <> 0 Then

					If SubtotalDiscountInputForm.ShowForm(subtotalDiscount, selectedIndex, touchKey) = 0 Then
						If selectedIndex = 0 Then
							subtotalDiscount.goodsCode = DB.SUBTOTAL_DISCOUNT_CODE
							subtotalDiscount.goodsName = "小計値引"
						Else
							subtotalDiscount.goodsCode = DB.SUBTOTAL_DISCOUNT_PERCENT_CODE
							' In percent mode goodsPrice holds the rate, so 10 produces the name
							' "小計割引10%".
							subtotalDiscount.goodsName = "小計割引" & subtotalDiscount.goodsPrice & "%"
						End If

						DisplayOrder(subtotalDiscount, 7, True, False)

					End If

				End If

				' 登録表示中の動作
			ElseIf totalModeFlag = 0 Then

				' 選択されている行
				Dim rowNo As Integer
				rowNo = RegisterGoodsTable1.SelectedRow - 1
				If rowNo >= 0 AndAlso rowNo < tableItem.Length Then

					If tableItem(rowNo).type = DataType.goods Then
						Dim goodsInfo As goodsItemStructure
						goodsInfo = goodsItem(tableItem(rowNo).index)
						' goodsIndex is taken before the pending line is removed and is checked
						' against the new length before it is used.
						Dim goodsIndex As Integer = tableItem(rowNo).index

						' An item with no discount opens the form in discountType 1, which the
						' price formula treats as a percent.
						If goodsInfo.discountAmount = 0 Then
							goodsInfo.discountType = 1
						End If


						' Zero-priced items get no discount form.
						If goodsInfo.goodsPrice <> 0 Then

							With GoodsDiscountInputForm

								' 入力中の商品があるなら削除
								If goodsItem IsNot Nothing AndAlso goodsItem.Length > 0 AndAlso goodsItem(goodsItem.Length - 1).goodsName Is Nothing AndAlso goodsItem(goodsItem.Length - 1).goodsQuantity <> 0 Then
									Dim copy_I As Integer
									copy_I = 0
									Dim i As Integer
									For i = 0 To tableItem.Length - 1
										If Not (tableItem(i).type = DataType.goods AndAlso tableItem(i).index = goodsItem.Length - 1) Then
											tableItem(copy_I) = tableItem(i)
											copy_I += 1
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
									DisplayOrder(blankItem, 1, True, False)
								End If

								' On OK the edited copy replaces the stored item, and mmt is
								' recalculated before the display update, the same way the modify
								' path does it.
								If goodsItem IsNot Nothing AndAlso goodsIndex < goodsItem.Length AndAlso .ShowForm(goodsInfo, goodsInfo.discountType, touchKey) = 0 Then

									goodsItem(goodsIndex) = goodsInfo
									Dim mmtFlag As Integer
									mmtFlag = 1
									CalcMmt(goodsInfo, goodsInfo, mmtFlag, False)
									DisplayOrder(goodsInfo, mmtFlag, True, False)

								End If

							End With

						End If

					End If

				End If

			End If

		End If

	End Sub

	' チケット・カードボタンが押された時の処理
	Sub F7_TicketCard()

		PlayPi()

		Dim blankItem As goodsItemStructure

		If beepFlag Then
			' ビープ中の動作
			PlayWarning()
		Else

			' ケース状態解除
			If caseFlag <> 0 Then

				SetCase(False)

			End If

			Dim strVal As String
			' The typed text is read before the box is cleared. TryParse leaves paymentAmount at 0
			' for empty or non-numeric text.
			strVal = InputTextBox.Text

			SetInputTextBox("")
			' 現金支払
			Dim paymentAmount As Long
			paymentAmount = 0
			Dim giftCardQuantity As Integer
			giftCardQuantity = 0
			Long.TryParse(strVal, paymentAmount)
			Dim copy_I As Integer
			' giftCardQuantity stays 0 unless a pending goods line is found here and supplies a
			' quantity.
			If goodsItem IsNot Nothing AndAlso goodsItem.Length > 0 AndAlso goodsItem(goodsItem.Length - 1).goodsName Is Nothing AndAlso goodsItem(goodsItem.Length - 1).goodsQuantity <> 0 Then
				copy_I = 0
				Dim i As Integer
				For i = 0 To tableItem.Length - 1
					If Not (tableItem(i).type = DataType.goods AndAlso tableItem(i).index = goodsItem.Length - 1) Then
						tableItem(copy_I) = tableItem(i)
						copy_I += 1
					Else
						giftCardQuantity = goodsItem(tableItem(copy_I).index).goodsQuantity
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
				DisplayOrder(blankItem, 1, True, False)
			End If
			' 小計表示中、登録表示中の動作
			If totalModeFlag = 1 OrElse (totalModeFlag = 0 AndAlso (goodsItem IsNot Nothing AndAlso goodsItem.Length > 0)) Then

				SetLabel(ChangeLabel, "")
				SetMyLabelText(subTotalLabel6, "")
				Dim selectedIndex As Integer

				' The form opens on the gift card choice (2) and returns the kind picked: 0 or 1
				' credit, 2 gift card, 3 coupon, 4 point exchange. A zero amount or a cancel only
				' refreshes the display.
				selectedIndex = 2
				If CreditInputForm.ShowForm(paymentAmount, giftCardQuantity, selectedIndex, True, touchKey) = 0 AndAlso paymentAmount <> 0 Then

					'Is giftCard
					If selectedIndex = 2 AndAlso giftCardQuantity <> 0 Then


						If giftCardItem IsNot Nothing AndAlso giftCardItem.Length > 0 Then
							' ReDim Preserve to the current Length adds one slot at the end, which
							' the lines below fill.
							ReDim Preserve giftCardItem(giftCardItem.Length)
						Else
							ReDim giftCardItem(0)
						End If
						'Init new added gift card item
						giftCardItem(giftCardItem.Length - 1).goodsCode = DB.GIFTCARD_CODE
						giftCardItem(giftCardItem.Length - 1).goodsName = DB.GIFTCARD_NAME
						giftCardItem(giftCardItem.Length - 1).goodsPrice = -paymentAmount
						giftCardItem(giftCardItem.Length - 1).goodsQuantity = giftCardQuantity
						' A payment of 500 with quantity 3 stores price -500 and amount -1500.
						giftCardItem(giftCardItem.Length - 1).goodsAmount = -paymentAmount * giftCardQuantity

						'Add table
						If tableItem Is Nothing Then
							ReDim tableItem(0)
						Else
							ReDim Preserve tableItem(tableItem.Length)

						End If
						tableItem(tableItem.Length - 1).type = DataType.giftCard
						tableItem(tableItem.Length - 1).index = giftCardItem.Length - 1
						DisplayOrder(giftCardItem(giftCardItem.Length - 1), 4, True, False)

					ElseIf selectedIndex = 0 OrElse selectedIndex = 1 Then

						' creditItem is indexed directly without being grown, so it must already
						' hold slots 0 and 1.
						If selectedIndex = 0 Then

							creditItem(selectedIndex).goodsCode = DB.CREDIT_CODE1
							creditItem(selectedIndex).goodsName = DB.CREDIT_NAME1

						ElseIf selectedIndex = 1 Then

							creditItem(selectedIndex).goodsCode = DB.CREDIT_CODE2
							creditItem(selectedIndex).goodsName = DB.CREDIT_NAME2

						End If
						' Each credit kind keeps at most one table row; the scan only looks for an
						' existing row on this slot.
						Dim creditRowFound As Boolean = False
						If tableItem IsNot Nothing Then
							Dim creditRow As Integer
							For creditRow = 0 To tableItem.Length - 1
								If tableItem(creditRow).type = DataType.creditData AndAlso tableItem(creditRow).index = selectedIndex Then
									creditRowFound = True
								End If
							Next
						End If
						If creditRowFound Then
							' Repeated payments build up on the same row: 3000 and then 2000 give
							' -3000 and then -5000.
							creditItem(selectedIndex).goodsAmount -= paymentAmount
						Else
							creditItem(selectedIndex).goodsAmount = -paymentAmount
							If tableItem Is Nothing Then
								ReDim tableItem(0)
							Else
								ReDim Preserve tableItem(tableItem.Length)
							End If
							tableItem(tableItem.Length - 1).type = DataType.creditData
							tableItem(tableItem.Length - 1).index = selectedIndex
						End If
						DisplayOrder(creditItem(selectedIndex), 5, True, False)

					ElseIf (selectedIndex = 3 AndAlso giftCardQuantity <> 0) OrElse selectedIndex = 4 Then
						'Coupon or point
						If couponPointItem IsNot Nothing AndAlso couponPointItem.Length > 0 Then
							ReDim Preserve couponPointItem(couponPointItem.Length)
						Else
							ReDim couponPointItem(0)
						End If
						If selectedIndex = 3 Then
							couponPointItem(couponPointItem.Length - 1).goodsCode = DB.COUPON_CODE
							couponPointItem(couponPointItem.Length - 1).goodsName = DB.COUPON_NAME
						ElseIf selectedIndex = 4 Then
							couponPointItem(couponPointItem.Length - 1).goodsCode = DB.POINTCHANGE_CODE
							couponPointItem(couponPointItem.Length - 1).goodsName = DB.POINTCHANGE_NAME
						End If
						couponPointItem(couponPointItem.Length - 1).goodsPrice = -paymentAmount
						couponPointItem(couponPointItem.Length - 1).goodsQuantity = giftCardQuantity
						couponPointItem(couponPointItem.Length - 1).goodsAmount = -paymentAmount * giftCardQuantity


						If tableItem Is Nothing Then
							ReDim tableItem(0)
						Else
							ReDim Preserve tableItem(tableItem.Length)
						End If
						tableItem(tableItem.Length - 1).type = DataType.couponPointChange
						tableItem(tableItem.Length - 1).index = couponPointItem.Length - 1
						DisplayOrder(couponPointItem(couponPointItem.Length - 1), 6, True, False)
					Else
						DisplayOrder(blankItem, 1, True, False)
					End If
				Else
					DisplayOrder(blankItem, 1, True, False)
				End If

			End If

		End If

	End Sub

	' 空瓶返却ボタンが押された時の処理
	Sub F8_BottleReturn()

		Dim blankItem As goodsItemStructure

		PlayPi()


		If beepFlag Then
			' ビープ中の動作
			PlayWarning()
		Else

			' In operation mode 2 a ticket value from the slip form is put in the input box and
			' Enter is pressed, so it goes through the normal entry path.
			If opeModeFlag = 2 Then

				Dim Slip As Double
				Dim Ticket As Double
				Dim msg As String

				Slip = 0
				Ticket = 0
				msg = ""

				' 入力フォーム呼び出し
				If OutSlipInputForm.ShowForm(Slip, Ticket, msg, touchKey) = 0 Then

					' OKボタン
					If Not Ticket = 0 Then

						SetInputTextBox(Ticket.ToString)
						PressEnter()

					End If

				End If

			Else

				' クリア表示中の動作
				If totalModeFlag = 3 Then

					ClearALL()

				End If

				' 小計表示中の動作
				If totalModeFlag = 1 Then

					SetSubTotal()

				End If

				' 登録表示中の動作
				If totalModeFlag = 0 Then

					Dim strVal As String
					strVal = InputTextBox.Text
					SetInputTextBox("")

					' ケース状態解除
					If caseFlag <> 0 Then

						SetCase(False)

					End If

					' 空瓶数量
					Dim quantity As Long
					quantity = 0
					Dim absolutelyQuantity As Integer
					absolutelyQuantity = 1
					' The typed number is the base value; text that fails to parse leaves 0.
					Long.TryParse(strVal, quantity)
					If goodsItem IsNot Nothing AndAlso goodsItem.Length > 0 AndAlso goodsItem(goodsItem.Length - 1).goodsName Is Nothing AndAlso goodsItem(goodsItem.Length - 1).goodsQuantity <> 0 Then
						Dim copy_I As Integer
						copy_I = 0
						Dim i As Integer
						For i = 0 To tableItem.Length - 1
							If Not (tableItem(i).type = DataType.goods AndAlso tableItem(i).index = goodsItem.Length - 1) Then
								tableItem(copy_I) = tableItem(i)
								copy_I += 1
							Else
								' The pending line's quantity becomes the multiplier. Typing 30
								' with a pending quantity of 4 gives 120; with no pending line the
								' multiplier stays 1.
								absolutelyQuantity = goodsItem(goodsItem.Length - 1).goodsQuantity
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
						DisplayOrder(blankItem, 1, True, False)
					End If
					quantity = quantity * absolutelyQuantity
					' 入力フォーム呼び出し
					If BottleReturnForm.ShowForm(quantity, touchKey) = 0 AndAlso quantity <> 0 Then

						' A line is added only when the form returns OK with a nonzero value.
						If bottleReturnItem IsNot Nothing AndAlso bottleReturnItem.Length > 0 Then
							ReDim Preserve bottleReturnItem(bottleReturnItem.Length)
						Else
							ReDim bottleReturnItem(0)
						End If
						Dim taxStr As String
						taxStr = Nothing
						' The tax label is added to the name only when the receipt setting is on:
						' 1 gives 外税, 2 gives 内税, anything else 非課税. Otherwise taxStr stays
						' Nothing and the name is just "空瓶返却".
						If Config.GetRegBottleTaxConfigReceipt Then
							Select Case Config.GetRegBottleTaxConfig()
								Case 1
									taxStr = "(外税)"
								Case 2
									taxStr = "(内税)"
								Case Else
									taxStr = "(非課税)"
							End Select
						End If
						' 商品情報
						bottleReturnItem(bottleReturnItem.Length - 1).goodsCode = DB.BOTTLE_RETURN_CODE
						bottleReturnItem(bottleReturnItem.Length - 1).goodsName = "空瓶返却" & taxStr
						' The form value is stored negated as both amount and net price, so it
						' reduces the total.
						bottleReturnItem(bottleReturnItem.Length - 1).goodsAmount = -quantity
						bottleReturnItem(bottleReturnItem.Length - 1).netGoodsPrice = -quantity
						bottleReturnItem(bottleReturnItem.Length - 1).taxConfig = Config.GetRegBottleTaxConfig()
						' The tax rate is looked up for the current time and stored on the item.
						DB.GetTaxRate(bottleReturnItem(bottleReturnItem.Length - 1).tax, Now)

						' 表アイテム
						If tableItem Is Nothing Then

							ReDim tableItem(0)

						Else

							ReDim Preserve tableItem(tableItem.Length)

						End If
						tableItem(tableItem.Length - 1).type = DataType.bottleReturn
						tableItem(tableItem.Length - 1).index = bottleReturnItem.Length - 1

						' レジスタへ登録
						DisplayOrder(bottleReturnItem(bottleReturnItem.Length - 1), 3, True, False)

					End If

				End If

			End If

		End If

	End Sub

	' 小計ボタンが押された時の処理
	Sub F9_SubTotal()

		PlayPi()

		' The subtotal key plays the key sound, then runs the same SetSubTotal that the other keys
		' call in subtotal mode.
		SetSubTotal()

	End Sub

	' チェックボタンが押された時の処理
	Sub F10_Check()

		' Check calls check(False) directly, with no key sound and no beep or mode checks.
		check(False)

	End Sub

End Class
