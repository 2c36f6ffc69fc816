' Recomputes each line's price and totals as the register's membership state changes, builds the
' mix-and-match discount row, and handles the F1, F2 and F3 handlers for operation mode, quantity
' entry and manual item entry. Every price change follows the same steps: goodsPrice is rewritten,
' then netGoodsPrice is derived by subtracting either a fixed discount or a rounded percentage,
' then goodsAmount becomes net times quantity, and nonPoint is set to the point value of the
' chosen price tier. goodsItem, mmtItem and tableItem are shared class arrays. tableItem lists
' display rows as a type plus an index into goodsItem or mmtItem, so any change to one array's
' length must keep those indexes consistent. A goods line with no goodsName and a nonzero quantity
' acts as a pending quantity placeholder that F2 creates or replaces and F3 fills in.
Partial Public Class Register

    ''' <summary>
    ''' Picks a price tier for one line from the current member state and rewrites the line in place
    ''' through ByRef. Each tier switch repeats the same recomputation. For example, price 1000 with
    ''' discountType 1 and discountAmount 10 gives 1000 - 100 = 900 net, and quantity 3 gives
    ''' goodsAmount 2700; discountType 0 with discountAmount 50 would give 950 net. A tier price of
    ''' 0 means the tier is unset, and the lowering checks never choose it. Lines with quantity 0
    ''' are left untouched.
    ''' </summary>
    Private Sub CalcMember(ByRef goods As goodsItemStructure)

        If goods.goodsQuantity <> 0 Then
            If memberCode <> 0 Then
                Dim idx As Integer = 0
                Dim lastIdx As Integer = 0
                ' The positions of the first and last @ are used below to accept the email only
                ' when it has exactly one @, not at the start, with at least one character after
                ' it. An empty or Nothing email leaves both at 0, which fails the idx > 0 test.
                If memberEmail IsNot Nothing AndAlso memberEmail.Length > 0 Then
                    idx = memberEmail.IndexOf("@")
                    lastIdx = memberEmail.LastIndexOf("@")
                End If

                ' Pro members take the pro price only when it is set and strictly below the
                ' current price, so a price that is already lower is kept.
                If memberPro AndAlso goods.goodsPriceProMember <> 0 AndAlso goods.goodsPriceProMember < goods.goodsPrice Then
                    goods.goodsPrice = goods.goodsPriceProMember
                    goods.netGoodsPrice = goods.goodsPrice - CLng(IIf(goods.discountType = 0, goods.discountAmount, MyRound.Round(goods.goodsPrice * goods.discountAmount / 100, 0)))
                    goods.goodsAmount = goods.netGoodsPrice * goods.goodsQuantity
                    goods.nonPoint = goods.pointProMember
                ElseIf memberEmail IsNot Nothing AndAlso memberEmail.Length > 0 AndAlso idx > 0 AndAlso idx = lastIdx AndAlso _
                 memberEmail.Substring(idx + 1).Length > 0 Then
                    ' This branch is reached only with a well-formed email. The mail tier replaces
                    ' the price when it is set and cheaper.
                    If goods.goodsPriceMailMember <> 0 AndAlso goods.goodsPriceMailMember < goods.goodsPrice Then
                        goods.goodsPrice = goods.goodsPriceMailMember
                        goods.netGoodsPrice = goods.goodsPrice - CLng(IIf(goods.discountType = 0, goods.discountAmount, MyRound.Round(goods.goodsPrice * goods.discountAmount / 100, 0)))
                        goods.goodsAmount = goods.netGoodsPrice * goods.goodsQuantity
                        goods.nonPoint = goods.pointMailMember
                    Else
                        '未設定の時は一応調査
                        If memberPro = False AndAlso goods.goodsPrice = goods.goodsPriceProMember _
                            AndAlso goods.goodsPrice < goods.goodsPriceNonMember _
                            AndAlso goods.goodsPrice < goods.goodsPriceMailMember _
                            AndAlso goods.goodsPrice < goods.goodsPriceMember Then
                            ' This branch runs when a non-pro member still carries the pro price,
                            ' meaning the price equals goodsPriceProMember and is below all three
                            ' other tiers. The price is reset to the cheapest of the non-member,
                            ' member and mail tiers, with mail as the fallback when neither of the
                            ' others is strictly lowest.
                            If goods.goodsPriceNonMember < goods.goodsPriceMember _
                                AndAlso goods.goodsPriceNonMember < goods.goodsPriceMailMember Then
                                goods.goodsPrice = goods.goodsPriceNonMember
                                goods.nonPoint = goods.pointNonMember
                            ElseIf goods.goodsPriceMember < goods.goodsPriceNonMember _
                                AndAlso goods.goodsPriceMember < goods.goodsPriceMailMember Then
                                goods.goodsPrice = goods.goodsPriceMember
                                goods.nonPoint = goods.pointMember
                            Else
                                goods.goodsPrice = goods.goodsPriceMailMember
                                goods.nonPoint = goods.pointMailMember
                            End If
                            goods.netGoodsPrice = goods.goodsPrice - CLng(IIf(goods.discountType = 0, goods.discountAmount, MyRound.Round(goods.goodsPrice * goods.discountAmount / 100, 0)))
                            goods.goodsAmount = goods.netGoodsPrice * goods.goodsQuantity
                        End If
                    End If

                    ' After the mail checks, the member tier can still lower the price further, so
                    ' a mail member ends with whichever of the mail and member prices is cheaper.
                    If goods.goodsPriceMember <> 0 AndAlso goods.goodsPriceMember < goods.goodsPrice Then
                        goods.goodsPrice = goods.goodsPriceMember
                        goods.netGoodsPrice = goods.goodsPrice - CLng(IIf(goods.discountType = 0, goods.discountAmount, MyRound.Round(goods.goodsPrice * goods.discountAmount / 100, 0)))
                        goods.goodsAmount = goods.netGoodsPrice * goods.goodsQuantity
                        goods.nonPoint = goods.pointMember
                    End If

                    If memberPro AndAlso goods.goodsPriceProMember <> 0 AndAlso goods.goodsPriceProMember < goods.goodsPrice Then
                        goods.goodsPrice = goods.goodsPriceProMember
                        goods.netGoodsPrice = goods.goodsPrice - CLng(IIf(goods.discountType = 0, goods.discountAmount, MyRound.Round(goods.goodsPrice * goods.discountAmount / 100, 0)))
                        goods.goodsAmount = goods.netGoodsPrice * goods.goodsQuantity
                        goods.nonPoint = goods.pointProMember
                    End If
                ElseIf goods.goodsPriceMember <> 0 AndAlso goods.goodsPriceMember < goods.goodsPrice Then
                    ' Members without a usable email, and without a cheaper pro price, get the
                    ' member tier when it is set and below the current price.
                    goods.goodsPrice = goods.goodsPriceMember
                    goods.netGoodsPrice = goods.goodsPrice - CLng(IIf(goods.discountType = 0, goods.discountAmount, MyRound.Round(goods.goodsPrice * goods.discountAmount / 100, 0)))
                    goods.goodsAmount = goods.netGoodsPrice * goods.goodsQuantity
                    goods.nonPoint = goods.pointMember
                ElseIf goods.goodsPrice = goods.goodsPriceMailMember AndAlso goods.goodsPriceMailMember <> 0 Then
                    '価格が発生している時
                    If memberPro AndAlso goods.goodsPriceProMember <> 0 Then
                        ' The price still equals the mail tier while the email no longer
                        ' qualifies, so the price is rebuilt without the mail tier. A pro member
                        ' gets the pro price if it is no higher than a set member price and below
                        ' the non-member price. Otherwise the member gets the member price if it
                        ' is set and lower than both, and otherwise the non-member price.
                        If (goods.goodsPriceMember = 0 OrElse goods.goodsPriceProMember <= goods.goodsPriceMember) _
                            AndAlso goods.goodsPriceProMember < goods.goodsPriceNonMember Then
                            goods.goodsPrice = goods.goodsPriceProMember
                            goods.nonPoint = goods.pointProMember
                        ElseIf goods.goodsPriceMember <> 0 AndAlso goods.goodsPriceMember < goods.goodsPriceProMember _
                            AndAlso goods.goodsPriceMember < goods.goodsPriceNonMember Then
                            goods.goodsPrice = goods.goodsPriceMember
                            goods.nonPoint = goods.pointMember
                        Else
                            goods.goodsPrice = goods.goodsPriceNonMember
                            goods.nonPoint = goods.pointNonMember
                        End If
                        goods.netGoodsPrice = goods.goodsPrice - CLng(IIf(goods.discountType = 0, goods.discountAmount, MyRound.Round(goods.goodsPrice * goods.discountAmount / 100, 0)))
                        goods.goodsAmount = goods.netGoodsPrice * goods.goodsQuantity
                    Else
                        ' Non-pro members, or pro members with no pro price, fall back to the
                        ' member tier when it is set and below the non-member price, and otherwise
                        ' to the non-member price. Example: mail 800, member 900 and non-member
                        ' 1000 end at 900.
                        If goods.goodsPriceMember <> 0 AndAlso goods.goodsPriceMember < goods.goodsPriceNonMember Then
                            goods.goodsPrice = goods.goodsPriceMember
                            goods.nonPoint = goods.pointMember
                        Else
                            goods.goodsPrice = goods.goodsPriceNonMember
                            goods.nonPoint = goods.pointNonMember
                        End If
                        goods.netGoodsPrice = goods.goodsPrice - CLng(IIf(goods.discountType = 0, goods.discountAmount, MyRound.Round(goods.goodsPrice * goods.discountAmount / 100, 0)))
                        goods.goodsAmount = goods.netGoodsPrice * goods.goodsQuantity
                    End If
                End If
            Else
                ' With no member code, the line reverts to the non-member price whenever it
                ' differs and is set. This undoes any member tier applied earlier, so unlike the
                ' member branches it can also raise the price.
                If goods.goodsPrice <> goods.goodsPriceNonMember AndAlso goods.goodsPriceNonMember <> 0 Then
                    goods.goodsPrice = goods.goodsPriceNonMember
                    goods.netGoodsPrice = goods.goodsPrice - CLng(IIf(goods.discountType = 0, goods.discountAmount, MyRound.Round(goods.goodsPrice * goods.discountAmount / 100, 0)))
                    goods.goodsAmount = goods.netGoodsPrice * goods.goodsQuantity
                    goods.nonPoint = goods.pointNonMember
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Re-prices every line after the member state changes. Each array element is passed ByRef, so
    ''' the updates land in goodsItem itself rather than in a copy.
    ''' </summary>
    Private Sub CalcMember()

        If goodsItem IsNot Nothing AndAlso goodsItem.Length > 0 Then
            For i As Integer = 0 To goodsItem.Length - 1
                CalcMember(goodsItem(i))
            Next
        End If

    End Sub

    ''' <summary>
    ''' Builds or refreshes the mix-and-match discount row for target's mmtCode and hands it back
    ''' through goods with goodsType 2. displayAll ends True when tableItem was reordered or an mmt
    ''' row was removed, so the caller can redraw the whole list. The return value is always 0; the
    ''' outcome is conveyed only through the ByRef arguments.
    ''' </summary>
    Private Function CalcMmt(ByVal target As goodsItemStructure, _
        ByRef goods As goodsItemStructure, ByRef goodsType As Integer, ByRef displayAll As Boolean) As Integer
        Dim ret As Integer = 0
        Dim err As Integer = 0
        Dim i As Integer
        Dim j As Integer
        Dim idx() As Integer = Nothing
        Dim totalGoodsItem As Integer = 0

        displayAll = False

        '-----------------------------------
        '登録中ならば対象商品のminimum個数になっていれば対象商品を表示する
        '-----------------------------------
        If goodsItem IsNot Nothing AndAlso goodsItem.Length > 0 AndAlso target.mmtCode > 0 AndAlso target.mmtAmount <> 0 Then
            '対象のミニマムコードの商品が対象個数に達していれば
            For i = 0 To goodsItem.Length - 1
                ' idx grows by one slot per matching line and collects goodsItem indexes.
                ' totalGoodsItem sums the quantities of all lines that share the code.
                If target.mmtCode = goodsItem(i).mmtCode Then
                    If idx IsNot Nothing AndAlso idx.Length > 0 Then
                        ReDim Preserve idx(idx.Length)
                    Else
                        ReDim idx(0)
                    End If
                    idx(idx.Length - 1) = i
                    totalGoodsItem += goodsItem(i).goodsQuantity
                End If
            Next

            ' The discount needs at least mmtAmount pieces in total across the group. Otherwise
            ' err is set, and any existing mmt row for the code is removed below.
            If totalGoodsItem >= target.mmtAmount Then
                Dim minIdx As Integer
                Dim tmp As Integer
                Dim tmpAmount() As Long = Nothing
                Dim totalPoint As Long = 0
                Dim tmpAmount2 As Long

                ' With several lines, a selection sort orders idx by unit net price, highest
                ' first, and each line's unit net price is appended to tmpAmount once per piece.
                ' On the last pass the final line is appended too, because the outer loop stops
                ' one short. Example: lines of 2 at 300 and 3 at 150 give tmpAmount = 300, 300,
                ' 150, 150, 150. The percentage here is converted by CInt, which rounds halves to
                ' even, not by MyRound.Round as in CalcMember.
                If idx.Length > 1 Then
                    minIdx = 0
                    For i = 0 To idx.Length - 2
                        minIdx = i
                        For j = i + 1 To idx.Length - 1
                            If goodsItem(idx(minIdx)).goodsPrice - CInt(IIf(goodsItem(idx(minIdx)).discountType = 0, goodsItem(idx(minIdx)).discountAmount,
                                                                       goodsItem(idx(minIdx)).goodsPrice * goodsItem(idx(minIdx)).discountAmount / 100)) <
                                goodsItem(idx(j)).goodsPrice - CInt(IIf(goodsItem(idx(j)).discountType = 0, goodsItem(idx(j)).discountAmount,
                                                                       goodsItem(idx(j)).goodsPrice * goodsItem(idx(j)).discountAmount / 100)) Then
                                minIdx = j
                            End If
                        Next
                        tmp = idx(minIdx)
                        idx(minIdx) = idx(i)
                        idx(i) = tmp

                        If tmpAmount IsNot Nothing AndAlso tmpAmount.Length > 0 Then
                            ReDim Preserve tmpAmount(tmpAmount.Length + goodsItem(idx(i)).goodsQuantity - 1)
                        Else
                            ReDim Preserve tmpAmount(goodsItem(idx(i)).goodsQuantity - 1)
                        End If
                        For j = tmpAmount.Length - goodsItem(idx(i)).goodsQuantity To tmpAmount.Length - 1
                            tmpAmount(j) = goodsItem(idx(i)).goodsPrice - CInt(IIf(goodsItem(idx(i)).discountType = 0, goodsItem(idx(i)).discountAmount,
                                                                       goodsItem(idx(i)).goodsPrice * goodsItem(idx(i)).discountAmount / 100))
                        Next
                        If i = idx.Length - 2 Then
                            If tmpAmount IsNot Nothing AndAlso tmpAmount.Length > 0 Then
                                ReDim Preserve tmpAmount(tmpAmount.Length + goodsItem(idx(i + 1)).goodsQuantity - 1)
                            Else
                                ReDim Preserve tmpAmount(goodsItem(idx(i + 1)).goodsQuantity - 1)
                            End If
                            For j = tmpAmount.Length - goodsItem(idx(i + 1)).goodsQuantity To tmpAmount.Length - 1
                                tmpAmount(j) = goodsItem(idx(i + 1)).goodsPrice - CInt(IIf(goodsItem(idx(i + 1)).discountType = 0, goodsItem(idx(i + 1)).discountAmount,
                                                                           goodsItem(idx(i + 1)).goodsPrice * goodsItem(idx(i + 1)).discountAmount / 100))
                            Next
                        End If
                    Next
                Else
                    ' A single matching line fills tmpAmount from target itself, with one unit net
                    ' price per piece of target's quantity.
                    ReDim tmpAmount(target.goodsQuantity - 1)
                    For j = 0 To tmpAmount.Length - 1
                        tmpAmount(j) = target.goodsPrice - CInt(IIf(target.discountType = 0, target.discountAmount,
                                                                       target.goodsPrice * target.discountAmount / 100))
                    Next
                End If

                '安い商品を引く
                For i = 0 To CInt(Int(totalGoodsItem / target.mmtAmount)) - 1
                    ' Pieces are taken in consecutive blocks of mmtAmount, starting from the most
                    ' expensive, for as many full blocks as totalGoodsItem allows; Int truncates,
                    ' so 5 pieces with mmtAmount 3 give one block. Each block whose sum exceeds
                    ' mmtPrice adds the excess to totalPoint, and the first block that does not
                    ' stops the loop. Example: 300 + 300 + 150 = 750 against mmtPrice 500 adds
                    ' 250.
                    tmpAmount2 = 0
                    For j = 0 To target.mmtAmount - 1
                        tmpAmount2 += tmpAmount(i * target.mmtAmount + j)
                    Next
                    If target.mmtPrice < tmpAmount2 Then
                        totalPoint += tmpAmount2 - target.mmtPrice
                    Else
                        Exit For
                    End If
                Next

                ' A positive saving creates or refreshes the mmt row. idx2 ends at the mmtItem
                ' slot already holding this mmtCode. When no slot holds it, idx2 ends at
                ' mmtItem.Length, and a new slot plus a table row pointing at it are appended.
                If totalPoint > 0 Then
                    Dim idx2 As Integer
                    idx2 = 0
                    If mmtItem IsNot Nothing AndAlso mmtItem.Length > 0 Then
                        For i = 0 To mmtItem.Length - 1
                            If mmtItem(i).mmtCode = target.mmtCode Then
                                Exit For
                            End If
                            idx2 += 1
                        Next
                        If idx2 = mmtItem.Length Then
                            ReDim Preserve mmtItem(mmtItem.Length)
                            ReDim Preserve tableItem(tableItem.Length)
                            tableItem(tableItem.Length - 1).type = DataType.mmt
                            tableItem(tableItem.Length - 1).index = idx2
                        Else
                            ' The slot exists, but the cleanup below may have removed its table
                            ' row. So a row is appended only when no mmt row points at idx2.
                            Dim cont As Boolean = False
                            For i = 0 To tableItem.Length - 1
                                If tableItem(i).type = DataType.mmt AndAlso tableItem(i).index = idx2 Then
                                    cont = True
                                End If
                            Next
                            If cont = False Then
                                ReDim Preserve tableItem(tableItem.Length)
                                tableItem(tableItem.Length - 1).type = DataType.mmt
                                tableItem(tableItem.Length - 1).index = idx2
                            End If
                        End If
                    Else
                        ReDim mmtItem(0)
                        ReDim Preserve tableItem(tableItem.Length)
                        tableItem(tableItem.Length - 1).type = DataType.mmt
                        tableItem(tableItem.Length - 1).index = idx2
                    End If

                    ' mmtAmount records how many pieces were considered, and goodsAmount holds the
                    ' saving as a negative amount.
                    mmtItem(idx2).goodsCode = DB.MMT_CODE
                    mmtItem(idx2).goodsName = DB.MMT_NAME
                    mmtItem(idx2).mmtCode = target.mmtCode
                    mmtItem(idx2).mmtAmount = tmpAmount.Length
                    mmtItem(idx2).goodsAmount = -totalPoint
                    mmtItem(idx2).nonDiscount = target.nonDiscount
                    mmtItem(idx2).nonPoint = target.mmtPoint
                    mmtItem(idx2).sectionPoint = target.mmtSectionPoint
                    mmtItem(idx2).taxConfig = target.taxConfig

                    '------------------------------
                    '対象の商品と統合したら、一番最後にする
                    Dim newTableItem(tableItem.Length - 1) As tableItemStructure
                    ' Rows are regrouped into a new array of the same length. Unrelated rows keep
                    ' their order from slot 0 via k, the group's goods rows fill the slots just
                    ' before the end via l, and the mmt row takes the last slot via m. Example:
                    ' with 6 rows, 2 group goods rows and 1 mmt row, k fills 0 to 2, l fills 3 and
                    ' 4, and m fills 5. The starting offsets assume exactly idx.Length goods rows
                    ' and one mmt row for this code.
                    Dim k As Integer = 0
                    Dim l As Integer = tableItem.Length - idx.Length - 1
                    Dim m As Integer = tableItem.Length - 1

                    For i = 0 To tableItem.Length - 1
                        If tableItem(i).type = DataType.goods AndAlso goodsItem(tableItem(i).index).mmtCode = target.mmtCode Then
                            newTableItem(l) = tableItem(i)
                            l += 1
                        ElseIf tableItem(i).type = DataType.mmt AndAlso mmtItem(tableItem(i).index).mmtCode = target.mmtCode Then
                            newTableItem(m) = tableItem(i)
                            m += 1
                        Else
                            newTableItem(k) = tableItem(i)
                            k += 1
                        End If
                    Next

                    tableItem = newTableItem

                    ' The caller receives the mmt row as the item to display, marked with
                    ' goodsType 2.
                    goods = mmtItem(idx2)
                    goodsType = 2
                    displayAll = True
                Else
                    err = 1
                End If
            Else
                err = 1
            End If
        End If

        ' When the group no longer qualifies, the first mmt row for this code is taken off
        ' tableItem and its slot's mmtAmount is zeroed. The mmtItem slot itself stays, so indexes
        ' held by other table rows remain valid and the slot can be reused later.
        If err = 1 Then
            '同一商品が無くなった時にMMT商品が残っている時があるため、チェックが必要
            If mmtItem IsNot Nothing AndAlso mmtItem.Length > 0 Then
                Dim bo As Boolean = False
                For i = 0 To mmtItem.Length - 1
                    If mmtItem(i).mmtCode = target.mmtCode Then
                        If tableItem IsNot Nothing AndAlso tableItem.Length > 0 Then
                            For j = 0 To tableItem.Length - 1
                                If tableItem(j).type = DataType.mmt AndAlso i = tableItem(j).index Then
                                    mmtItem(i).mmtAmount = 0

                                    If tableItem.Length = 1 Then
                                        tableItem = Nothing
                                    Else
                                        ' Copies every row except position j, closing the gap it
                                        ' leaves.
                                        Dim newTableItem(tableItem.Length - 2) As tableItemStructure
                                        For k As Integer = 0 To tableItem.Length - 1
                                            If k < j Then
                                                newTableItem(k) = tableItem(k)
                                            ElseIf k > j Then
                                                newTableItem(k - 1) = tableItem(k)
                                            End If
                                        Next
                                        tableItem = newTableItem
                                    End If

                                    displayAll = True
                                    bo = True
                                    Exit For
                                End If
                            Next
                        End If
                        If bo = True Then Exit For
                    End If
                Next
            End If
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Cycles the operation mode only in total mode 3, or in total mode 0 when nothing is being
    ''' registered, meaning an empty table and no order customer code. Otherwise only the key sounds
    ''' play. The order is 0, 1, 2, 3, 6, then back to 0; any other value of opeModeFlag is left as
    ''' is.
    ''' </summary>
    Public Sub F1_OpeMode()
        ' TickCount is masked with Integer.MaxValue so the logged value stays non-negative after
        ' the counter wraps.
        DebugForm.AddTextLine("reg0:" & (Environment.TickCount And Integer.MaxValue).ToString)

        PlayPi()

        DebugForm.AddTextLine("reg1:" & (Environment.TickCount And Integer.MaxValue).ToString)

        If beepFlag Then
            PlayWarning()

        ElseIf totalModeFlag = 3 OrElse _
            (totalModeFlag = 0 AndAlso (tableItem Is Nothing OrElse tableItem.Length = 0) AndAlso (orderCustomerCode Is Nothing OrElse orderCustomerCode.Length = 0)) Then
            'operationmod 1,2,3,6,0  削除取消、返品、通販受注、単位変更、通常

            ClearDim()

            If opeModeFlag = 0 Then
                opeModeFlag = 1
            ElseIf opeModeFlag = 1 Then
                opeModeFlag = 2
            ElseIf opeModeFlag = 2 Then
                opeModeFlag = 3
            ElseIf opeModeFlag = 3 Then
                opeModeFlag = 6
            ElseIf opeModeFlag = 6 Then
                opeModeFlag = 0
            End If

            SetButtonText()

        End If

    End Sub

    ''' <summary>
    ''' Turns the typed number into a quantity-only line: an item with no name and that quantity,
    ''' which F3_ManualInput can later complete. Total mode 1 first runs SetSubTotal and mode 3
    ''' first runs ClearALL. A new line is made only when the mode is 0 afterwards and input was
    ''' typed.
    ''' </summary>
    Public Sub F2_Amount()
        PlayPi()

        If beepFlag Then
            PlayWarning()
        Else
            Dim inputStr As String = InputTextBox.Text
            SetInputTextBox("")

            If totalModeFlag = 1 Then
                SetSubTotal()
            End If

            If totalModeFlag = 3 Then
                ClearALL()
            End If

            If totalModeFlag = 0 AndAlso Not (inputStr Is Nothing) AndAlso inputStr <> "" Then
                Dim g As goodsItemStructure

                ' A pending placeholder from an earlier press is dropped before the new one is
                ' added, so pressing F2 twice keeps only the last quantity. tableItem is compacted
                ' over the row pointing at that last goods line and then shortened by one, which
                ' assumes exactly one such row exists.
                If goodsItem IsNot Nothing AndAlso goodsItem.Length > 0 AndAlso goodsItem(goodsItem.Length - 1).goodsName Is Nothing AndAlso goodsItem(goodsItem.Length - 1).goodsQuantity <> 0 Then
                    Dim q As Integer = 0
                    For i As Integer = 0 To tableItem.Length - 1
                        If Not (tableItem(i).type = DataType.goods AndAlso tableItem(i).index = goodsItem.Length - 1) Then
                            tableItem(q) = tableItem(i)
                            q += 1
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

                g = New goodsItemStructure
                ' A failed parse leaves goodsQuantity at 0, so non-numeric input adds no line.
                Integer.TryParse(inputStr, g.goodsQuantity)
                g.taxConfig = 2
                If g.goodsQuantity <> 0 Then
                    AddGoodsItem(g)

                    DisplayOrder(g, 1, True, False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the manual entry form for an item, prefilled from any pending F2 quantity line, and
    ''' can offer to register an unreadable code as a simple product. Case mode is switched off
    ''' first, but its prior value is kept in beforeCase, which decides which price slot is stored.
    ''' </summary>
    Public Sub F3_ManualInput()
        PlayPi()

        If totalModeFlag = 3 Then
            ClearALL()
        End If

        If totalModeFlag = 1 Then
            SetSubTotal()
        End If

        Dim beforeCase As Integer = caseFlag
        If caseFlag <> 0 Then SetCase(False)

        If totalModeFlag = 0 Then
            Dim g As New goodsItemStructure

            ' Copying the placeholder carries its quantity into the form. The same test below
            ' decides whether the result overwrites the placeholder or is appended as a new line.
            If goodsItem IsNot Nothing AndAlso goodsItem.Length > 0 AndAlso goodsItem( _
                goodsItem.Length - 1).goodsName Is Nothing AndAlso goodsItem(goodsItem.Length - 1).goodsQuantity <> 0 Then
                g = goodsItem(goodsItem.Length - 1)
            End If

            Dim inputStr As String = InputTextBox.Text
            SetInputTextBox("")
            If beepFlag Then
                SetBeep(0)
            End If

            ' After a failed price lookup, the typed text is treated as the unreadable code, and
            ' it is kept only when it parses as a number above zero. Otherwise the typed text is
            ' the unit price, and a failed parse leaves the price at 0.
            If priceSearchFailer Then
                Dim nonReadValue As Double = 0
                If Double.TryParse(inputStr, nonReadValue) AndAlso nonReadValue > 0 Then
                    g.nonReadCode = inputStr
                End If
            Else
                Long.TryParse(inputStr, g.goodsPrice)
            End If
            g.taxConfig = 2
            If touchSectionCode <> 0 Then
                g.sectionCode = touchSectionCode
            End If
            ' touchSectionCode is consumed by this call and reset whether or not it was used.
            touchSectionCode = 0
            If GoodsManualInputForm.ShowForm(g, touchKey) = 0 Then
                ' A line is recorded only when the form returns 0 and the quantity is nonzero.
                If g.goodsQuantity <> 0 Then
                    If goodsItem IsNot Nothing AndAlso goodsItem.Length > 0 AndAlso goodsItem( _
                    goodsItem.Length - 1).goodsName Is Nothing AndAlso goodsItem(goodsItem.Length - 1).goodsQuantity <> 0 Then
                        goodsItem(goodsItem.Length - 1) = g
                    Else
                        AddGoodsItem(g)
                    End If

                    DisplayOrder(g, 1, True, False)
                    ' The simple-registration prompt appears only when an unreadable code was
                    ' captured. A result of 2 from the box goes on to store the item.
                    If Not (g.nonReadCode Is Nothing OrElse g.nonReadCode = "" OrElse g.nonReadCode.Length <= 0) Then
                        If MsgBoxForm.ShowBox(f, "簡易登録確認", "簡易登録しますか？" + vbNewLine + vbNewLine + _
                                              "商品名：" + g.goodsName + vbNewLine + "部門：" + g.sectionName + "(" + g.sectionCode.ToString + ")" + vbNewLine + _
                                              "単価：" + g.goodsPrice.ToString + IIf(beforeCase <> 0, vbNewLine + "ケース設定などは本登録にて行って下さい", "").ToString, _
                                              "いいえ", "はい", 0, 0) = 2 Then
                            ' In case mode, the price is passed as the fourth argument with 0 as
                            ' the third; otherwise it is passed as the third with 0 as the fourth.
                            ' The code is passed as a Double via CDbl, and the earlier
                            ' Double.TryParse check accepted it.
                            If beforeCase <> 0 Then
                                If DB.PutEasyRegGoodsInfo(-1, g.goodsName, 0, g.goodsPrice, CDbl(g.nonReadCode), g.sectionCode, 2) = 0 Then
                                End If
                            Else
                                If DB.PutEasyRegGoodsInfo(-1, g.goodsName, g.goodsPrice, 0, CDbl(g.nonReadCode), g.sectionCode, 2) = 0 Then
                                End If
                            End If

                        End If
                    End If
                End If
            End If
        End If
    End Sub

End Class
