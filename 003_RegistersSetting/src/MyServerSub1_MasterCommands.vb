Imports System.Text
Imports System.IO

Partial Module MyServerSub1

    Public Sub CMD_(ByVal cmd As String(), ByRef snd As String)

    End Sub

#Region "----クリーンアップ----"
    ''' <summary>
    ''' Answers a goods lookup. The reply starts as ResOK. When cmd(1) is "CODE" and the code in
    ''' cmd(2) is found, it appends newline-separated KEY&lt;tab&gt;value lines for code, name,
    ''' prices, caption and section. Any other mode, or a miss, leaves ResOK alone.
    ''' </summary>
    Public Sub CMD_GET_GOODSINFO(ByVal cmd As String(), ByRef snd As String)
        'cmd(0) = GETINFO
        'cmd(1) = "code"
        'cmd(2) = GoodsCode

        snd = ComCommands.ResOK
        ' The mode check is case-sensitive, so "code" in lower case takes the bare-ResOK path.
        If cmd(1) = "CODE" Then
            '商品マスタから商品検索'
            Dim record As DataRow = Nothing

            If DB.GetGoodsInfo(cmd(2), False, record) = 0 Then
                snd &= ControlChars.NewLine
                snd &= "CODE" & ControlChars.Tab & record("GoodsCode").ToString
                snd &= ControlChars.NewLine
                snd &= "NAME" & ControlChars.Tab & record("GoodsName").ToString
                snd &= ControlChars.NewLine
                ' PRICE, PRICE1 and PRICE2 all carry the same Price column, so a client reading
                ' any of the three sees one value.
                snd &= "PRICE" & ControlChars.Tab & record("Price").ToString
                snd &= ControlChars.NewLine
                snd &= "PRICE1" & ControlChars.Tab & record("Price").ToString
                snd &= ControlChars.NewLine
                snd &= "PRICE2" & ControlChars.Tab & record("Price").ToString
                snd &= ControlChars.NewLine
                snd &= "CAPTION" & ControlChars.Tab & record("Caption").ToString
                snd &= ControlChars.NewLine
                snd &= "SECTION" & ControlChars.Tab & record("Section").ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the member price file after "OK" and a tab, as compressed, Base64-encoded bytes. If
    ''' reading fails the reply is bare "OK", so a client must check for the payload field rather
    ''' than the status word.
    ''' </summary>
    Public Sub CMD_GET_NEW_MEMBERPRICE(ByVal cmd As String(), ByRef snd As String)
        snd = "OK"

        Dim bs() As Byte = Nothing
        If DB.GetMemberPriceFile(bs) = 0 Then
            ' Compression comes before Base64, the mirror of the Decompress(FromBase64String(...))
            ' order in the upload handlers below.
            Dim cs() As Byte = Compress.Compress(bs)
            Dim s As String = System.Convert.ToBase64String(cs)
            snd = "OK" & ControlChars.Tab & s
        End If
    End Sub

    ''' <summary>
    ''' Uses the same compress-and-encode download path for the register service file, with the same
    ''' bare "OK" on a failed read.
    ''' </summary>
    Public Sub CMD_GET_NEW_REGISTERSERVICE(ByVal cmd As String(), ByRef snd As String)
        snd = "OK"

        Dim bs() As Byte = Nothing
        If DB.GetRegisterServiceFile(bs) = 0 Then
            Dim cs() As Byte = Compress.Compress(bs)
            Dim s As String = System.Convert.ToBase64String(cs)
            snd = "OK" & ControlChars.Tab & s
        End If
    End Sub

    ''' <summary>
    ''' Uses the same download path for the goods sub file.
    ''' </summary>
    Public Sub CMD_GET_NEW_GOODSSUB(ByVal cmd As String(), ByRef snd As String)
        snd = "OK"

        Dim bs() As Byte = Nothing
        If DB.GetGoodsSubFile(bs) = 0 Then
            Dim cs() As Byte = Compress.Compress(bs)
            Dim s As String = System.Convert.ToBase64String(cs)
            snd = "OK" & ControlChars.Tab & s
        End If
    End Sub

    ''' <summary>
    ''' Replaces the goods master with an uploaded file. The payload is everything in rcv after the
    ''' command name and one separator; it is Base64-decoded, decompressed, written over the live
    ''' file and then loaded.
    ''' </summary>
    Public Sub CMD_PUT_NEW_GOODSMASTER(ByVal cmd As String(), ByVal rcv As String, ByRef snd As String)
        ' The reply starts as ResNG, so any path that does not reach the final check answers NG.
        snd = ComCommands.ResNG

        Dim fpath As String = DB.goodsPath(0)
        Dim ffpath As String = fpath & ".oldtemp"
        Dim ret As Integer

        ' The current file is first copied to a .oldtemp backup, so a failed write or load can put
        ' it back.
        If System.IO.File.Exists(fpath) Then
            System.IO.File.Copy(fpath, ffpath, True)
        End If
        ' Substring(cmd(0).Length + 1) skips the command name and its separator. With a
        ' 20-character name, for example, the Base64 text starts at index 21.
        ret = FileIO.WriteFile(fpath, Compress.Decompress(System.Convert.FromBase64String(rcv.Substring(cmd(0).Length + 1))), False)

        If ret = 0 Then
            ret = DB.OpenGoodsMaster(fpath)
            If ret = 0 Then
                ' DB.copy runs only after a successful load, and its result does not affect the
                ' reply. Among the upload handlers, only the goods master, goods price and cost
                ' price ones make this call.
                DB.copy(fpath)
            End If
        End If

        ' Any non-zero code from writing or loading restores the backup over the live file. When
        ' no file existed beforehand there is no backup, so the uploaded file stays in place.
        If ret <> 0 AndAlso System.IO.File.Exists(ffpath) Then
            System.IO.File.Copy(ffpath, fpath, True)
        End If

        ' The backup is deleted on both outcomes, so a call that returns normally leaves no
        ' .oldtemp behind.
        If System.IO.File.Exists(ffpath) Then
            System.IO.File.Delete(ffpath)
        End If

        ' ResOK is sent only when both the write and the load returned 0.
        If ret = 0 Then
            snd = ComCommands.ResOK
        End If
    End Sub

    ''' <summary>
    ''' Runs the same backup, write, load and rollback sequence for the goods price file, loaded
    ''' with DB.OpenGoodsPrice.
    ''' </summary>
    Public Sub CMD_PUT_NEW_GOODSPRICE(ByVal cmd As String(), ByVal rcv As String, ByRef snd As String)
        snd = ComCommands.ResNG

        Dim fpath As String = DB.goodsPricePath(0)
        Dim ffpath As String = fpath & ".oldtemp"
        Dim ret As Integer

        If System.IO.File.Exists(fpath) Then
            System.IO.File.Copy(fpath, ffpath, True)
        End If
        ret = FileIO.WriteFile(fpath, Compress.Decompress(System.Convert.FromBase64String(rcv.Substring(cmd(0).Length + 1))), False)

        If ret = 0 Then
            ret = DB.OpenGoodsPrice(fpath)
            If ret = 0 Then
                DB.copy(fpath)
            End If
        End If

        If ret <> 0 AndAlso System.IO.File.Exists(ffpath) Then
            System.IO.File.Copy(ffpath, fpath, True)
        End If

        If System.IO.File.Exists(ffpath) Then
            System.IO.File.Delete(ffpath)
        End If

        If ret = 0 Then
            snd = ComCommands.ResOK
        End If
    End Sub

    ''' <summary>
    ''' Runs the same sequence for goodsPricePath(2), loaded with DB.OpenGoodsCostPrice; num plays
    ''' the role of ret.
    ''' </summary>
    Public Sub CMD_PUT_NEW_GOODSCOSTPRICE(ByVal cmd As String(), ByVal rcv As String, ByRef snd As String)
        snd = ComCommands.ResNG

        Dim fpath As String = DB.goodsPricePath(2)
        Dim ffpath As String = (fpath & ".oldtemp")
        Dim num As Integer
        If IO.File.Exists(fpath) Then
            IO.File.Copy(fpath, ffpath, True)
        End If
        num = FileIO.WriteFile(fpath, Compress.Decompress(Convert.FromBase64String(rcv.Substring(cmd(0).Length + 1))), False)
        If (num = 0) Then
            num = DB.OpenGoodsCostPrice(fpath)
            If (num = 0) Then
                DB.copy(fpath)
            End If
        End If
        If ((Not num = 0) AndAlso IO.File.Exists(ffpath)) Then
            IO.File.Copy(ffpath, fpath, True)
        End If
        If IO.File.Exists(ffpath) Then
            IO.File.Delete(ffpath)
        End If
        If (num = 0) Then
            snd = ComCommands.ResOK
        End If
    End Sub

    ''' <summary>
    ''' Runs the same backup, write, load and rollback sequence for the campaign master, without the
    ''' DB.copy step.
    ''' </summary>
    Public Sub CMD_PUT_NEW_CAMPAIGNMASTER(ByVal cmd As String(), ByVal rcv As String, ByRef snd As String)
        snd = ComCommands.ResNG

        Dim fpath As String = DB.campaignPath(0)
        Dim ffpath As String = fpath & ".oldtemp"
        Dim ret As Integer

        If System.IO.File.Exists(fpath) Then
            System.IO.File.Copy(fpath, ffpath, True)
        End If
        ret = FileIO.WriteFile(fpath, Compress.Decompress(System.Convert.FromBase64String(rcv.Substring(cmd(0).Length + 1))), False)

        If ret = 0 Then
            ret = DB.OpenCampaignMaster(fpath)
        End If

        If ret <> 0 AndAlso System.IO.File.Exists(ffpath) Then
            System.IO.File.Copy(ffpath, fpath, True)
        End If

        If System.IO.File.Exists(ffpath) Then
            System.IO.File.Delete(ffpath)
        End If

        If ret = 0 Then
            snd = ComCommands.ResOK
        End If
    End Sub

    ''' <summary>
    ''' Runs the same upload sequence for the mmt master, loaded through DB.OpenMmtMaster.
    ''' </summary>
    Public Sub CMD_PUT_NEW_MMTMASTER(ByVal cmd As String(), ByVal rcv As String, ByRef snd As String)
        snd = ComCommands.ResNG

        Dim fpath As String = DB.mmtPath(0)
        Dim ffpath As String = fpath & ".oldtemp"
        Dim ret As Integer

        If System.IO.File.Exists(fpath) Then
            System.IO.File.Copy(fpath, ffpath, True)
        End If
        ret = FileIO.WriteFile(fpath, Compress.Decompress(System.Convert.FromBase64String(rcv.Substring(cmd(0).Length + 1))), False)

        If ret = 0 Then
            ret = DB.OpenMmtMaster(fpath)
        End If

        If ret <> 0 AndAlso System.IO.File.Exists(ffpath) Then
            System.IO.File.Copy(ffpath, fpath, True)
        End If

        If System.IO.File.Exists(ffpath) Then
            System.IO.File.Delete(ffpath)
        End If

        If ret = 0 Then
            snd = ComCommands.ResOK
        End If
    End Sub

    ''' <summary>
    ''' Runs the same upload sequence for the change-price master.
    ''' </summary>
    Public Sub CMD_PUT_NEW_CHANGEPRICEMASTER(ByVal cmd As String(), ByVal rcv As String, ByRef snd As String)
        snd = ComCommands.ResNG

        Dim fpath As String = DB.changePricePath(0)
        Dim ffpath As String = fpath & ".oldtemp"
        Dim ret As Integer

        If System.IO.File.Exists(fpath) Then
            System.IO.File.Copy(fpath, ffpath, True)
        End If
        ret = FileIO.WriteFile(fpath, Compress.Decompress(System.Convert.FromBase64String(rcv.Substring(cmd(0).Length + 1))), False)

        If ret = 0 Then
            ret = DB.OpenChangePriceMaster(fpath)
        End If

        If ret <> 0 AndAlso System.IO.File.Exists(ffpath) Then
            System.IO.File.Copy(ffpath, fpath, True)
        End If

        If System.IO.File.Exists(ffpath) Then
            System.IO.File.Delete(ffpath)
        End If

        If ret = 0 Then
            snd = ComCommands.ResOK
        End If
    End Sub

    ''' <summary>
    ''' Runs the same upload sequence for the customer master.
    ''' </summary>
    Public Sub CMD_PUT_NEW_CUSTOMERMASTER(ByVal cmd As String(), ByVal rcv As String, ByRef snd As String)
        snd = ComCommands.ResNG

        Dim fpath As String = DB.customerPath(0)
        Dim ffpath As String = fpath & ".oldtemp"
        Dim ret As Integer

        If System.IO.File.Exists(fpath) Then
            System.IO.File.Copy(fpath, ffpath, True)
        End If
        ret = FileIO.WriteFile(fpath, Compress.Decompress(System.Convert.FromBase64String(rcv.Substring(cmd(0).Length + 1))), False)

        If ret = 0 Then
            ret = DB.OpenCustomerMaster(fpath)
        End If

        If ret <> 0 AndAlso System.IO.File.Exists(ffpath) Then
            System.IO.File.Copy(ffpath, fpath, True)
        End If

        If System.IO.File.Exists(ffpath) Then
            System.IO.File.Delete(ffpath)
        End If

        If ret = 0 Then
            snd = ComCommands.ResOK
        End If
    End Sub

    ''' <summary>
    ''' Runs the same upload sequence for the supplier master.
    ''' </summary>
    Public Sub CMD_PUT_NEW_SUPPLIERMASTER(ByVal cmd As String(), ByVal rcv As String, ByRef snd As String)
        snd = ComCommands.ResNG

        Dim fpath As String = DB.supplierPath(0)
        Dim ffpath As String = fpath & ".oldtemp"
        Dim ret As Integer

        If System.IO.File.Exists(fpath) Then
            System.IO.File.Copy(fpath, ffpath, True)
        End If
        ret = FileIO.WriteFile(fpath, Compress.Decompress(System.Convert.FromBase64String(rcv.Substring(cmd(0).Length + 1))), False)

        If ret = 0 Then
            ret = DB.OpenSupplierMaster(fpath)
        End If

        If ret <> 0 AndAlso System.IO.File.Exists(ffpath) Then
            System.IO.File.Copy(ffpath, fpath, True)
        End If

        If System.IO.File.Exists(ffpath) Then
            System.IO.File.Delete(ffpath)
        End If

        If ret = 0 Then
            snd = ComCommands.ResOK
        End If
    End Sub

    ''' <summary>
    ''' Runs the same upload sequence for the touch-panel file, loaded through DB.OpenTouchMaster.
    ''' </summary>
    Public Sub CMD_PUT_NEW_TOUCHPANEL(ByVal cmd As String(), ByVal rcv As String, ByRef snd As String)

        snd = ComCommands.ResNG

        Dim fpath As String = DB.touchPath(0)
        Dim ffpath As String = fpath & ".oldtemp"
        Dim ret As Integer

        If System.IO.File.Exists(fpath) Then
            System.IO.File.Copy(fpath, ffpath, True)
        End If
        ret = FileIO.WriteFile(fpath, Compress.Decompress(System.Convert.FromBase64String(rcv.Substring(cmd(0).Length + 1))), False)

        If ret = 0 Then
            ret = DB.OpenTouchMaster(fpath)
        End If

        If ret <> 0 AndAlso System.IO.File.Exists(ffpath) Then
            System.IO.File.Copy(ffpath, fpath, True)
        End If

        If System.IO.File.Exists(ffpath) Then
            System.IO.File.Delete(ffpath)
        End If

        If ret = 0 Then
            snd = ComCommands.ResOK
        End If
    End Sub

    ''' <summary>
    ''' Runs the same sequence, writing to masterPath(0) and loading it through
    ''' DB.OpenSectionUserTaxMaster.
    ''' </summary>
    Public Sub CMD_PUT_NEW_SECTIONUSERTAX(ByVal cmd As String(), ByVal rcv As String, ByRef snd As String)
        snd = ComCommands.ResNG

        Dim fpath As String = DB.masterPath(0)
        Dim ffpath As String = fpath & ".oldtemp"
        Dim ret As Integer

        If System.IO.File.Exists(fpath) Then
            System.IO.File.Copy(fpath, ffpath, True)
        End If
        ret = FileIO.WriteFile(fpath, Compress.Decompress(System.Convert.FromBase64String(rcv.Substring(cmd(0).Length + 1))), False)

        If ret = 0 Then
            ret = DB.OpenSectionUserTaxMaster(fpath)
        End If

        If ret <> 0 AndAlso System.IO.File.Exists(ffpath) Then
            System.IO.File.Copy(ffpath, fpath, True)
        End If

        If System.IO.File.Exists(ffpath) Then
            System.IO.File.Delete(ffpath)
        End If

        If ret = 0 Then
            snd = ComCommands.ResOK
        End If
    End Sub

    ''' <summary>
    ''' Runs the same sequence for memberPath(4), loaded as the member price master; it is the
    ''' upload counterpart of CMD_GET_NEW_MEMBERPRICE.
    ''' </summary>
    Public Sub CMD_PUT_NEW_MEMBERPRICE(ByVal cmd As String(), ByVal rcv As String, ByRef snd As String)
        snd = ComCommands.ResNG

        Dim fpath As String = DB.memberPath(4)
        Dim ffpath As String = fpath & ".oldtemp"
        Dim ret As Integer

        If System.IO.File.Exists(fpath) Then
            System.IO.File.Copy(fpath, ffpath, True)
        End If
        ret = FileIO.WriteFile(fpath, Compress.Decompress(System.Convert.FromBase64String(rcv.Substring(cmd(0).Length + 1))), False)

        If ret = 0 Then
            ret = DB.OpenMemberPriceMaster(fpath)
        End If

        If ret <> 0 AndAlso System.IO.File.Exists(ffpath) Then
            System.IO.File.Copy(ffpath, fpath, True)
        End If

        If System.IO.File.Exists(ffpath) Then
            System.IO.File.Delete(ffpath)
        End If

        If ret = 0 Then
            snd = ComCommands.ResOK
        End If
    End Sub

    ''' <summary>
    ''' Runs the same sequence for the register service file; it is the upload counterpart of
    ''' CMD_GET_NEW_REGISTERSERVICE.
    ''' </summary>
    Public Sub CMD_PUT_NEW_REGISTERSERVICE(ByVal cmd As String(), ByVal rcv As String, ByRef snd As String)
        snd = ComCommands.ResNG

        Dim fpath As String = DB.registerServicePath(0)
        Dim ffpath As String = fpath & ".oldtemp"
        Dim ret As Integer

        If System.IO.File.Exists(fpath) Then
            System.IO.File.Copy(fpath, ffpath, True)
        End If
        ret = FileIO.WriteFile(fpath, Compress.Decompress(System.Convert.FromBase64String(rcv.Substring(cmd(0).Length + 1))), False)

        If ret = 0 Then
            ret = DB.OpenRegisterServiceMaster(fpath)
        End If

        If ret <> 0 AndAlso System.IO.File.Exists(ffpath) Then
            System.IO.File.Copy(ffpath, fpath, True)
        End If

        If System.IO.File.Exists(ffpath) Then
            System.IO.File.Delete(ffpath)
        End If

        If ret = 0 Then
            snd = ComCommands.ResOK
        End If
    End Sub

    ''' <summary>
    ''' Runs the same sequence for goodsPath(4); it is the upload counterpart of
    ''' CMD_GET_NEW_GOODSSUB.
    ''' </summary>
    Public Sub CMD_PUT_NEW_GOODSSUB(ByVal cmd As String(), ByVal rcv As String, ByRef snd As String)
        snd = ComCommands.ResNG

        Dim fpath As String = DB.goodsPath(4)
        Dim ffpath As String = fpath & ".oldtemp"
        Dim ret As Integer

        If System.IO.File.Exists(fpath) Then
            System.IO.File.Copy(fpath, ffpath, True)
        End If
        ret = FileIO.WriteFile(fpath, Compress.Decompress(System.Convert.FromBase64String(rcv.Substring(cmd(0).Length + 1))), False)

        If ret = 0 Then
            ret = DB.OpenGoodsSubMaster(fpath)
        End If

        If ret <> 0 AndAlso System.IO.File.Exists(ffpath) Then
            System.IO.File.Copy(ffpath, fpath, True)
        End If

        If System.IO.File.Exists(ffpath) Then
            System.IO.File.Delete(ffpath)
        End If

        If ret = 0 Then
            snd = ComCommands.ResOK
        End If
    End Sub

    ''' <summary>
    ''' Handles the tana upload like the others, except that the command carries an extra field,
    ''' cmd(1), before the payload. DB.SetTana receives that field instead of the file path.
    ''' </summary>
    Public Sub CMD_PUT_NEW_TANAMASTER(ByVal cmd As String(), ByVal rcv As String, ByRef snd As String)
        snd = ComCommands.ResNG

        Dim fpath As String = DB.tanaPath(0)
        Dim ffpath As String = fpath & ".oldtemp"
        Dim ret As Integer

        If System.IO.File.Exists(fpath) Then
            System.IO.File.Copy(fpath, ffpath, True)
        End If
        ' The offset skips two fields and their separators. With a 10-character command name and a
        ' cmd(1) of "3", the Base64 text starts at 10 + 1 + 1 + 1 = 13.
        ret = FileIO.WriteFile(fpath, Compress.Decompress(System.Convert.FromBase64String(rcv.Substring(cmd(0).Length + 1 + cmd(1).Length + 1))), False)

        If ret = 0 Then
            ' A non-zero result from SetTana triggers the same rollback as a failed file load.
            ret = DB.SetTana(cmd(1))
        End If

        If ret <> 0 AndAlso System.IO.File.Exists(ffpath) Then
            System.IO.File.Copy(ffpath, fpath, True)
        End If

        If System.IO.File.Exists(ffpath) Then
            System.IO.File.Delete(ffpath)
        End If

        If ret = 0 Then
            snd = ComCommands.ResOK
        End If
    End Sub

#End Region

End Module
