Imports System.IO

''' <summary>
''' Turns each tab-separated text request from a connected client into a reply string, choosing a
''' handler by the first field and by the exact field count. Most commands go to MyServerSub1 or
''' MyServerSub2, while version queries, master-file downloads, edit locks and receipt-slip uploads
''' are handled inline against DB, Compress and FileIO. Master downloads reply with "OK", a tab and
''' the Base64 text of the compressed file bytes. The two receipt-slip upload commands share one
''' Shared flag and lock across every instance. Each upload backs up its target file first and puts
''' it back when any step fails, using RestoreOldTemp when an exception is thrown.
''' </summary>
Public Class MyServer
    Inherits Server

    ''' <summary>
    ''' Only forwards the socket client and key to the base Server; this class keeps no
    ''' per-connection state of its own.
    ''' </summary>
    Public Sub New(ByRef client As System.Net.Sockets.TcpClient, ByVal key As String)
        MyBase.New(client, key)
    End Sub

    ''' <summary>
    ''' Overrides the base handler: rcv is one whole request and the reply is returned by assigning
    ''' snd. The branches are tested top to bottom and the first match wins, so a command name is
    ''' only recognised with the field counts listed here; the same name with another count falls
    ''' through. When no branch matches, snd is not assigned here and keeps whatever value the
    ''' caller passed in.
    ''' </summary>
    Protected Overrides Sub RcvCommand(ByVal rcv As String, ByRef snd As String)
        Dim cmds() As String
        ' Splitting on tab means no field can contain a tab; an empty request still yields one
        ' empty field, so reading cmds(0) below is always in range.
        cmds = rcv.Split(vbTab)
        ' Only the command name is logged, never the arguments or any payload.
        DebugForm.AddTextLine("MyServer1:" & cmds(0))

        ' A matching first word is not enough: "GET_NOW" followed by a tab splits into two fields
        ' and matches no branch.
        If (cmds.Length = 1 AndAlso cmds(0) = "GET_NOW") Then 'GET_NOWコマンド処理
            ' MyServerSub1 and MyServerSub2 handlers write their reply into snd themselves; the
            ' branch only checks the name and the field count.
            MyServerSub1.CMD_GET_NOW(cmds, snd)

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "REOPEN_TIMECARD") Then 'REOPEN_TIMECARDコマンド処理
            MyServerSub1.CMD_REOPEN_TIMECARD(cmds, snd)

        ElseIf (cmds.Length = 3 AndAlso cmds(0) = "PUT_GET_USERTIME") Then 'PUT_GET_USERTIMEコマンド処理
            MyServerSub1.CMD_PUT_GET_USERTIME(cmds, snd)

        ElseIf (cmds.Length = 3 AndAlso cmds(0) = "DELETE_GET_USERTIME") Then 'DELETE_GET_USERTIMEコマンド処理
            MyServerSub1.CMD_DELETE_GET_USERTIME(cmds, snd)

        ElseIf (cmds.Length = 3 AndAlso cmds(0) = "GET_USERTIME") Then 'GET_USERTIMEコマンド処理
            MyServerSub1.CMD_GET_USERTIME(cmds, snd)

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "GET_NOWUSER") Then 'GET_NOWUSERコマンド処理
            MyServerSub1.CMD_GET_NOWUSER(cmds, snd)

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "GET_USERINFO") Then 'GET_USERINFOコマンド処理
            MyServerSub1.CMD_GET_USERINFO(cmds, snd)

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "GET_USERLIST") Then 'GET_USERLISTコマンド処理
            MyServerSub1.CMD_GET_USERLIST(cmds, snd)

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_OUTRANGE_USERLIST") Then 'GET_OUTRANGE_USERLISTコマンド処理
            MyServerSub1.CMD_GET_OUTRANGE_USERLIST(cmds, snd)

        ElseIf (cmds.Length >= 2 AndAlso cmds(0) = "GET_MEMBERINFO_BY_MEMBERCODE") Then 'GET_MEMBERINFO_BY_MEMBERCODEコマンド処理
            ' Unlike most branches this accepts two or more fields, so extra trailing fields are
            ' handed to the handler instead of being rejected.
            MyServerSub1.CMD_GET_MEMBERINFO_BY_MEMBERCODE(cmds, snd)

        ElseIf (cmds.Length = 4 AndAlso cmds(0) = "GET_MEMBERINFOLAST_BY_MEMBERCODE") Then 'GET_MEMBERINFOLAST_BY_MEMBERCODEコマンド処理
            ' Names are compared whole, so the GET_MEMBERINFO_BY_MEMBERCODE branch above never
            ' captures this command; exactly four fields are required.
            MyServerSub1.CMD_GET_MEMBERINFOLAST_BY_MEMBERCODE(cmds, snd)

        ElseIf (cmds.Length = 4 AndAlso cmds(0) = "GET_MEMBER_SALESDATA") Then 'GET_MEMBER_SALESDATAコマンド処理
            MyServerSub1.CMD_GET_MEMBER_SALESDATA(cmds, snd)

        ElseIf (cmds.Length = 19 AndAlso cmds(0) = "PUT_MEMBERINFO_DETAIL") Then 'PUT_MEMBERINFO_DETAILコマンド処理
            ' Exactly nineteen fields are required; a request with one field missing or added gets
            ' no reply assigned.
            MyServerSub1.CMD_PUT_MEMBERINFO_DETAIL(cmds, snd)

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "GET_MEMBERINFO_DETAIL_BY_MEMBERCODE") Then 'GET_MEMBERINFO_DETAIL_BY_MEMBERCODEコマンド処理
            MyServerSub1.CMD_GET_MEMBERINFO_DETAIL_BY_MEMBERCODE(cmds, snd)

        ElseIf (cmds.Length = 3 AndAlso cmds(0) = "GET_OLD_MEMBERINFO_DETAIL_BY_MEMBERCODE") Then 'GET_OLD_MEMBERINFO_DETAIL_BY_MEMBERCODEコマンド処理
            MyServerSub1.CMD_GET_OLD_MEMBERINFO_DETAIL_BY_MEMBERCODE(cmds, snd)

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "GET_MEMBERINFO_BY_PHONENUMBER") Then 'GET_MEMBERINFO_BY_PHONENUMBERコマンド処理
            MyServerSub1.CMD_GET_MEMBERINFO_BY_PHONENUMBER(cmds, snd)

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "GET_MEMBERINFO_BY_MEMBERNAME") Then 'GET_MEMBERINFO_BY_MEMBERNAMEコマンド処理
            MyServerSub1.CMD_GET_MEMBERINFO_BY_MEMBERNAME(cmds, snd)

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "GET_MEMBERPOINT") Then 'GET_MEMBERPOINTコマンド処理
            MyServerSub1.CMD_GET_MEMBERPOINT(cmds, snd)

        ElseIf (cmds.Length = 6 AndAlso cmds(0) = "EDIT_MEMBERPOINT") Then 'EDIT_MEMBERPOINTコマンド処理
            MyServerSub1.CMD_EDIT_MEMBERPOINT(cmds, snd)

        ElseIf (cmds.Length = 3 AndAlso cmds(0) = "PUT_DISENABLED_CLEAR_POINT") Then 'PUT_DISENABLED_CLEAR_POINTコマンド処理
            MyServerSub1.CMD_PUT_DISENABLED_CLEAR_POINT(cmds, snd)

        ElseIf (cmds.Length = 3 AndAlso cmds(0) = "GET_MAILBYACCEPTNUMBER") Then 'GET_MAILBYACCEPTNUMBERコマンド処理
            MyServerSub1.CMD_GET_MAILBYACCEPTNUMBER(cmds, snd)

        ElseIf (cmds.Length = 3 AndAlso cmds(0) = "PUT_MAILMEMBERACCEPTNUMBER") Then 'PUT_MAILMEMBERACCEPTNUMBERコマンド処理
            MyServerSub1.CMD_PUT_MAILMEMBERACCEPTNUMBER(cmds, snd)

        ElseIf (cmds.Length = 4 AndAlso cmds(0) = "GET_OUTSLIP_TOTAL") Then 'GET_OUTSLIP_TOTALコマンド処理
            MyServerSub1.CMD_GET_OUTSLIP_TOTAL(cmds, snd)

        ElseIf (cmds.Length = 5 AndAlso cmds(0) = "PUT_OUTSLIP_INPUT") Then 'PUT_OUTSLIP_INPUTコマンド処理
            MyServerSub1.CMD_PUT_OUTSLIP_INPUT(cmds, snd)

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "GET_MASTER_VERSION") Then 'GET_MASTER_VERSION
            '------------------------------------------------------------------
            'マスタバージョン取得コマンド
            '------------------------------------------------------------------
            Dim master As Integer
            Dim version As Double
            snd = "-1"
            master = 0
            ' Integer.TryParse sets master to 0 when cmds(1) is not an integer, so a bad argument
            ' queries master 0 instead of failing.
            Integer.TryParse(cmds(1).ToString, master)
            version = 0.0
            'DB
            Call DB.GetVersion(master, version)
            ' The reply is always the text of version, replacing the "-1" set above, because Call
            ' discards GetVersion's return value. Double.ToString follows the current culture, so
            ' 1.5 is sent as "1.5" or "1,5" depending on the server's locale.
            snd = version.ToString

        ElseIf (cmds.Length = 3 AndAlso cmds(0) = "PUT_MASTER_VERSION") Then 'PUT_MASTER_VERSION
            '------------------------------------------------------------------
            'マスタバージョン設定コマンド
            '------------------------------------------------------------------
            Dim ret As Integer
            Dim master As Integer
            Dim version As Double
            snd = "NG"
            master = 0
            Integer.TryParse(cmds(1).ToString, master)
            version = 0.0
            ' A version that fails to parse becomes 0.0 and is still stored; parsing follows the
            ' current culture, matching how GET_MASTER_VERSION formats its reply.
            Double.TryParse(cmds(2).ToString, version)
            ' Master numbers of 0 or below, including any cmds(1) that failed to parse, get "NG"
            ' without a DB call. Example: "PUT_MASTER_VERSION\t2\t1.5" calls PutVersion(2, 1.5)
            ' and replies "OK" only if it returns 0.
            If master > 0 Then
                'DB接続
                ret = DB.PutVersion(master, version)
                ' Only a zero return counts as success; any other code leaves the "NG".
                If ret = 0 Then
                    snd = "OK"
                End If
            End If

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_GOODSMASTER_VERSION") Then 'GET_GOODSMASTER_VERSION
            '------------------------------------------------------------------
            '商品マスタバージョン取得コマンド
            '------------------------------------------------------------------
            Dim version As Double
            snd = "-1"
            'DB
            version = 0.0
            ' Same as GET_MASTER_VERSION with the master number fixed to 1, so the client sends no
            ' argument.
            Call DB.GetVersion(1, version)
            snd = version.ToString

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "PUT_GOODSMASTER_VERSION") Then 'PUT_GOODSMASTER_VERSION
            '------------------------------------------------------------------
            '商品マスタバージョン設定コマンド
            '------------------------------------------------------------------
            Dim ret As Integer
            snd = "NG"
            ' CDbl, unlike the TryParse used for PUT_MASTER_VERSION, throws for non-numeric text,
            ' so cmds(1) must be a number. There is no master check because the number is fixed to
            ' 1.
            ret = DB.PutVersion(1, CDbl(cmds(1)))
            If ret = 0 Then
                snd = "OK"
            End If

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_CAMPAIGNMASTER_VERSION") Then 'GET_CAMPAIGNMASTER_VERSION
            '------------------------------------------------------------------
            'キャンペーンマスタバージョン取得コマンド
            '------------------------------------------------------------------
            Dim version As Double
            snd = "-1"
            'DB
            version = 0.0
            ' Same query with the master number fixed to 2.
            Call DB.GetVersion(2, version)
            snd = version.ToString

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_MMTMASTER_VERSION") Then 'GET_MMTMASTER_VERSION
            '------------------------------------------------------------------
            '按分マスタバージョン取得コマンド
            '------------------------------------------------------------------
            Dim version As Double
            snd = "-1"
            'DB
            version = 0.0
            ' Same query with the master number fixed to 3.
            Call DB.GetVersion(3, version)
            snd = version.ToString

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_NEW_GOODSMASTER") Then 'GET_NEW_GOODSMASTER
            '------------------------------------------------------------------
            '新商品マスタコマンド処理
            '------------------------------------------------------------------
            Dim ret As Integer
            Dim file As Byte()
            Dim data1 As Byte()
            Dim data2 As String
            ' snd starts as plain "OK" and keeps that value when the DB read fails, so the client
            ' tells success apart by whether a second tab-separated field is present.
            snd = "OK"
            file = Nothing
            ret = DB.GetGoodsFile(file)
            If ret = 0 Then
                ' The bytes are compressed and then Base64-encoded, so the payload contains no tab
                ' and stays one field; a successful reply "OK\t<base64>" splits into exactly two
                ' fields on the client.
                data1 = Compress.Compress(file)
                data2 = Convert.ToBase64String(data1)
                snd = "OK" & vbTab & data2
            End If

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_NEW_GOODSPRICE") Then 'GET_NEW_GOODSPRICE
            '------------------------------------------------------------------
            '新商品価格マスタコマンド処理
            '------------------------------------------------------------------
            Dim ret As Integer
            Dim file As Byte()
            Dim data1 As Byte()
            Dim data2 As String
            snd = "OK"
            file = Nothing
            ret = DB.GetGoodsPriceFile(file)
            If ret = 0 Then
                ' Same download pattern as GET_NEW_GOODSMASTER using the price file; a failed read
                ' still replies a bare "OK".
                data1 = Compress.Compress(file)
                data2 = Convert.ToBase64String(data1)
                snd = "OK" & vbTab & data2
            End If

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_NEW_GOODSCOSTPRICE") Then 'GET_NEW_GOODSCOSTPRICE
            '------------------------------------------------------------------
            '新商品原単価コマンド処理
            '------------------------------------------------------------------
            Dim ret As Integer
            Dim file As Byte()
            Dim data1 As Byte()
            Dim data2 As String
            snd = "OK"
            file = Nothing
            ' Only a zero return from GetGoodsCostPriceFile adds the payload; any other code
            ' leaves the bare "OK".
            ret = DB.GetGoodsCostPriceFile(file)
            If ret = 0 Then
                data1 = Compress.Compress(file)
                data2 = Convert.ToBase64String(data1)
                snd = "OK" & vbTab & data2
            End If

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_NEW_CAMPAIGNMASTER") Then 'GET_NEW_CAMPAIGNMASTER
            '------------------------------------------------------------------
            '新キャンペーンマスタコマンド処理
            '------------------------------------------------------------------
            Dim ret As Integer
            Dim file As Byte()
            Dim data1 As Byte()
            Dim data2 As String
            snd = "OK"
            file = Nothing
            ' Same pattern for the campaign file: the payload is added only when GetCampaignFile
            ' returns 0.
            ret = DB.GetCampaignFile(file)
            If ret = 0 Then
                data1 = Compress.Compress(file)
                data2 = Convert.ToBase64String(data1)
                snd = "OK" & vbTab & data2
            End If

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_NEW_MMTMASTER") Then 'GET_NEW_MMTMASTER
            '------------------------------------------------------------------
            '新按分マスタコマンド処理
            '------------------------------------------------------------------
            Dim ret As Integer
            Dim file As Byte()
            Dim data1 As Byte()
            Dim data2 As String
            snd = "OK"
            file = Nothing
            ' Same pattern for the file from GetMmtFile.
            ret = DB.GetMmtFile(file)
            If ret = 0 Then
                data1 = Compress.Compress(file)
                data2 = Convert.ToBase64String(data1)
                snd = "OK" & vbTab & data2
            End If

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_NEW_CHANGEPRICEMASTER") Then 'GET_NEW_CHANGEPRICEMASTER
            '------------------------------------------------------------------
            '変更価格マスタコマンド処理
            '------------------------------------------------------------------
            Dim ret As Integer
            Dim file As Byte()
            Dim data1 As Byte()
            Dim data2 As String
            snd = "OK"
            file = Nothing
            ' Same pattern for the file from GetChangePriceFile.
            ret = DB.GetChangePriceFile(file)
            If ret = 0 Then
                data1 = Compress.Compress(file)
                data2 = Convert.ToBase64String(data1)
                snd = "OK" & vbTab & data2
            End If

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_NEW_CUSTOMERMASTER") Then 'GET_NEW_CUSTOMERMASTER
            '------------------------------------------------------------------
            '得意先マスタコマンド処理
            '------------------------------------------------------------------
            Dim ret As Integer
            Dim file As Byte()
            Dim data1 As Byte()
            Dim data2 As String
            snd = "OK"
            file = Nothing
            ' Same pattern for the customer file from GetCustomerFile.
            ret = DB.GetCustomerFile(file)
            If ret = 0 Then
                data1 = Compress.Compress(file)
                data2 = Convert.ToBase64String(data1)
                snd = "OK" & vbTab & data2
            End If

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_NEW_SUPPLIERMASTER") Then 'GET_NEW_SUPPLIERMASTER
            '------------------------------------------------------------------
            '仕入先マスタコマンド処理
            '------------------------------------------------------------------
            Dim ret As Integer
            Dim file As Byte()
            Dim data1 As Byte()
            Dim data2 As String
            snd = "OK"
            file = Nothing
            ' Same pattern for the supplier file from GetSupplierFile.
            ret = DB.GetSupplierFile(file)
            If ret = 0 Then
                data1 = Compress.Compress(file)
                data2 = Convert.ToBase64String(data1)
                snd = "OK" & vbTab & data2
            End If

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_NEW_TOUCHPANEL") Then 'GET_NEW_TOUCHPANEL
            '------------------------------------------------------------------
            'タッチパネルコマンド処理
            '------------------------------------------------------------------
            Dim ret As Integer
            Dim file As Byte()
            Dim data1 As Byte()
            Dim data2 As String
            snd = "OK"
            file = Nothing
            ' Same pattern for the file from GetTouchFile.
            ret = DB.GetTouchFile(file)
            If ret = 0 Then
                data1 = Compress.Compress(file)
                data2 = Convert.ToBase64String(data1)
                snd = "OK" & vbTab & data2
            End If

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_NEW_SECTIONUSERTAX") Then 'GET_NEW_SECTIONUSERTAX
            '------------------------------------------------------------------
            '部門使用税率コマンド処理
            '------------------------------------------------------------------
            Dim ret As Integer
            Dim file As Byte()
            Dim data1 As Byte()
            Dim data2 As String
            snd = "OK"
            file = Nothing
            ' Same pattern for the file from GetSectionUserTaxFile, the last of the inline
            ' download branches.
            ret = DB.GetSectionUserTaxFile(file)
            If ret = 0 Then
                data1 = Compress.Compress(file)
                data2 = Convert.ToBase64String(data1)
                snd = "OK" & vbTab & data2
            End If

        ElseIf cmds.Length = 1 AndAlso cmds(0) = "GET_NEW_MEMBERPRICE" Then 'GET_NEW_MEMBERPRICE
            'ユーザー価格情報マスタコマンド処理
            MyServerSub1.CMD_GET_NEW_MEMBERPRICE(cmds, snd)

        ElseIf cmds.Length = 1 AndAlso cmds(0) = "GET_NEW_REGISTERSERVICE" Then 'GET_NEW_REGISTERSERVICE
            '登録サービスコマンド処理
            MyServerSub1.CMD_GET_NEW_REGISTERSERVICE(cmds, snd)

        ElseIf cmds.Length = 1 AndAlso cmds(0) = "GET_NEW_GOODSSUB" Then 'GET_NEW_GOODSSUB
            '商品内訳マスタコマンド処理
            MyServerSub1.CMD_GET_NEW_GOODSSUB(cmds, snd)

        ElseIf (cmds.Length > 1 AndAlso cmds(0) = "PUT_NEW_GOODSMASTER") Then 'PUT_NEW_GOODSMASTER
            '------------------------------------------------------------------
            '商品マスタコマンド処理
            '------------------------------------------------------------------
            MyServerSub1.CMD_PUT_NEW_GOODSMASTER(cmds, rcv, snd)

        ElseIf (cmds.Length > 1 AndAlso cmds(0) = "PUT_NEW_GOODSPRICE") Then 'PUT_NEW_GOODSPRICE
            '------------------------------------------------------------------
            '商品価格マスタコマンド処理
            '------------------------------------------------------------------
            MyServerSub1.CMD_PUT_NEW_GOODSPRICE(cmds, rcv, snd)

        ElseIf (cmds.Length > 1 AndAlso cmds(0) = "PUT_NEW_GOODSCOSTPRICE") Then 'PUT_NEW_GOODSCOSTPRICE
            '------------------------------------------------------------------
            '商品原単価コマンド処理
            '------------------------------------------------------------------
            MyServerSub1.CMD_PUT_NEW_GOODSCOSTPRICE(cmds, rcv, snd)

        ElseIf (cmds.Length > 1 AndAlso cmds(0) = "PUT_NEW_CAMPAIGNMASTER") Then 'PUT_NEW_CAMPAIGNMASTER
            '------------------------------------------------------------------
            'キャンペーンマスタコマンド処理
            '------------------------------------------------------------------
            MyServerSub1.CMD_PUT_NEW_CAMPAIGNMASTER(cmds, rcv, snd)

        ElseIf (cmds.Length > 1 AndAlso cmds(0) = "PUT_NEW_MMTMASTER") Then 'PUT_NEW_MMTMASTER
            '------------------------------------------------------------------
            '按分マスタコマンド処理
            '------------------------------------------------------------------
            MyServerSub1.CMD_PUT_NEW_MMTMASTER(cmds, rcv, snd)

        ElseIf (cmds.Length > 1 AndAlso cmds(0) = "PUT_NEW_CHANGEPRICEMASTER") Then 'PUT_NEW_CHANGEPRICEMASTER
            '------------------------------------------------------------------
            '変更価格マスタコマンド処理
            '------------------------------------------------------------------
            MyServerSub1.CMD_PUT_NEW_CHANGEPRICEMASTER(cmds, rcv, snd)

        ElseIf (cmds.Length > 1 AndAlso cmds(0) = "PUT_NEW_CUSTOMERMASTER") Then 'PUT_NEW_CUSTOMERMASTER
            '------------------------------------------------------------------
            '得意先マスタコマンド処理
            '------------------------------------------------------------------
            MyServerSub1.CMD_PUT_NEW_CUSTOMERMASTER(cmds, rcv, snd)

        ElseIf (cmds.Length > 1 AndAlso cmds(0) = "PUT_NEW_SUPPLIERMASTER") Then 'PUT_NEW_SUPPLIERMASTER
            '------------------------------------------------------------------
            '仕入先マスタコマンド処理
            '------------------------------------------------------------------
            MyServerSub1.CMD_PUT_NEW_SUPPLIERMASTER(cmds, rcv, snd)

        ElseIf (cmds.Length > 1 AndAlso cmds(0) = "PUT_NEW_TOUCHPANEL") Then 'PUT_NEW_TOUCHPANEL
            '------------------------------------------------------------------
            'タッチパネルコマンド処理
            '------------------------------------------------------------------
            MyServerSub1.CMD_PUT_NEW_TOUCHPANEL(cmds, rcv, snd)

        ElseIf (cmds.Length > 1 AndAlso cmds(0) = "PUT_NEW_SECTIONUSERTAX") Then 'PUT_NEW_SECTIONUSERTAX
            '------------------------------------------------------------------
            '部門使用税率コマンド処理
            '------------------------------------------------------------------
            MyServerSub1.CMD_PUT_NEW_SECTIONUSERTAX(cmds, rcv, snd)

        ElseIf cmds.Length > 1 AndAlso cmds(0) = "PUT_NEW_MEMBERPRICE" Then 'PUT_NEW_MEMBERPRICE
            'ユーザー価格情報マスタコマンド処理
            MyServerSub1.CMD_PUT_NEW_MEMBERPRICE(cmds, rcv, snd)

        ElseIf cmds.Length > 1 AndAlso cmds(0) = "PUT_NEW_REGISTERSERVICE" Then 'PUT_NEW_REGISTERSERVICE
            '登録サービスコマンド処理
            MyServerSub1.CMD_PUT_NEW_REGISTERSERVICE(cmds, rcv, snd)

        ElseIf cmds.Length > 1 AndAlso cmds(0) = "PUT_NEW_GOODSSUB" Then 'PUT_NEW_GOODSSUB
            '商品内訳マスタコマンド処理
            MyServerSub1.CMD_PUT_NEW_GOODSSUB(cmds, rcv, snd)

        ElseIf (cmds.Length = 3 AndAlso cmds(0) = "PUT_NEW_TANAMASTER") Then 'PUT_NEW_TANAMASTER
            '------------------------------------------------------------------
            '棚マスタコマンド処理
            '------------------------------------------------------------------
            MyServerSub1.CMD_PUT_NEW_TANAMASTER(cmds, rcv, snd)

        ElseIf (cmds.Length = 5 AndAlso cmds(0) = "SET_EDITON_STORECODEREGCODE") Then 'SET_EDITON_STORECODEREGCODE
            '------------------------------------------------------------------
            '編集開始コマンド処理
            '------------------------------------------------------------------
            Dim lockStoreCode As Integer
            Dim lockRegCode As Integer
            lockStoreCode = 0
            ' Both lock codes start at 0 and are passed to SetEditOnStoreCodeRegCode together with
            ' four converted fields. CInt and CDbl throw on non-numeric text, and the second field
            ' is read as a Double. Example: "SET_EDITON_STORECODEREGCODE\t1\t2.5\t3\t4" passes 1,
            ' 2.5, 3 and 4.
            lockRegCode = 0
            'DB
            If DB.SetEditOnStoreCodeRegCode(CInt(cmds(1)), CDbl(cmds(2)), CInt(cmds(3)), CInt(cmds(4)), lockStoreCode, lockRegCode) = 0 Then
                ' Success uses ComCommands.ResOK, followed by the two lock codes as they stand
                ' after the DB call.
                snd = ComCommands.ResOK & vbTab & lockStoreCode & vbTab & lockRegCode
            Else
                ' The refusal still carries both lock codes as tab-separated fields, so the client
                ' can read them even when the lock is not granted.
                snd = "NG" & vbTab & lockStoreCode & vbTab & lockRegCode
            End If

        ElseIf (cmds.Length = 4 AndAlso cmds(0) = "SET_EDITOFF_STORECODEREGCODE") Then 'SET_EDITOFF_STORECODEREGCODE
            '------------------------------------------------------------------
            '編集終了コマンド処理
            '------------------------------------------------------------------
            'DB
            If DB.SetEditOffStoreCodeRegCode(CInt(cmds(1)), CInt(cmds(2)), CInt(cmds(3))) = 0 Then
                ' The three fields are converted with CInt before the call; a zero return from
                ' SetEditOffStoreCodeRegCode gives ComCommands.ResOK.
                snd = ComCommands.ResOK
            Else
                ' Any nonzero DB result gives the literal "NG" with no further fields.
                snd = "NG"
            End If

        ElseIf (cmds.Length = 3 AndAlso cmds(0) = "GET_CHECKEDRECEIPTMASTER_DAY") Then 'GET_CHECKEDRECEIPTMASTER_DAY
            '------------------------------------------------------------------
            '検品済領収書伝票マスタ取得コマンド(日別)
            '------------------------------------------------------------------
            snd = "-1"
            'DB
            Call DB.GetCheckedReceiptSlipDay(cmds(1), cmds(2), snd)

        ElseIf (cmds.Length = 4 AndAlso cmds(0) = "PUT_CHECKEDRECEIPTMASTER") Then 'PUT_CHECKEDRECEIPTMASTER
            '------------------------------------------------------------------
            '検品済領収書伝票マスタ設定コマンド
            '------------------------------------------------------------------
            Dim ret As Integer
            Dim dir As String
            Dim temp As String
            ' The reply stays ComCommands.ResNG unless every step below succeeds, and also when
            ' the upload is skipped because another one is running.
            snd = ComCommands.ResNG

            ' The flag is read before the lock is taken, so a request arriving while an upload
            ' runs gets ResNG at once instead of waiting. A request that reads 0 just before
            ' another sets it waits on the SyncLock and then runs. Both flag and lock are Shared,
            ' so this covers every client connection and also the unchecked upload.
            If receiveReceiptFlag = 0 Then
                SyncLock syncReceiveReceipt
                    ' Set inside the lock so later requests see an upload in progress and skip
                    ' straight to ResNG.
                    receiveReceiptFlag = 1
                    Try
                        '納品書伝票マスタファイルの存在するディレクトリ（一時保管場所）
                        dir = My.Computer.FileSystem.CombinePath(DB.appPath, DB.receiptPath(1))
                        '検品済領収書伝票マスタファイル（スイッチ制御ファイル）
                        temp = My.Computer.FileSystem.CombinePath(DB.appPath, DB.receiptPath(3))
                        '検品済領収書伝票マスタバックアップ名
                        Dim tempold = temp & ".oldtemp"
                        'ファイルが存在する場合バックアップを行う
                        If File.Exists(temp) Then
                            ' The current control file is copied to a ".oldtemp" backup before
                            ' anything is written, so a failed write or DB step can put the
                            ' previous contents back. If no file exists yet, there is nothing to
                            ' restore.
                            File.Copy(temp, tempold, True)
                        End If
                        'プロトコル展開データ取得
                        ret = FileIO.WriteFile(dir, Compress.Decompress(Convert.FromBase64String(rcv.Substring(cmds(0).Length + 1 + cmds(1).Length + 1 + cmds(2).Length + 1))), False)
                        ' The payload above is cut from rcv after the first three fields and their
                        ' tabs instead of being read from cmds(3). For
                        ' "PUT_CHECKEDRECEIPTMASTER\t12\t3\tABC" the offset is 24+1+2+1+1+1 = 30,
                        ' which starts at "ABC". It is Base64-decoded and decompressed before
                        ' FileIO.WriteFile writes it, and a zero return means the write succeeded.
                        If ret = 0 Then
                            '検品済領収書伝票マスタの設定
                            ret = DB.AddCheckedReceiptSlip(CInt(cmds(1)), CInt(cmds(2)))
                            ' The slip is added to the DB only after the file write succeeded;
                            ' cmds(1) and cmds(2) go through CInt, so non-numeric values throw
                            ' into the Catch below.
                            If ret = 0 Then
                                ' DB.copy receives the control-file path only when both the write
                                ' and the DB add returned 0.
                                DB.copy(temp)
                            Else
                                ' The log records the DB return code and both numeric fields so
                                ' the failing slip can be found.
                                MyLog.WriteLog("MyServer:PUT_CHECKEDRECEIPTMASTER:NG:DB.Add," & ret & "," & cmds(1) & "," & cmds(2), MyLog.LogType.Add)
                            End If
                        Else
                            ' A write failure skips the DB step entirely and is logged with
                            ' WriteFile's return code.
                            MyLog.WriteLog("MyServer:PUT_CHECKEDRECEIPTMASTER:NG:WriteFile," & ret & "," & cmds(1) & "," & cmds(2), MyLog.LogType.Add)
                        End If
                        ' Any nonzero ret from either step copies the backup over the control
                        ' file; on success the new file stays.
                        If ret <> 0 AndAlso System.IO.File.Exists(tempold) Then
                            '失敗した場合元のデータに復元する処理
                            System.IO.File.Copy(tempold, temp, True)
                        End If
                        'バックアップファイルが存在する場合削除する
                        If System.IO.File.Exists(tempold) Then
                            ' The backup is removed on both success and failure, so no ".oldtemp"
                            ' file is left behind for the next upload.
                            System.IO.File.Delete(tempold)
                        End If
                        If ret = 0 Then
                            '検品済領収書伝票設定完了
                            snd = ComCommands.ResOK
                        End If
                    Catch ex As Exception
                        ' Exceptions from the Base64 decode, decompression, CInt or the file calls
                        ' end here, and the reply stays ResNG.
                        MyLog.WriteLog("MyServer:PUT_CHECKEDRECEIPTMASTER:NG:Exception," & ex.Message & "," & cmds(1) & "," & cmds(2), MyLog.LogType.Add)
                        ' temp is still Nothing when the exception came before it was assigned,
                        ' which is why RestoreOldTemp checks it. Otherwise the backup is copied
                        ' back and deleted.
                        RestoreOldTemp(temp, "PUT_CHECKEDRECEIPTMASTER")
                    Finally
                        ' Clearing the flag in Finally, even after an exception, keeps later
                        ' uploads from being refused; it runs while the lock is still held.
                        receiveReceiptFlag = 0
                    End Try
                End SyncLock
            End If

        ElseIf (cmds.Length = 3 AndAlso cmds(0) = "GET_UNCHECKEDRECEIPTMASTER_RECEIPTSLIPCODE") Then 'GET_UNCHECKEDRECEIPTMASTER_RECEIPTSLIPCODE
            '------------------------------------------------------------------
            '未検品領収書伝票マスタ取得コマンド(伝票単位)
            '------------------------------------------------------------------
            snd = "-1"
            'DB
            Call DB.GetUnCheckedReceiptSlipReceiptSlipCode(cmds(1), cmds(2), snd)

        ElseIf (cmds.Length = 4 AndAlso cmds(0) = "PUT_UNCHECKEDRECEIPTMASTER") Then 'PUT_UNCHECKEDRECEIPTMASTER
            '------------------------------------------------------------------
            '未検品領収書伝票マスタ設定コマンド
            '------------------------------------------------------------------
            Dim ret As Integer
            Dim dir As String
            Dim temp As String
            ' Follows PUT_CHECKEDRECEIPTMASTER step for step, but targets the file from
            ' DB.receiptPath(4) and registers the slip with AddUncheckedReceiptSlip.
            snd = ComCommands.ResNG

            ' Uses the same Shared flag and lock as the checked upload, so the two uploads never
            ' run at the same time; one arriving while the flag is set gets ResNG.
            If receiveReceiptFlag = 0 Then
                SyncLock syncReceiveReceipt
                    receiveReceiptFlag = 1
                    Try
                        '納品書伝票マスタファイルの存在するディレクトリ（一時保管場所）
                        dir = My.Computer.FileSystem.CombinePath(DB.appPath, DB.receiptPath(1))
                        '未検品領収書伝票マスタファイル（スイッチ制御ファイル）
                        temp = My.Computer.FileSystem.CombinePath(DB.appPath, DB.receiptPath(4))
                        '未検品領収書伝票マスタバックアップ名
                        Dim tempold = temp & ".oldtemp"
                        'ファイルが存在する場合バックアップを行う
                        If File.Exists(temp) Then
                            ' Backup taken before the write so any later failure can restore the
                            ' previous unchecked control file.
                            File.Copy(temp, tempold, True)
                        End If
                        'プロトコル展開データ取得
                        ret = FileIO.WriteFile(dir, Compress.Decompress(Convert.FromBase64String(rcv.Substring(cmds(0).Length + 1 + cmds(1).Length + 1 + cmds(2).Length + 1))), False)
                        ' The payload is cut from rcv at the same offset as in the checked upload:
                        ' the first three fields plus three tabs.
                        If ret = 0 Then
                            '未検品領収書伝票マスタの設定
                            ret = DB.AddUncheckedReceiptSlip(CInt(cmds(1)), CInt(cmds(2)))
                            If ret = 0 Then
                                ' DB.copy runs only after both the write and
                                ' AddUncheckedReceiptSlip returned 0.
                                DB.copy(temp)
                            Else
                                MyLog.WriteLog("MyServer:PUT_UNCHECKEDRECEIPTMASTER:NG:DB.Add," & ret & "," & cmds(1) & "," & cmds(2), MyLog.LogType.Add)
                            End If
                        Else
                            MyLog.WriteLog("MyServer:PUT_UNCHECKEDRECEIPTMASTER:NG:WriteFile," & ret & "," & cmds(1) & "," & cmds(2), MyLog.LogType.Add)
                        End If
                        ' A nonzero ret from either step restores the backup; the backup is
                        ' deleted below in both outcomes.
                        If ret <> 0 AndAlso System.IO.File.Exists(tempold) Then
                            '失敗した場合元のデータに復元する処理
                            System.IO.File.Copy(tempold, temp, True)
                        End If
                        'バックアップファイルが存在する場合削除する
                        If System.IO.File.Exists(tempold) Then
                            System.IO.File.Delete(tempold)
                        End If
                        If ret = 0 Then
                            '未検品領収書伝票設定完了
                            snd = ComCommands.ResOK
                        End If
                    Catch ex As Exception
                        ' The reply stays ResNG; the log line carries the exception message and
                        ' both numeric fields.
                        MyLog.WriteLog("MyServer:PUT_UNCHECKEDRECEIPTMASTER:NG:Exception," & ex.Message & "," & cmds(1) & "," & cmds(2), MyLog.LogType.Add)
                        ' Same restore as the checked upload; a failure of the restore itself is
                        ' logged under this command's name.
                        RestoreOldTemp(temp, "PUT_UNCHECKEDRECEIPTMASTER")
                    Finally
                        ' Runs after the Catch as well, so the shared flag returns to 0 however
                        ' the upload ended.
                        receiveReceiptFlag = 0
                    End Try
                End SyncLock
            End If

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_TABLESTATE") Then
            'GET_TABLESTATEコマンド処理
            MyServerSub2.CMD_GET_TABLESTATE(cmds, snd)

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_TABLEINFO_ALL") Then
            'GET_TABLEINFO_ALLコマンド処理
            MyServerSub2.CMD_GET_TABLEINFO_ALL(cmds, snd)

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "GET_TABLEINFO") Then
            'GET_TABLEINFOコマンド処理
            MyServerSub2.CMD_GET_TABLEINFO(cmds, snd)

        ElseIf (cmds.Length = 3 AndAlso cmds(0) = "PUT_TABLESTATE") Then
            'PUT_TABLESTATEコマンド処理
            MyServerSub2.CMD_PUT_TABLESTATE(cmds, snd)

        ElseIf (cmds.Length = 4 AndAlso cmds(0) = "MOVE_TABLE") Then
            'MOVE_TABLEコマンド処理
            MyServerSub2.CMD_MOVE_TABLE(cmds, snd)

        ElseIf (cmds.Length = 3 AndAlso cmds(0) = "GET_ORDERSLIP") Then
            'GET_ORDERSLIPコマンド処理
            MyServerSub2.CMD_GET_ORDERSLIP(cmds, snd)

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "PUT_ORDERSLIP_PRINTON") Then
            'PUT_ORDERSLIP_PRINTONコマンド処理
            MyServerSub2.CMD_PUT_ORDERSLIP_PRINTON(cmds, snd)

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_ORDERGOODSSTOCK") Then
            'GET_ORDERGOODSSTOCKコマンド処理
            MyServerSub2.CMD_GET_ORDERGOODSSTOCK(cmds, snd)

        ElseIf (cmds.Length > 1 AndAlso cmds(0) = "PUT_ORDERGOODSSTOCK") Then
            'PUT_ORDERGOODSSTOCKコマンド処理
            MyServerSub2.CMD_PUT_ORDERGOODSSTOCK(cmds, snd)

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "DELETE_ORDERGOODSSTOCK") Then
            'DELETE_ORDERGOODSSTOCKコマンド処理
            MyServerSub2.CMD_DELETE_ORDERGOODSSTOCK(cmds, snd)

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_PRICENUMBER") Then
            'GET_PRICENUMBERコマンド処理
            MyServerSub2.CMD_GET_PRICENUMBER(cmds, snd)

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "GET_MENU") Then
            'GET_MENUコマンド処理
            MyServerSub2.CMD_GET_MENU(cmds, snd)

        ElseIf (cmds.Length = 3 AndAlso cmds(0) = "GET_ORDERGOODSINFO") Then
            'GET_ORDERGOODSINFOコマンド処理
            Call MyServerSub2.CMD_GET_ORDERGOODSINFO1(cmds, snd)

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "GET_ORDERGOODSINFO") Then
            'GET_ORDERGOODSINFOコマンド処理
            Call MyServerSub2.CMD_GET_ORDERGOODSINFO2(cmds, snd)

        ElseIf (cmds.Length >= 8 AndAlso cmds(0) = "PUT_ORDERCUSTOMERINFO") Then
            'PUT_ORDERCUSTOMERINFOコマンド処理
            Call MyServerSub2.CMD_PUT_ORDERCUSTOMERINFO(cmds, snd)

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "GET_ORDERCUSTOMERINFO") Then
            'GET_ORDERCUSTOMERINFOコマンド処理
            MyServerSub2.CMD_GET_ORDERCUSTOMERINFO(cmds, snd)

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "GET_ORDERSLIPCODE") Then
            'GET_ORDERSLIPCODEコマンド処理
            Call MyServerSub2.CMD_GET_ORDERSLIPCODE(cmds, snd)

        ElseIf (cmds.Length > 2 AndAlso cmds(0) = "PUT_ORDER") Then
            'PUT_ORDERコマンド処理
            Call MyServerSub2.CMD_PUT_ORDER(cmds, snd)

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "GET_ORDER") Then
            'GET_ORDERコマンド処理
            MyServerSub2.CMD_GET_ORDER(cmds, snd)

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "GET_USEDTABLE") Then
            'GET_USEDTABLEコマンド処理
            Call MyServerSub2.CMD_GET_USEDTABLE(cmds, snd)

        ElseIf (cmds.Length = 2 AndAlso cmds(0) = "SEND_IMAGE") Then
            'SEND_IMAGEコマンド処理
            MyServerSub2.CMD_SEND_IMAGE(cmds, rcv, snd)

        ElseIf (cmds.Length = 1 AndAlso cmds(0) = "EXIT") Then
            '------------------------------------------------------------------
            'クライアント終了コマンド処理
            '------------------------------------------------------------------
            snd = "OK"
        End If
    End Sub

    ''' <summary>
    ''' Puts the receipt master back from its .oldtemp copy after a failed PUT command, and logs a
    ''' failed restore under that command's name.
    ''' </summary>
    Private Shared Sub RestoreOldTemp(ByVal temp As String, ByVal command As String)
        ' Errors during the restore are caught and logged, not rethrown, because this runs inside
        ' the upload's Catch, where the reply is already ResNG.
        Try
            ' With temp Nothing or no backup present, nothing is copied and nothing is logged.
            If temp IsNot Nothing AndAlso System.IO.File.Exists(temp & ".oldtemp") Then
                '失敗した場合元のデータに復元する処理
                System.IO.File.Copy(temp & ".oldtemp", temp, True)
                ' The backup is deleted right after the copy, so the upload branch's own cleanup
                ' is not needed on this path.
                System.IO.File.Delete(temp & ".oldtemp")
            End If
        Catch ex As Exception
            ' Only restore failures reach this log; the original exception was already logged by
            ' the caller.
            MyLog.WriteLog("MyServer:" & command & ":NG:Restore," & ex.Message, MyLog.LogType.Add)
        End Try
    End Sub

    ''' <summary>
    ''' Lock object shared by every MyServer instance; declared without a type, it holds an Object
    ''' and serves only as the SyncLock target for both receipt uploads.
    ''' </summary>
    Private Shared syncReceiveReceipt = New Object
    ''' <summary>
    ''' 0 means no receipt upload is running and 1 means one is; it is written only while
    ''' syncReceiveReceipt is held but is read before the lock is taken.
    ''' </summary>
    Private Shared receiveReceiptFlag As Integer = 0 '0:未実行 1:実行

End Class
