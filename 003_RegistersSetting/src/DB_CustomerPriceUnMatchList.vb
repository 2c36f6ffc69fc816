Partial Public Class DB

    ''' <summary>
    ''' 得意先単価の相違リストを作成する。Lists this store's customer prices whose goods are gone
    ''' from the goods master, or whose tax setting (0 非, 1 外, 2 内) differs from the goods' own,
    ''' in customer and goods order. The lines follow the printed lists: title at 0, date at 1,
    ''' column header at 3 and rows from 4. writeText is left as it is on an error.
    ''' </summary>
    Public Shared Sub PutCustomerPriceUnMatchList(ByRef writeText() As String)
        SyncLock syncObject
            If objFlg = 0 AndAlso _customerPriceDataSet IsNot Nothing AndAlso _goodsDataSet IsNot Nothing Then
                Try
                    Dim taxName() As String = {"非", "外", "内"}
                    Dim lines As New List(Of String)
                    lines.Add("[得意先単価 相違リスト]")
                    lines.Add("[" & Now.ToString("yyyy/MM/dd HH:mm") & "]")
                    lines.Add(Nothing)
                    lines.Add("得意先コード|商品コード|   商  品  名                 |得単税区分|商品税区分|  バラ価格 | ケース価格")
                    For Each dr As DataRow In _customerPriceDataSet.Tables("CustomerPriceMaster").Select("StoreCode='" & Config.GetStoreNo() & "'", "CustomerCode ASC, GoodsCode ASC")
                        ' A null customer tax setting counts as 1, as GetCustomerPriceRow reads it.
                        Dim customerTax As Integer = CInt(IIf(dr("TaxConfig") Is DBNull.Value, 1, dr("TaxConfig")))
                        Dim goods() As DataRow = _goodsDataSet.Tables("GoodsMaster").Select("GoodsCode='" & dr("GoodsCode").ToString & "'")
                        Dim goodsName As String = "(商品なし)"
                        Dim goodsTax As Integer = -1
                        If goods.Length > 0 Then
                            goodsName = goods(0)("GoodsName").ToString
                            If goods(0)("TaxConfig") IsNot DBNull.Value Then
                                goodsTax = CInt(goods(0)("TaxConfig"))
                            End If
                        End If
                        If goods.Length = 0 OrElse customerTax <> goodsTax Then
                            lines.Add(dr("CustomerCode").ToString.PadLeft(12) & "|" & dr("GoodsCode").ToString.PadLeft(10) & "|" & MyString.PadRight(goodsName, 30) & "|" & _
                                      MyString.PadLeft(If(customerTax >= 0 AndAlso customerTax <= 2, taxName(customerTax), ""), 10) & "|" & _
                                      MyString.PadLeft(If(goodsTax >= 0 AndAlso goodsTax <= 2, taxName(goodsTax), ""), 10) & "|" & _
                                      ("\" & CDbl(IIf(dr("Price") Is DBNull.Value, 0, dr("Price"))).ToString("#,0")).PadLeft(11) & "|" & _
                                      ("\" & CDbl(IIf(dr("CasePrice") Is DBNull.Value, 0, dr("CasePrice"))).ToString("#,0")).PadLeft(11))
                        End If
                    Next
                    writeText = lines.ToArray()
                Catch ex As Exception
                    MyLog.WriteLog(14365 & ":" & ex.Message, MyLog.LogType.Err)
                End Try
            End If
        End SyncLock
    End Sub

End Class
