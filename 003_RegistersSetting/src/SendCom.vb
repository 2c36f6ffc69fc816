' Keeps the register's local master database files in step with a server and sends receipt-check
' data, all over a ClientCom connection held in one Shared field. Open creates that connection and
' Close ends it. Each Get...Master method asks the server for a version number for its master kind
' and compares it with the version stored locally. A newer server copy is downloaded, decompressed
' and installed. A newer local copy is compressed and uploaded. Installs overwrite the live file
' only after copying it to a ".oldtemp" backup, which is restored if writing or opening fails and
' is then deleted. An exception inside a sync method closes and drops the shared client, so every
' later sync call returns failure until Open runs again.
Option Strict Off
Option Explicit On

Imports Utility


''' <summary>
''' All members are Shared, so the connection state below is one per process and is seen by every
''' caller of these methods.
''' </summary>
Public Class SendCom
    ''' <summary>
    ''' The connection that Open sets, Close clears, and every Get...Master method uses. Nothing
    ''' means not connected, and each sync method then returns 1 without sending anything.
    ''' </summary>
    Private Shared client As ClientCom = Nothing

    ''' <summary>
    ''' 通信開始
    ''' </summary>
    ''' <param name="ip"></param>
    ''' <param name="port"></param>
    ''' <param name="key"></param>
    ''' <param name="id"></param>
    ''' <param name="pw"></param>
    ''' <returns></returns>
    Public Shared Function Open(ByVal ip As String, Optional ByVal port As Integer = 11012, Optional ByVal key As String = "YOUR_COM_PASSWORD", Optional ByVal id As String = "99", Optional ByVal pw As String = "99") As Integer

        ' Starts as failure, so both an exception and a client that builds but does not report
        ' IsOpen return 1.
        Dim result As Integer = 1   '失敗

        Try

            ' The id and pw arguments are already strings. Calling ToString on them only passes
            ' the same text through, and it throws if a caller passes Nothing explicitly.
            client = New ClientCom(ip, port, key, id.ToString(), pw.ToString(), 3000)
            ' Success needs both a constructed object and IsOpen. A client that builds but is not
            ' open stays in the field and still returns 1. The sync methods then skip it because
            ' they also test IsOpen.
            If Not client Is Nothing AndAlso client.IsOpen Then result = 0  '成功

        Catch

            ' If the constructor threw, client was never reassigned and still holds whatever an
            ' earlier Open stored. In that case this is the earlier connection being closed.
            If Not client Is Nothing AndAlso client.IsOpen Then client.ComExit(0)

            ' Clearing the field makes the sync methods see "not connected" until the next
            ' successful Open.
            client = Nothing

        End Try


        Return result

    End Function

    ''' <summary>
    ''' 通信終了
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function Close() As Integer

        ' Returns 1 when there is no open connection to close, including when Close is called
        ' twice in a row.
        Dim result As Integer = 1   '失敗

        Try

            ' ComExit runs only on a client that reports IsOpen. A client that never opened is
            ' just dropped by the Finally below.
            If Not client Is Nothing AndAlso client.IsOpen Then

                ' ソケット通信切断
                client.ComExit(0)

                ' Success is reported only when an open connection was actually shut down here.
                result = 0  '成功

            End If


        Finally

            ' Runs even if ComExit throws. The field is cleared in every case, and because there
            ' is no Catch, the exception still reaches the caller.
            client = Nothing

        End Try


        ' Either 0 after an orderly shutdown, or 1 when nothing was open.
        Return result

    End Function


    ''' <summary>
    ''' レジ点検マスタ送信
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="regiCode"></param>
    ''' <param name="connectIp"></param>
    ''' <param name="connectPort"></param>
    ''' <returns></returns>
    Public Shared Function PutCheckedReceiptMaster(ByVal storeCode As Integer, ByVal regiCode As Integer, Optional connectIp As String = Nothing, Optional connectPort As Integer = 0) As Integer

        ' Failure by default. It may later hold the non-zero code returned by
        ' DB.MakeCheckedReceiptSlipFile if neither upload path reaches its final success
        ' assignment.
        Dim result As Integer = 1   '失敗
        ' The local reference used for every exchange in this method. It points either to a
        ' private connection opened here or to the shared client.
        Dim client2 As ClientCom = Nothing

        Try

            ' A non-Nothing connectIp means a separate, short-lived connection with fixed
            ' credentials. Without it, the shared connection from Open is borrowed.
            If connectIp IsNot Nothing Then
                ' This connection belongs to this call alone. The Finally block closes it, so the
                ' shared client is never touched on this path.
                client2 = New ClientCom(connectIp, connectPort, "YOUR_COM_PASSWORD", "99", "99", 3000)
            Else
                ' Borrows the shared connection without taking ownership. It is left open for
                ' later calls unless an exception occurs.
                client2 = client
            End If

            ' A missing or closed connection skips every exchange and returns the initial 1.
            If Not client2 Is Nothing AndAlso client2.IsOpen Then

                ' 送信コマンド生成
                Dim sendString = "GET_CHECKEDRECEIPTMASTER_DAY" & vbTab & storeCode & vbTab & regiCode

                ' Reset before each request. A call that leaves it unset then fails the
                ' Nothing/length test that follows.
                Dim response As String = Nothing

                ' 売上マスタ取得
                client2.GetResponse(sendString, response, 60000)

                ' 返信文字列が存在する場合
                If Not response Is Nothing AndAlso response.Length > 0 Then

                    ' Builds a local receipt database from the server's day data. Only a return of
                    ' 0 moves on to reading the file back and uploading it.
                    result = DB.MakeCheckedReceiptSlipFile(storeCode, regiCode, response)

                    If result = 0 Then

                        ' The upload sends whatever is at receiptPath(2). That path must be where
                        ' the builder call above wrote its output.
                        Dim minFileName = DB.receiptPath(2) '売上マスタDBファイル名

                        ' マスタDBファイルを読み込む
                        Dim datas As Byte() = FileIO.ReadFile(minFileName, False)

                        ' マスタDBファイルを圧縮
                        Dim compressDatas = Compress.Compress(datas)

                        ' マスタDBファイルをBase64文字列に変換する
                        Dim putDatas = Convert.ToBase64String(compressDatas)

                        ' 送信コマンド生成
                        sendString = "PUT_CHECKEDRECEIPTMASTER" & vbTab & storeCode & vbTab & regiCode & vbTab & putDatas

                        ' The payload is the compressed file encoded as Base64. The Base64
                        ' alphabet contains no tab character, so the payload cannot break the
                        ' tab-separated fields of the command.
                        response = Nothing
                        ' The third argument here is 180000, compared with 60000 for the first
                        ' request in this method.
                        client2.GetResponse(sendString, response, 180000)

                        If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                            result = 1

                        Else

                            result = 1

                        End If

                    End If

                    ' 仮処理
                    If result <> 0 Then

                        ' 送信コマンド生成
                        sendString = "GET_UNCHECKEDRECEIPTMASTER_RECEIPTSLIPCODE" & vbTab & storeCode & vbTab & regiCode

                        ' The unchecked-receipt exchange is attempted whenever result is not 0 at
                        ' this point. That covers a non-zero return from the builder call above as
                        ' well as the value left after the upload step. It reuses the same
                        ' connection and the same response variable.
                        response = Nothing

                        ' 売上マスタ取得
                        client2.GetResponse(sendString, response, 10000)

                        ' 返信文字列が存在する場合
                        If Not response Is Nothing AndAlso response.Length > 0 Then

                            ' 売上マスタDBファイル作成
                            If DB.MakeUnCheckedReceiptSlipFile(storeCode, regiCode, response) = 0 Then

                                ' The file is again taken from receiptPath(2), the same path as
                                ' the checked step above. Whatever MakeUnCheckedReceiptSlipFile
                                ' produced there is what gets uploaded.
                                Dim minFileName = DB.receiptPath(2) '売上マスタDBファイル名

                                ' マスタDBファイルを読み込む
                                Dim datas As Byte() = FileIO.ReadFile(minFileName, False)

                                ' マスタDBファイルを圧縮
                                Dim compressData = Compress.Compress(datas)

                                ' マスタDBファイルをBase64文字列に変換する
                                Dim putDatas = Convert.ToBase64String(compressData)

                                ' 送信コマンド生成
                                sendString = "PUT_UNCHECKEDRECEIPTMASTER" & vbTab & storeCode & vbTab & regiCode & vbTab & putDatas

                                ' Cleared so that a stale reply from the earlier request cannot be
                                ' mistaken for the answer to this upload.
                                response = Nothing

                                ' 売上マスタ登録
                                client2.GetResponse(sendString, response, 180000)

                                ' Only an exact ResOK reply turns the result into 0. Any other
                                ' reply keeps the earlier non-zero value.
                                If response IsNot Nothing AndAlso response.Length > 0 AndAlso response = ComCommands.ResOK Then

                                    result = 0

                                End If

                            End If

                        End If

                    End If

                End If


            End If


        Catch

            ' Closes whichever connection was in use, including the shared one when connectIp was
            ' Nothing. Only the local reference is cleared. The Shared client field keeps whatever
            ' it held.
            If Not client2 Is Nothing AndAlso client2.IsOpen Then client2.ComExit(0)

            ' Clearing client2 here makes the Finally block skip its own close, so ComExit is not
            ' called twice on this path.
            client2 = Nothing

        Finally

            ' Closes only a connection this call created itself. The borrowed shared client stays
            ' open for later calls.
            If connectIp IsNot Nothing AndAlso client2 IsNot Nothing Then

                If client2.IsOpen Then client2.ComExit(0)

            End If


        End Try

        ' 0 only when one of the two upload paths reached its success assignment. Otherwise it is
        ' 1 or the builder's non-zero code.
        Return result


    End Function

    ''' <summary>
    ''' 商品マスタ取得
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="regiCode"></param>
    ''' <returns></returns>
    Public Shared Function GetGoodsMaster(Optional ByVal storeCode As Integer = 0, Optional ByVal regiCode As Integer = 0, Optional ByVal ip As String = "192.168.16.100", Optional ByVal port As Integer = 11012, Optional ByVal key As String = "YOUR_COMM_KEY", Optional ByVal id As String = "97", Optional ByVal pw As String = "97") As Integer

        ' Failure unless the version exchange below returns a usable reply.
        Dim result As Integer = 1   '失敗

        Try

            ' Requires a prior successful Open. Without one, nothing is sent and 1 is returned.
            If Not client Is Nothing AndAlso client.IsOpen Then

                ' マスタ種別
                Dim masterId As Integer = 1 '商品マスタ

                ' マスタ更新日時＆バージョン取得
                Dim sendString = "GET_MASTER_VERSION" & vbTab & masterId.ToString()

                ' The version query is sent as the command and the master kind, tab-separated.
                ' Kind 1 covers the goods, price and cost-price files handled together below.
                Dim response As String = Nothing

                ' マスタ更新日時＆バージョン取得
                client.GetResponse(sendString, response, 60000)

                ' 返信文字列が存在する場合
                If Not response Is Nothing AndAlso response.Length > 0 Then

                    ' 受信したサーバーデータ更新日時＆バージョン
                    Dim serverVersion As Double = 0.0
                    ' The whole reply must parse as a Double under the current culture. A reply
                    ' such as an error text parses to nothing, and neither download nor upload
                    ' happens.
                    If Double.TryParse(response, serverVersion) Then

                        ' ローカルデータ更新日時＆バージョン取得
                        Dim localVersion As Double = 0.0
                        ' Reads the version last stored for kind 1. The condition below treats a
                        ' value of 0 or less as "never fetched".
                        DB.GetVersion(masterId, localVersion)

                        ' Worked cases: local 0 and server 5 downloads; local 5 and server 7
                        ' downloads; local 7 and server 5 uploads; equal values do neither. The
                        ' first clause implies local < server, so in effect the download runs
                        ' exactly when local < server.
                        If (localVersion <= 0.0 AndAlso serverVersion > 0.0) OrElse localVersion < serverVersion Then
                            ' ローカルデータ取得状況が取得なし（新品の場合「0」）、かつ、
                            ' サーバーデータ状況が取得できていたら、または、
                            ' サーバーデータ状況の方が新しければ、マスタを取得する

                            ' 商品マスタ返信フラグ
                            Dim readResult As Integer = -1

                            ' 商品マスタ取得コマンド
                            sendString = "GET_NEW_GOODSMASTER"

                            ' readResult was set to -1 above. If the goods reply is too short, the
                            ' price and cost-price stages that require readResult = 0 are skipped,
                            ' although their requests are still sent.
                            response = Nothing


                            ' The goods master reply carries a three-character prefix followed by
                            ' Base64 data. It is stripped by Substring(3) below.
                            client.GetResponse(sendString, response, 180000)

                            ' 返信文字列が存在する場合
                            If Not response Is Nothing AndAlso response.Length > 2 Then

                                ' マスタDBファイル名
                                Dim fileName As String = DB.goodsPath(0)
                                ' The backup sits next to the live file with ".oldtemp" appended.
                                ' Every master in this class uses the same naming.
                                Dim backupFile As String = fileName & ".oldtemp"  ' 前回ファイル名

                                ' The overwrite flag replaces a ".oldtemp" left behind by an
                                ' earlier run that stopped between backup and cleanup.
                                If System.IO.File.Exists(fileName) Then

                                    ' 前回データをコピー
                                    System.IO.File.Copy(fileName, backupFile, True)

                                End If

                                ' 返信文字列からコマンド部分を除き、Base64文字列をバイト配列に変換する
                                Dim datas As Byte() = Convert.FromBase64String(response.Substring(3))

                                ' マスタDBファイルを書き込む
                                readResult = FileIO.WriteFile(fileName, Compress.Decompress(datas), False)

                                ' The write goes straight over the live file, which is why the
                                ' backup above must exist first. The code treats 0 as success.
                                If readResult = 0 Then

                                    ' マスタDBファイルを開く
                                    readResult = DB.OpenGoodsMaster(fileName)

                                    ' DB.copy is reached only after the file both wrote and
                                    ' opened. A file that fails to open is never copied onward.
                                    If readResult = 0 Then

                                        ' イニシャルマスタDBファイルにコピーする
                                        DB.copy(fileName)

                                    End If

                                End If

                                ' A non-zero result from either the write or the open restores the
                                ' previous file, when one existed, so the old master remains on
                                ' disk.
                                If readResult <> 0 Then

                                    ' 前回データが存在する場合、戻す
                                    If System.IO.File.Exists(backupFile) Then

                                        ' If no backup exists, because this is the first download,
                                        ' a failed file stays on disk as written, and the stored
                                        ' version is not advanced.
                                        System.IO.File.Copy(backupFile, fileName, True)

                                    End If

                                End If

                                ' The backup is removed after both success and restore. If
                                ' FromBase64String or Decompress threw above, control jumps to the
                                ' Catch and the ".oldtemp" file remains until the next run
                                ' overwrites it.
                                If System.IO.File.Exists(backupFile) Then

                                    ' 前回ファイルが存在したら削除する
                                    System.IO.File.Delete(backupFile)

                                End If

                            End If

                            ' 価格マスタ取得コマンド
                            sendString = "GET_NEW_GOODSPRICE"

                            ' The price request is sent even when the goods stage failed. Its
                            ' reply is then ignored because the next test requires readResult = 0.
                            response = Nothing
                            ' Uses the same prefix-plus-Base64 reply format as the goods master.
                            client.GetResponse(sendString, response, 180000)

                            ' 返信文字列が存在する場合
                            If readResult = 0 AndAlso Not response Is Nothing AndAlso response.Length > 2 Then

                                ' マスタDBファイル名
                                Dim fileName As String = DB.goodsPricePath(0) '......0：価格
                                ' Index 0 of goodsPricePath is the price file. The cost-price file
                                ' below uses index 2.
                                Dim backupFile As String = fileName & ".oldtemp"  ' 前回ファイル名

                                ' Same backup, write, open, restore, delete sequence as the goods
                                ' file. Success here is required before the cost-price stage is
                                ' installed.
                                If System.IO.File.Exists(fileName) Then

                                    ' 前回データをコピー
                                    System.IO.File.Copy(fileName, backupFile, True)

                                End If

                                ' 返信文字列からコマンド部分を除き、Base64文字列をバイト配列に変換する
                                Dim datas As Byte() = Convert.FromBase64String(response.Substring(3))

                                ' マスタDBファイルを書き込む
                                readResult = FileIO.WriteFile(fileName, Compress.Decompress(datas), False)

                                ' readResult is reassigned here, so from this point it reflects
                                ' the price file, not the goods file.
                                If readResult = 0 Then

                                    ' マスタDBファイルを開く
                                    readResult = DB.OpenGoodsPrice(fileName)

                                    ' As with the goods file, DB.copy runs only for a price file
                                    ' that opened.
                                    If readResult = 0 Then

                                        ' イニシャルマスタDBファイルにコピーする
                                        DB.copy(fileName)

                                    End If

                                End If


                                ' Restores only the price file. A goods file installed in the
                                ' previous stage is kept, even if this stage fails.
                                If readResult <> 0 Then

                                    ' 前回データが存在する場合、戻す
                                    If System.IO.File.Exists(backupFile) Then

                                        ' The restore overwrites the failed price file with its
                                        ' backup copy.
                                        System.IO.File.Copy(backupFile, fileName, True)

                                    End If

                                End If

                                ' Removed on both outcomes. A new run makes a fresh backup.
                                If System.IO.File.Exists(backupFile) Then

                                    ' 前回ファイルが存在したら削除する
                                    System.IO.File.Delete(backupFile)

                                End If

                            End If


                            ' 原価価格マスタ取得コマンド
                            sendString = "GET_NEW_GOODSCOSTPRICE"

                            ' Cleared so the price reply is not mistaken for the cost-price
                            ' answer.
                            response = Nothing
                            ' The cost-price reply is used only if both earlier stages left
                            ' readResult at 0.
                            client.GetResponse(sendString, response, 180000)

                            ' 返信文字列が存在する場合
                            If readResult = 0 AndAlso Not response Is Nothing AndAlso response.Length > 2 Then

                                ' マスタDBファイル名
                                Dim fileName As String = DB.goodsPricePath(2) '.....2：原価
                                ' Index 2 of goodsPricePath is the cost-price file.
                                Dim backupFile As String = fileName & ".oldtemp"  ' 前回ファイル名

                                ' Backed up before being overwritten, like the two files before
                                ' it.
                                If System.IO.File.Exists(fileName) Then

                                    ' 前回データをコピー
                                    System.IO.File.Copy(fileName, backupFile, True)

                                End If

                                ' 返信文字列からコマンド部分を除き、Base64文字列をバイト配列に変換する
                                Dim datas As Byte() = Convert.FromBase64String(response.Substring(3))

                                ' マスタDBファイルを書き込む
                                readResult = FileIO.WriteFile(fileName, Compress.Decompress(datas), False)

                                ' The cost-price write and open decide the final readResult that
                                ' gates the version update below.
                                If readResult = 0 Then

                                    ' マスタDBファイルを開く
                                    readResult = DB.OpenGoodsCostPrice(fileName)

                                    ' DB.copy runs only after the cost-price file opened.
                                    If readResult = 0 Then

                                        ' イニシャルマスタDBファイルにコピーする
                                        DB.copy(fileName)

                                    End If

                                End If


                                ' Restores the cost-price file alone. The goods and price files
                                ' installed earlier stay in place.
                                If readResult <> 0 Then

                                    ' 前回データが存在する場合、戻す
                                    If System.IO.File.Exists(backupFile) Then

                                        ' Puts the backup copy back over the failed cost-price
                                        ' file.
                                        System.IO.File.Copy(backupFile, fileName, True)

                                    End If

                                End If

                                ' The cost-price backup is deleted whatever the outcome.
                                If System.IO.File.Exists(backupFile) Then

                                    ' 前回ファイルが存在したら削除する
                                    System.IO.File.Delete(backupFile)

                                End If


                                ' The version is stored only when all three files installed. If
                                ' any stage fails, local stays below server and the next call
                                ' downloads all three again.
                                If readResult = 0 Then

                                    '----------------------------------------------------------
                                    ' 商品マスタ値の最終更新日更新
                                    DB.PutVersion(masterId, serverVersion)

                                End If

                            End If

                        ElseIf localVersion > 0.0 AndAlso localVersion > serverVersion Then
                            ' ローカルデータ取得状況が、サーバーデータ状況を超過したら、
                            ' ローカルのマスタをサーバーへ送信する

                            ' マスタDBファイルを読み込む
                            Dim fileName As String = DB.goodsPath(0)
                            ' Upload branch. The goods file is read first, and the price and
                            ' cost-price files are read only after the previous upload was
                            ' acknowledged.
                            Dim datas As Byte() = FileIO.ReadFile(fileName, False)

                            ' マスタDBファイルを圧縮
                            Dim compressDatas = Compress.Compress(datas)

                            ' マスタDBファイルをBase64文字列に変換する
                            Dim putDatas = Convert.ToBase64String(compressDatas)

                            ' The shared client is checked again before each batch of uploads. In
                            ' this flow it cannot change between the check above and here.
                            If Not client Is Nothing AndAlso client.IsOpen Then

                                ' 商品マスタ送信
                                sendString = "PUT_NEW_GOODSMASTER" & vbTab & putDatas

                                ' Cleared so a leftover version reply cannot pass the ResOK test.
                                response = Nothing
                                ' The whole compressed goods file travels as a single Base64 field
                                ' after the command.
                                client.GetResponse(sendString, response, 180000)

                                ' Each later upload runs only after an exact ResOK for the one
                                ' before. A refusal stops the chain, and the server version is not
                                ' touched.
                                If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                    ' 価格マスタ送信
                                    fileName = DB.goodsPricePath(0)
                                    ' Index 0 is the price file, matching the download side.
                                    datas = FileIO.ReadFile(fileName, False)
                                    ' Compressed and encoded the same way as the goods file.
                                    compressDatas = Compress.Compress(datas)
                                    ' This overwrites the goods payload, which is no longer
                                    ' needed.
                                    putDatas = Convert.ToBase64String(compressDatas)

                                    ' The price file is sent as a single tab-separated field.
                                    sendString = "PUT_NEW_GOODSPRICE" & vbTab & putDatas

                                    ' Cleared before the price request so the goods ResOK is not
                                    ' reused.
                                    response = Nothing
                                    ' The price acknowledgement gates the cost-price upload.
                                    client.GetResponse(sendString, response, 180000)

                                    ' An exact ResOK is required before the cost-price file is
                                    ' read.
                                    If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                        ' 原価価格マスタ送信
                                        fileName = DB.goodsPricePath(2)
                                        ' Index 2 is the cost-price file.
                                        datas = FileIO.ReadFile(fileName, False)
                                        ' Same compression as the other two files.
                                        compressDatas = Compress.Compress(datas)
                                        ' Encoded as Base64 to stay inside one tab-separated
                                        ' field.
                                        putDatas = Convert.ToBase64String(compressDatas)

                                        ' The third and last file upload for kind 1.
                                        sendString = "PUT_NEW_GOODSCOSTPRICE" & vbTab & putDatas

                                        ' Cleared before the cost-price request.
                                        response = Nothing
                                        ' Its ResOK gates the version push.
                                        client.GetResponse(sendString, response, 180000)

                                        ' The version is pushed only after all three files were
                                        ' accepted.
                                        If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                            ' マスタ更新日時＆バージョン送信
                                            sendString = "PUT_MASTER_VERSION" & vbTab & masterId.ToString() & vbTab & localVersion.ToString()

                                            ' The version travels as text from
                                            ' localVersion.ToString(), which follows the current
                                            ' culture just as TryParse does. Both ends must agree
                                            ' on the decimal separator, for example "3.5" versus
                                            ' "3,5".
                                            response = Nothing
                                            ' The server's reply to the version push decides this
                                            ' branch's result.
                                            client.GetResponse(sendString, response, 180000)

                                            ' Only an accepted version push marks the upload as
                                            ' complete.
                                            If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                                ' Upload success for kind 1: three files plus the
                                                ' version, all acknowledged.
                                                result = 0

                                            End If

                                        End If

                                    End If

                                End If

                            End If

                        End If

                    End If

                    result = 0

                End If

            End If


        Catch

            ' Any exception, such as invalid Base64, a file error or a transport failure, closes
            ' the shared connection. The later Catch blocks in this class do the same.
            If Not client Is Nothing AndAlso client.IsOpen Then client.ComExit(0)

            ' After this, every other sync method returns 1 until Open is called again.
            client = Nothing

        End Try

        ' 0 or 1 by the rules above.
        Return result


    End Function

    ''' <summary>
    ''' 企画マスタ取得
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="regiCode"></param>
    ''' <returns></returns>
    Public Shared Function GetCampaignMaster(Optional ByVal storeCode As Integer = 0, Optional ByVal regiCode As Integer = 0, Optional ByVal ip As String = "192.168.16.100", Optional ByVal port As Integer = 11012, Optional ByVal key As String = "YOUR_COMM_KEY", Optional ByVal id As String = "97", Optional ByVal pw As String = "97") As Integer

        ' Failure unless a version reply arrives.
        Dim result As Integer = 1   '失敗

        Try

            ' Kind 2 has one file, campaignPath(0), so it has a single download or upload stage.
            If Not client Is Nothing AndAlso client.IsOpen Then

                ' マスタ種別
                Dim masterId As Integer = 2 '企画マスタ

                ' マスタ更新日時＆バージョン取得
                Dim sendString = "GET_MASTER_VERSION" & vbTab & masterId.ToString()

                ' Receives the server version for kind 2.
                Dim response As String = Nothing

                ' マスタ更新日時＆バージョン取得
                client.GetResponse(sendString, response, 60000)

                ' 返信文字列が存在する場合
                If Not response Is Nothing AndAlso response.Length > 0 Then

                    ' 受信したサーバーデータ更新日時＆バージョン
                    Dim serverVersion As Double = 0.0
                    ' A non-numeric reply, for example an error text, skips both branches.
                    If Double.TryParse(response, serverVersion) Then

                        ' ローカルデータ更新日時＆バージョン取得
                        Dim localVersion As Double = 0.0
                        ' A stored value of 0 or less counts as "never fetched", which forces a
                        ' download when the server reports a positive version.
                        DB.GetVersion(masterId, localVersion)

                        ' マスタDBファイル名
                        Dim fileName As String = DB.campaignPath(0)

                        ' The same comparison as the goods master: a download in effect exactly
                        ' when local < server, and an upload when local is positive and greater.
                        If (localVersion <= 0.0 AndAlso serverVersion > 0.0) OrElse localVersion < serverVersion Then
                            ' ローカルデータ取得状況が取得なし（新品の場合「0」）、かつ、
                            ' サーバーデータ状況が取得できていたら、または、
                            ' サーバーデータ状況の方が新しければ、マスタを取得する

                            ' マスタ取得コマンド
                            sendString = "GET_NEW_CAMPAIGNMASTER"

                            ' Cleared before the campaign request.
                            response = Nothing
                            ' The reply is a three-character prefix plus Base64. A reply of
                            ' exactly three characters gives an empty Base64 string and so an
                            ' empty byte array.
                            client.GetResponse(sendString, response, 180000)

                            ' 返信文字列が存在する場合
                            If Not response Is Nothing AndAlso response.Length > 2 Then

                                ' fileName was fixed before the branch, so the download and upload
                                ' sides always use the same campaign file.
                                Dim backupFile As String = fileName & ".oldtemp"  ' 前回ファイル名

                                ' マスタ差分データの更新前バックアップを行う
                                If System.IO.File.Exists(fileName) Then

                                    ' 前回データをコピー
                                    System.IO.File.Copy(fileName, backupFile, True)

                                End If

                                ' 返信文字列からコマンド部分を除き、Base64文字列をバイト配列に変換する
                                Dim datas As Byte() = Convert.FromBase64String(response.Substring(3))

                                ' マスタDBファイルを書き込む
                                Dim readResult As Integer = FileIO.WriteFile(fileName, Compress.Decompress(datas), False)

                                ' The file is opened only after a successful write. Unlike the
                                ' goods files, no DB.copy follows.
                                If readResult = 0 Then

                                    ' マスタDBファイルを開く
                                    readResult = DB.OpenCampaignMaster(fileName)

                                End If


                                ' Either failure, in the write or the open, restores the earlier
                                ' campaign file.
                                If readResult <> 0 Then

                                    ' 前回データが存在する場合、戻す
                                    If System.IO.File.Exists(backupFile) Then

                                        ' Puts the backup back over the failed campaign file.
                                        System.IO.File.Copy(backupFile, fileName, True)

                                    End If

                                End If

                                ' The backup is removed whether the install worked or not.
                                If System.IO.File.Exists(backupFile) Then

                                    ' 前回ファイルが存在したら削除する
                                    System.IO.File.Delete(backupFile)

                                End If

                                ' Recording the server version only after a good open makes a
                                ' failed install retry on the next call.
                                If readResult = 0 Then

                                    ' ----------------------------------------------------------
                                    ' マスタ値の最終更新日更新
                                    DB.PutVersion(masterId, serverVersion)

                                End If

                            End If

                        ElseIf localVersion > 0.0 AndAlso localVersion > serverVersion Then
                            ' ローカルデータ取得状況が、サーバーデータ状況を超過したら、
                            ' ローカルのマスタをサーバーへ送信する

                            ' マスタDBファイルを読み込む
                            Dim datas As Byte() = FileIO.ReadFile(fileName, False)

                            ' マスタDBファイルを圧縮
                            Dim compressDatas = Compress.Compress(datas)

                            ' マスタDBファイルをBase64文字列に変換する
                            Dim putDatas = Convert.ToBase64String(compressDatas)

                            ' Upload side for kind 2, with a single file followed by the version
                            ' push.
                            If Not client Is Nothing AndAlso client.IsOpen Then

                                ' The whole compressed campaign file is sent as a single Base64
                                ' field.
                                sendString = "PUT_NEW_CAMPAIGNMASTER" & vbTab & putDatas

                                ' Cleared before the campaign upload.
                                response = Nothing
                                ' The reply to the campaign upload gates the version push.
                                client.GetResponse(sendString, response, 180000)

                                ' Only an exact ResOK lets the version be pushed.
                                If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                    ' マスタ更新日時＆バージョン送信
                                    sendString = "PUT_MASTER_VERSION" & vbTab & masterId.ToString() & vbTab & localVersion.ToString()

                                    ' Cleared before the version push.
                                    response = Nothing
                                    ' Pushes localVersion, so the server then matches the local
                                    ' copy.
                                    client.GetResponse(sendString, response, 180000)

                                    ' Acceptance of the version push completes the upload.
                                    If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                        ' Campaign upload success.
                                        result = 0

                                    End If

                                End If

                            End If

                        End If

                    End If

                    ' Reached once any version reply was received.
                    result = 0

                End If

            End If


        Catch

            ' Closes the shared connection on any exception during the campaign sync.
            If Not client Is Nothing AndAlso client.IsOpen Then client.ComExit(0)

            ' Later sync calls then see "not connected".
            client = Nothing

        End Try

        ' 0 or 1.
        Return result


    End Function

    ''' <summary>
    ''' ポイントマスタ取得
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="regiCode"></param>
    ''' <returns></returns>
    Public Shared Function GetMmtMaster(Optional ByVal storeCode As Integer = 0, Optional ByVal regiCode As Integer = 0, Optional ByVal ip As String = "192.168.16.100", Optional ByVal port As Integer = 11012, Optional ByVal key As String = "YOUR_COMM_KEY", Optional ByVal id As String = "97", Optional ByVal pw As String = "97") As Integer

        ' Failure by default for kind 3.
        Dim result As Integer = 1   '失敗

        Try

            ' Requires an open shared client.
            If Not client Is Nothing AndAlso client.IsOpen Then

                ' マスタ種別
                Dim masterId As Integer = 3 'ポイントマスタ

                ' マスタ更新日時＆バージョン取得
                Dim sendString = "GET_MASTER_VERSION" & vbTab & masterId.ToString()

                ' Receives the server version for kind 3.
                Dim response As String = Nothing

                ' マスタ更新日時＆バージョン取得
                client.GetResponse(sendString, response, 60000)

                ' 返信文字列が存在する場合
                If Not response Is Nothing AndAlso response.Length > 0 Then

                    ' 受信したサーバーデータ更新日時＆バージョン
                    Dim serverVersion As Double = 0.0
                    ' Parsed under the current culture, so "2.5" parses only where "." is the
                    ' decimal separator.
                    If Double.TryParse(response, serverVersion) Then

                        ' ローカルデータ更新日時＆バージョン取得
                        Dim localVersion As Double = 0.0
                        ' Reads the local version for kind 3.
                        DB.GetVersion(masterId, localVersion)

                        ' マスタDBファイル名
                        Dim fileName As String = DB.mmtPath(0)

                        ' Decides between downloading the server copy and uploading the local one.
                        If (localVersion <= 0.0 AndAlso serverVersion > 0.0) OrElse localVersion < serverVersion Then
                            ' ローカルデータ取得状況が取得なし（新品の場合「0」）、かつ、
                            ' サーバーデータ状況が取得できていたら、または、
                            ' サーバーデータ状況の方が新しければ、マスタを取得する

                            ' マスタ取得コマンド
                            sendString = "GET_NEW_MMTMASTER"

                            ' Cleared before the mmt master request.
                            response = Nothing
                            ' Asks for the full kind 3 file.
                            client.GetResponse(sendString, response, 180000)

                            ' 返信文字列が存在する場合
                            If Not response Is Nothing AndAlso response.Length > 2 Then

                                ' Backup path for mmtPath(0).
                                Dim backupFile As String = fileName & ".oldtemp"  ' 前回ファイル名

                                ' マスタ差分データの更新前バックアップを行う
                                If System.IO.File.Exists(fileName) Then

                                    ' 前回データをコピー
                                    System.IO.File.Copy(fileName, backupFile, True)

                                End If

                                ' 返信文字列からコマンド部分を除き、Base64文字列をバイト配列に変換する
                                Dim datas As Byte() = Convert.FromBase64String(response.Substring(3))

                                ' マスタDBファイルを書き込む
                                Dim readResult As Integer = FileIO.WriteFile(fileName, Compress.Decompress(datas), False)

                                ' The file is opened with DB.OpenMmtMaster only after a successful
                                ' write.
                                If readResult = 0 Then

                                    ' マスタDBファイルを開く
                                    readResult = DB.OpenMmtMaster(fileName)

                                End If

                                ' A failed write or open restores the previous file.
                                If readResult <> 0 Then

                                    ' 前回データが存在する場合、戻す
                                    If System.IO.File.Exists(backupFile) Then

                                        ' Overwrites the failed file with the backup.
                                        System.IO.File.Copy(backupFile, fileName, True)

                                    End If

                                End If

                                ' Deletes the backup on both outcomes.
                                If System.IO.File.Exists(backupFile) Then

                                    ' 前回ファイルが存在したら削除する
                                    System.IO.File.Delete(backupFile)

                                End If


                                ' The stored version moves to the server value only after a good
                                ' open.
                                If readResult = 0 Then

                                    ' ----------------------------------------------------------
                                    ' マスタ値の最終更新日更新
                                    DB.PutVersion(masterId, serverVersion)

                                End If

                            End If

                        ElseIf localVersion > 0.0 AndAlso localVersion > serverVersion Then
                            ' ローカルデータ取得状況が、サーバーデータ状況を超過したら、
                            ' ローカルのマスタをサーバーへ送信する

                            ' マスタDBファイルを読み込む
                            Dim datas As Byte() = FileIO.ReadFile(fileName, False)

                            ' マスタDBファイルを圧縮
                            Dim compressDatas = Compress.Compress(datas)

                            ' マスタDBファイルをBase64文字列に変換する
                            Dim putDatas = Convert.ToBase64String(compressDatas)

                            ' Upload of the local kind 3 file.
                            If Not client Is Nothing AndAlso client.IsOpen Then

                                ' The file travels as one Base64 field.
                                sendString = "PUT_NEW_MMTMASTER" & vbTab & putDatas

                                ' Cleared before the upload.
                                response = Nothing
                                ' The upload's reply gates the version push.
                                client.GetResponse(sendString, response, 180000)

                                ' Requires an exact ResOK.
                                If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                    ' マスタ更新日時＆バージョン送信
                                    sendString = "PUT_MASTER_VERSION" & vbTab & masterId.ToString() & vbTab & localVersion.ToString()

                                    ' Cleared before the version push.
                                    response = Nothing
                                    ' Pushes localVersion for kind 3.
                                    client.GetResponse(sendString, response, 180000)

                                    ' Checks that the version push was accepted.
                                    If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                        ' Upload success for kind 3.
                                        result = 0

                                    End If

                                End If

                            End If

                        End If

                    End If

                    ' Set once a version reply was received.
                    result = 0

                End If

            End If


        Catch

            ' Any exception closes the shared connection.
            If Not client Is Nothing AndAlso client.IsOpen Then client.ComExit(0)

            ' The field is dropped until the next Open.
            client = Nothing

        End Try

        ' 0 or 1.
        Return result


    End Function


    ''' <summary>
    ''' 顧客マスタ取得
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="regiCode"></param>
    ''' <returns></returns>
    Public Shared Function GetCustomerMaster(Optional ByVal storeCode As Integer = 0, Optional ByVal regiCode As Integer = 0, Optional ByVal ip As String = "192.168.16.100", Optional ByVal port As Integer = 11012, Optional ByVal key As String = "YOUR_COMM_KEY", Optional ByVal id As String = "97", Optional ByVal pw As String = "97") As Integer

        ' Failure by default for kind 4.
        Dim result As Integer = 1   '失敗

        Try

            ' Requires an open shared client.
            If Not client Is Nothing AndAlso client.IsOpen Then

                ' マスタ種別
                Dim masterId As Integer = 4 '顧客マスタ

                ' マスタ更新日時＆バージョン取得
                Dim sendString = "GET_MASTER_VERSION" & vbTab & masterId.ToString()

                ' Receives the server version for kind 4.
                Dim response As String = Nothing

                ' マスタ更新日時＆バージョン取得
                client.GetResponse(sendString, response, 60000)

                ' 返信文字列が存在する場合
                If Not response Is Nothing AndAlso response.Length > 0 Then

                    ' 受信したサーバーデータ更新日時＆バージョン
                    Dim serverVersion As Double = 0.0
                    ' An unparsable reply leaves the local customer file untouched.
                    If Double.TryParse(response, serverVersion) Then

                        ' ローカルデータ更新日時＆バージョン取得
                        Dim localVersion As Double = 0.0
                        ' Reads the local version for kind 4.
                        DB.GetVersion(masterId, localVersion)

                        ' マスタDBファイル名
                        Dim fileName As String = DB.customerPath(0)

                        ' Example: local 12 and server 15 downloads customerPath(0); local 15 and
                        ' server 12 uploads it; local 15 and server 15 does nothing.
                        If (localVersion <= 0.0 AndAlso serverVersion > 0.0) OrElse localVersion < serverVersion Then
                            ' ローカルデータ取得状況が取得なし（新品の場合「0」）、かつ、
                            ' サーバーデータ状況が取得できていたら、または、
                            ' サーバーデータ状況の方が新しければ、マスタを取得する

                            ' マスタ取得コマンド
                            sendString = "GET_NEW_CUSTOMERMASTER"

                            ' Cleared before the customer request.
                            response = Nothing
                            ' The reply format matches the other masters.
                            client.GetResponse(sendString, response, 180000)

                            ' 返信文字列が存在する場合
                            If Not response Is Nothing AndAlso response.Length > 2 Then

                                ' Backup name for the customer file.
                                Dim backupFile As String = fileName & ".oldtemp"  ' 前回ファイル名

                                ' マスタ差分データの更新前バックアップを行う
                                If System.IO.File.Exists(fileName) Then

                                    ' 前回データをコピー
                                    System.IO.File.Copy(fileName, backupFile, True)

                                End If

                                ' 返信文字列からコマンド部分を除き、Base64文字列をバイト配列に変換する
                                Dim datas As Byte() = Convert.FromBase64String(response.Substring(3))

                                ' マスタDBファイルを書き込む
                                Dim readResult As Integer = FileIO.WriteFile(fileName, Compress.Decompress(datas), False)

                                ' The file is opened with DB.OpenCustomerMaster only after the
                                ' write returned 0.
                                If readResult = 0 Then

                                    ' マスタDBファイルを開く
                                    readResult = DB.OpenCustomerMaster(fileName)

                                End If

                                ' Restores the earlier customer file when the write or the open
                                ' failed.
                                If readResult <> 0 Then

                                    ' 前回データが存在する場合、戻す
                                    If System.IO.File.Exists(backupFile) Then

                                        ' Copies the backup over the failed file.
                                        System.IO.File.Copy(backupFile, fileName, True)

                                    End If

                                End If

                                ' The backup is always removed here.
                                If System.IO.File.Exists(backupFile) Then

                                    ' 前回ファイルが存在したら削除する
                                    System.IO.File.Delete(backupFile)

                                End If

                                ' The version is advanced only after a good install.
                                If readResult = 0 Then

                                    ' ----------------------------------------------------------
                                    ' マスタ値の最終更新日更新
                                    DB.PutVersion(masterId, serverVersion)

                                End If

                            End If

                        ElseIf localVersion > 0.0 AndAlso localVersion > serverVersion Then
                            ' ローカルデータ取得状況が、サーバーデータ状況を超過したら、
                            ' ローカルのマスタをサーバーへ送信する

                            ' マスタDBファイルを読み込む
                            Dim datas As Byte() = FileIO.ReadFile(fileName, False)

                            ' マスタDBファイルを圧縮
                            Dim compressDatas = Compress.Compress(datas)

                            ' マスタDBファイルをBase64文字列に変換する
                            Dim putDatas = Convert.ToBase64String(compressDatas)

                            ' Upload of the local customer file.
                            If Not client Is Nothing AndAlso client.IsOpen Then

                                ' Sends the compressed file as Base64.
                                sendString = "PUT_NEW_CUSTOMERMASTER" & vbTab & putDatas

                                ' Cleared before the upload.
                                response = Nothing
                                ' The reply gates the version push.
                                client.GetResponse(sendString, response, 180000)

                                ' Requires an exact ResOK.
                                If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                    ' マスタ更新日時＆バージョン送信
                                    sendString = "PUT_MASTER_VERSION" & vbTab & masterId.ToString() & vbTab & localVersion.ToString()

                                    ' Cleared before the version push.
                                    response = Nothing
                                    ' Sends kind 4 with localVersion.
                                    client.GetResponse(sendString, response, 180000)

                                    ' Checks that the version push was accepted.
                                    If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                        ' Upload success for kind 4.
                                        result = 0

                                    End If

                                End If

                            End If

                        End If

                    End If

                    ' Set once a version reply was received.
                    result = 0

                End If

            End If


        Catch

            ' Closes the shared connection on any exception.
            If Not client Is Nothing AndAlso client.IsOpen Then client.ComExit(0)

            ' Later calls then return 1 until Open runs again.
            client = Nothing

        End Try

        ' 0 or 1.
        Return result


    End Function

    ''' <summary>
    ''' 仕入先マスタ取得
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="regiCode"></param>
    ''' <returns></returns>
    Public Shared Function GetSupplierMaster(Optional ByVal storeCode As Integer = 0, Optional ByVal regiCode As Integer = 0, Optional ByVal ip As String = "192.168.16.100", Optional ByVal port As Integer = 11012, Optional ByVal key As String = "YOUR_COMM_KEY", Optional ByVal id As String = "97", Optional ByVal pw As String = "97") As Integer

        ' Failure by default for kind 5.
        Dim result As Integer = 1   '失敗

        Try

            ' Requires an open shared client.
            If Not client Is Nothing AndAlso client.IsOpen Then

                ' マスタ種別
                Dim masterId As Integer = 5 '仕入先マスタ

                ' マスタ更新日時＆バージョン取得
                Dim sendString = "GET_MASTER_VERSION" & vbTab & masterId.ToString()

                ' Receives the server version for kind 5.
                Dim response As String = Nothing

                ' マスタ更新日時＆バージョン取得
                client.GetResponse(sendString, response, 60000)

                ' 返信文字列が存在する場合
                If Not response Is Nothing AndAlso response.Length > 0 Then

                    ' 受信したサーバーデータ更新日時＆バージョン
                    Dim serverVersion As Double = 0.0

                    ' Both branches need a numeric reply.
                    If Double.TryParse(response, serverVersion) Then

                        ' ローカルデータ更新日時＆バージョン取得
                        Dim localVersion As Double = 0.0
                        ' Reads the local version for kind 5.
                        DB.GetVersion(masterId, localVersion)

                        ' マスタDBファイル名
                        Dim fileName As String = DB.supplierPath(0)


                        ' Downloads when the server is ahead, uploads when local is ahead and
                        ' positive.
                        If (localVersion <= 0.0 AndAlso serverVersion > 0.0) OrElse localVersion < serverVersion Then
                            ' ローカルデータ取得状況が取得なし（新品の場合「0」）、かつ、
                            ' サーバーデータ状況が取得できていたら、または、
                            ' サーバーデータ状況の方が新しければ、マスタを取得する

                            ' マスタ取得コマンド
                            sendString = "GET_NEW_SUPPLIERMASTER"

                            ' Cleared before the supplier request.
                            response = Nothing
                            ' Asks for the whole supplier file.
                            client.GetResponse(sendString, response, 180000)

                            ' 返信文字列が存在する場合
                            If Not response Is Nothing AndAlso response.Length > 2 Then

                                ' Backup for supplierPath(0).
                                Dim backupFile As String = fileName & ".oldtemp"  ' 前回ファイル名

                                ' マスタ差分データの更新前バックアップを行う
                                If System.IO.File.Exists(fileName) Then

                                    ' 前回データをコピー
                                    System.IO.File.Copy(fileName, backupFile, True)

                                End If

                                ' 返信文字列からコマンド部分を除き、Base64文字列をバイト配列に変換する
                                Dim datas As Byte() = Convert.FromBase64String(response.Substring(3))

                                ' マスタDBファイルを書き込む
                                Dim readResult As Integer = FileIO.WriteFile(fileName, Compress.Decompress(datas), False)
                                ' The file is opened with DB.OpenSupplierMaster only after a good
                                ' write.
                                If readResult = 0 Then

                                    ' マスタDBファイルを開く
                                    readResult = DB.OpenSupplierMaster(fileName)

                                End If

                                ' A failure restores the earlier file.
                                If readResult <> 0 Then

                                    ' 前回データが存在する場合、戻す
                                    If System.IO.File.Exists(backupFile) Then

                                        ' Copies the backup back over the live file.
                                        System.IO.File.Copy(backupFile, fileName, True)

                                    End If

                                End If
                                ' Deletes the backup on both outcomes.
                                If System.IO.File.Exists(backupFile) Then

                                    ' 前回ファイルが存在したら削除する
                                    System.IO.File.Delete(backupFile)

                                End If

                                ' Advances the stored version only on success.
                                If readResult = 0 Then

                                    ' ----------------------------------------------------------
                                    ' マスタ値の最終更新日更新
                                    DB.PutVersion(masterId, serverVersion)

                                End If

                            End If

                        ElseIf localVersion > 0.0 AndAlso localVersion > serverVersion Then
                            ' ローカルデータ取得状況が、サーバーデータ状況を超過したら、
                            ' ローカルのマスタをサーバーへ送信する

                            ' マスタDBファイルを読み込む
                            Dim datas As Byte() = FileIO.ReadFile(fileName, False)

                            ' マスタDBファイルを圧縮
                            Dim compressDatas = Compress.Compress(datas)

                            ' マスタDBファイルをBase64文字列に変換する
                            Dim putDatas = Convert.ToBase64String(compressDatas)

                            ' Upload of the local supplier file.
                            If Not client Is Nothing AndAlso client.IsOpen Then

                                ' The file goes out as one Base64 field.
                                sendString = "PUT_NEW_SUPPLIERMASTER" & vbTab & putDatas

                                ' Cleared before the upload.
                                response = Nothing
                                ' The upload's reply gates the version push.
                                client.GetResponse(sendString, response, 180000)

                                ' Requires an exact ResOK.
                                If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                    ' マスタ更新日時＆バージョン送信
                                    sendString = "PUT_MASTER_VERSION" & vbTab & masterId.ToString() & vbTab & localVersion.ToString()

                                    ' Cleared before the version push.
                                    response = Nothing
                                    ' Sends kind 5 with localVersion.
                                    client.GetResponse(sendString, response, 180000)

                                    ' Checks acceptance of the version push.
                                    If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                        ' Upload success for kind 5.
                                        result = 0

                                    End If

                                End If

                            End If

                        End If

                    End If

                    ' Set once a version reply was received.
                    result = 0

                End If

            End If


        Catch

            ' Any exception closes the shared connection.
            If Not client Is Nothing AndAlso client.IsOpen Then client.ComExit(0)

            ' The field is dropped.
            client = Nothing

        End Try

        ' 0 or 1.
        Return result


    End Function


    ''' <summary>
    ''' タッチパネル設定マスタ取得
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="regiCode"></param>
    ''' <returns></returns>
    Public Shared Function GetTouchMaster(Optional ByVal storeCode As Integer = 0, Optional ByVal regiCode As Integer = 0, Optional ByVal ip As String = "192.168.16.100", Optional ByVal port As Integer = 11012, Optional ByVal key As String = "YOUR_COMM_KEY", Optional ByVal id As String = "97", Optional ByVal pw As String = "97") As Integer

        ' Failure by default for kind 6.
        Dim result As Integer = 1   '失敗

        Try

            ' Requires an open shared client.
            If Not client Is Nothing AndAlso client.IsOpen Then

                ' マスタ種別
                Dim masterId As Integer = 6 'タッチパネル設定マスタ

                ' マスタ更新日時＆バージョン取得
                Dim sendString = "GET_MASTER_VERSION" & vbTab & masterId.ToString()

                ' Receives the server version for kind 6.
                Dim response As String = Nothing

                ' マスタ更新日時＆バージョン取得
                client.GetResponse(sendString, response, 60000)

                ' 返信文字列が存在する場合
                If Not response Is Nothing AndAlso response.Length > 0 Then

                    ' 受信したサーバーデータ更新日時＆バージョン
                    Dim serverVersion As Double = 0.0
                    ' Needs a numeric reply.
                    If Double.TryParse(response, serverVersion) Then

                        ' ローカルデータ更新日時＆バージョン取得
                        Dim localVersion As Double = 0.0
                        ' Reads the local version for kind 6.
                        DB.GetVersion(masterId, localVersion)

                        ' マスタDBファイル名
                        Dim fileName As String = DB.touchPath(0)

                        ' Same download-or-upload decision as the other masters.
                        If (localVersion <= 0.0 AndAlso serverVersion > 0.0) OrElse localVersion < serverVersion Then
                            ' ローカルデータ取得状況が取得なし（新品の場合「0」）、かつ、
                            ' サーバーデータ状況が取得できていたら、または、
                            ' サーバーデータ状況の方が新しければ、マスタを取得する

                            ' マスタ取得コマンド
                            sendString = "GET_NEW_TOUCHPANEL"

                            ' Cleared before the touch panel request.
                            response = Nothing
                            ' Asks for the whole touch panel file.
                            client.GetResponse(sendString, response, 180000)

                            ' 返信文字列が存在する場合
                            If Not response Is Nothing AndAlso response.Length > 2 Then

                                ' Backup for touchPath(0).
                                Dim backupFile As String = fileName & ".oldtemp"  ' 前回ファイル名

                                ' マスタ差分データの更新前バックアップを行う
                                If System.IO.File.Exists(fileName) Then

                                    ' 前回データをコピー
                                    System.IO.File.Copy(fileName, backupFile, True)

                                End If

                                ' 返信文字列からコマンド部分を除き、Base64文字列をバイト配列に変換する
                                Dim datas As Byte() = Convert.FromBase64String(response.Substring(3))

                                ' マスタDBファイルを書き込む
                                Dim readResult As Integer = FileIO.WriteFile(fileName, Compress.Decompress(datas), False)

                                ' The file is opened with DB.OpenTouchMaster only after a good
                                ' write.
                                If readResult = 0 Then

                                    ' マスタDBファイルを開く
                                    readResult = DB.OpenTouchMaster(fileName)

                                End If

                                ' A failure restores the previous touch panel file.
                                If readResult <> 0 Then

                                    ' 前回データが存在する場合、戻す
                                    If System.IO.File.Exists(backupFile) Then

                                        ' Copies the backup back over the live file.
                                        System.IO.File.Copy(backupFile, fileName, True)

                                    End If

                                End If


                                ' Deletes the backup on both outcomes.
                                If System.IO.File.Exists(backupFile) Then

                                    ' 前回ファイルが存在したら削除する
                                    System.IO.File.Delete(backupFile)

                                End If


                                ' Only a successful install both stores the version and refreshes
                                ' the forms below.
                                If readResult = 0 Then

                                    ' ----------------------------------------------------------
                                    ' マスタ値の最終更新日更新
                                    DB.PutVersion(masterId, serverVersion)

                                    ' Called only after the new file opened and its version was
                                    ' stored, so TouchForm works from installed data. These form
                                    ' calls run on whatever thread invoked this method.
                                    TouchForm.UpdateForm()
                                    ' RegisterForm2 is updated after TouchForm. Neither update
                                    ' runs after a failed install or after an upload.
                                    RegisterForm2.UpdateForm()

                                End If

                            End If

                        ElseIf localVersion > 0.0 AndAlso localVersion > serverVersion Then
                            ' ローカルデータ取得状況が、サーバーデータ状況を超過したら、
                            ' ローカルのマスタをサーバーへ送信する

                            ' マスタDBファイルを読み込む
                            Dim datas As Byte() = FileIO.ReadFile(fileName, False)

                            ' マスタDBファイルを圧縮
                            Dim compressDatas = Compress.Compress(datas)

                            ' マスタDBファイルをBase64文字列に変換する
                            Dim putDatas = Convert.ToBase64String(compressDatas)

                            ' Upload of the local touch panel file.
                            If Not client Is Nothing AndAlso client.IsOpen Then

                                ' Sent as one Base64 field.
                                sendString = "PUT_NEW_TOUCHPANEL" & vbTab & putDatas

                                ' Cleared before the upload.
                                response = Nothing
                                ' The reply gates the version push.
                                client.GetResponse(sendString, response, 180000)

                                ' Requires an exact ResOK.
                                If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                    ' マスタ更新日時＆バージョン送信
                                    sendString = "PUT_MASTER_VERSION" & vbTab & masterId.ToString() & vbTab & localVersion.ToString()

                                    ' Cleared before the version push.
                                    response = Nothing
                                    ' Sends kind 6 with localVersion.
                                    client.GetResponse(sendString, response, 180000)

                                    ' Checks acceptance of the version push.
                                    If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                        ' Upload success for kind 6.
                                        result = 0

                                    End If

                                End If

                            End If

                        End If

                    End If

                    ' Set once a version reply was received.
                    result = 0

                End If

            End If


        Catch

            ' Any exception, including one thrown from the form updates above, closes the shared
            ' connection.
            If Not client Is Nothing AndAlso client.IsOpen Then client.ComExit(0)

            ' The field is dropped.
            client = Nothing

        End Try

        ' 0 or 1.
        Return result


    End Function


    ''' <summary>
    ''' 課税マスタ取得
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="regiCode"></param>
    ''' <returns></returns>
    Public Shared Function GetSectionUserTaxMaster(Optional ByVal storeCode As Integer = 0, Optional ByVal regiCode As Integer = 0, Optional ByVal ip As String = "192.168.16.100", Optional ByVal port As Integer = 11012, Optional ByVal key As String = "YOUR_COMM_KEY", Optional ByVal id As String = "97", Optional ByVal pw As String = "97") As Integer

        ' Failure by default for kind 7.
        Dim result As Integer = 1   '失敗

        Try

            ' Requires an open shared client.
            If Not client Is Nothing AndAlso client.IsOpen Then

                ' マスタ種別
                Dim masterId As Integer = 7 '旧.課税マスタ（担当者マスタ含む）

                ' マスタ更新日時＆バージョン取得
                Dim sendString = "GET_MASTER_VERSION" & vbTab & masterId.ToString()

                ' Receives the server version for kind 7.
                Dim response As String = Nothing

                ' マスタ更新日時＆バージョン取得
                client.GetResponse(sendString, response, 60000)

                ' 返信文字列が存在する場合
                If Not response Is Nothing AndAlso response.Length > 0 Then

                    ' 受信したサーバーデータ更新日時＆バージョン
                    Dim serverVersion As Double = 0.0
                    ' Needs a numeric reply.
                    If Double.TryParse(response, serverVersion) Then

                        ' ローカルデータ更新日時＆バージョン取得
                        Dim localVersion As Double = 0.0
                        ' Reads the local version for kind 7. Its file is masterPath(0).
                        DB.GetVersion(masterId, localVersion)

                        ' マスタDBファイル名
                        Dim fileName As String = DB.masterPath(0)

                        ' Same download-or-upload decision.
                        If (localVersion <= 0.0 AndAlso serverVersion > 0.0) OrElse localVersion < serverVersion Then
                            ' ローカルデータ取得状況が取得なし（新品の場合「0」）、かつ、
                            ' サーバーデータ状況が取得できていたら、または、
                            ' サーバーデータ状況の方が新しければ、マスタを取得する

                            ' マスタ取得コマンド
                            sendString = "GET_NEW_SECTIONUSERTAX"

                            ' Cleared before the section/user/tax request.
                            response = Nothing
                            ' Asks for the whole file.
                            client.GetResponse(sendString, response, 180000)

                            ' 返信文字列が存在する場合
                            If Not response Is Nothing AndAlso response.Length > 2 Then

                                ' Backup for masterPath(0).
                                Dim backupFile As String = fileName & ".oldtemp"  ' 前回ファイル名

                                ' マスタ差分データの更新前バックアップを行う
                                If System.IO.File.Exists(fileName) Then

                                    ' 前回データをコピー
                                    System.IO.File.Copy(fileName, backupFile, True)

                                End If

                                ' 返信文字列からコマンド部分を除き、Base64文字列をバイト配列に変換する
                                Dim datas As Byte() = Convert.FromBase64String(response.Substring(3))

                                ' マスタDBファイルを書き込む
                                Dim readResult As Integer = FileIO.WriteFile(fileName, Compress.Decompress(datas), False)

                                ' The file is opened with DB.OpenSectionUserTaxMaster only after a
                                ' good write.
                                If readResult = 0 Then

                                    ' マスタDBファイルを開く
                                    readResult = DB.OpenSectionUserTaxMaster(fileName)

                                End If


                                ' A failure restores the earlier file.
                                If readResult <> 0 Then

                                    ' 前回データが存在する場合、戻す
                                    If System.IO.File.Exists(backupFile) Then

                                        ' Copies the backup back.
                                        System.IO.File.Copy(backupFile, fileName, True)

                                    End If

                                End If


                                ' Deletes the backup on both outcomes.
                                If System.IO.File.Exists(backupFile) Then

                                    ' 前回ファイルが存在したら削除する
                                    System.IO.File.Delete(backupFile)

                                End If


                                ' Only a successful install stores the version and reloads user
                                ' information.
                                If readResult = 0 Then

                                    ' ----------------------------------------------------------
                                    ' マスタ値の最終更新日更新
                                    DB.PutVersion(masterId, serverVersion)

                                    ' Runs after the new file is open, so User.SetUserInfo reads
                                    ' the freshly installed data. It does not run after a failed
                                    ' install or an upload.
                                    User.SetUserInfo()

                                End If

                            End If

                        ElseIf localVersion > 0.0 AndAlso localVersion > serverVersion Then
                            ' ローカルデータ取得状況が、サーバーデータ状況を超過したら、
                            ' ローカルのマスタをサーバーへ送信する

                            ' マスタDBファイルを読み込む
                            Dim datas As Byte() = FileIO.ReadFile(fileName, False)

                            ' マスタDBファイルを圧縮
                            Dim compressDatas = Compress.Compress(datas)

                            ' マスタDBファイルをBase64文字列に変換する
                            Dim putDatas = Convert.ToBase64String(compressDatas)

                            ' Upload of the local kind 7 file.
                            If Not client Is Nothing AndAlso client.IsOpen Then

                                ' Sent as one Base64 field.
                                sendString = "PUT_NEW_SECTIONUSERTAX" & vbTab & putDatas

                                ' Cleared before the upload.
                                response = Nothing
                                ' The reply gates the version push.
                                client.GetResponse(sendString, response, 180000)

                                ' Requires an exact ResOK.
                                If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                    ' マスタ更新日時＆バージョン送信
                                    sendString = "PUT_MASTER_VERSION" & vbTab & masterId.ToString() & vbTab & localVersion.ToString()

                                    ' Cleared before the version push.
                                    response = Nothing
                                    ' Sends kind 7 with localVersion.
                                    client.GetResponse(sendString, response, 180000)

                                    ' Checks acceptance of the version push.
                                    If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                        ' Upload success for kind 7.
                                        result = 0

                                    End If

                                End If

                            End If

                        End If

                    End If

                    ' Set once a version reply was received.
                    result = 0

                End If

            End If


        Catch

            ' Any exception, including one from User.SetUserInfo, closes the shared connection.
            If Not client Is Nothing AndAlso client.IsOpen Then client.ComExit(0)

            ' The field is dropped.
            client = Nothing

        End Try

        ' 0 or 1.
        Return result


    End Function

    ''' <summary>
    ''' 顧客特別価格マスタ取得
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="regiCode"></param>
    ''' <returns></returns>
    Public Shared Function GetMemberPriceMaster(Optional ByVal storeCode As Integer = 0, Optional ByVal regiCode As Integer = 0, Optional ByVal ip As String = "192.168.16.100", Optional ByVal port As Integer = 11012, Optional ByVal key As String = "YOUR_COMM_KEY", Optional ByVal id As String = "97", Optional ByVal pw As String = "97") As Integer

        ' Failure by default for kind 8.
        Dim result As Integer = 1   '失敗

        Try

            ' Requires an open shared client.
            If Not client Is Nothing AndAlso client.IsOpen Then

                ' マスタ種別
                Dim masterId As Integer = 8 '顧客特別価格マスタ

                ' マスタ更新日時＆バージョン取得
                Dim sendString = "GET_MASTER_VERSION" & vbTab & masterId.ToString()

                ' Receives the server version for kind 8.
                Dim response As String = Nothing

                ' マスタ更新日時＆バージョン取得
                client.GetResponse(sendString, response, 60000)

                ' 返信文字列が存在する場合
                If Not response Is Nothing AndAlso response.Length > 0 Then

                    ' 受信したサーバーデータ更新日時＆バージョン
                    Dim serverVersion As Double = 0.0
                    ' Needs a numeric reply.
                    If Double.TryParse(response, serverVersion) Then

                        ' ローカルデータ更新日時＆バージョン取得
                        Dim localVersion As Double = 0.0
                        ' Kind 8 uses index 4 of memberPath, not index 0 as most other masters do.
                        DB.GetVersion(masterId, localVersion)

                        ' マスタDBファイル名
                        Dim fileName As String = DB.memberPath(4)

                        ' Same download-or-upload decision.
                        If (localVersion <= 0.0 AndAlso serverVersion > 0.0) OrElse localVersion < serverVersion Then
                            ' ローカルデータ取得状況が取得なし（新品の場合「0」）、かつ、
                            ' サーバーデータ状況が取得できていたら、または、
                            ' サーバーデータ状況の方が新しければ、マスタを取得する

                            ' マスタ取得コマンド
                            sendString = "GET_NEW_MEMBERPRICE"

                            ' Cleared before the member price request.
                            response = Nothing
                            ' Asks for the whole file.
                            client.GetResponse(sendString, response, 180000)

                            ' 返信文字列が存在する場合
                            If Not response Is Nothing AndAlso response.Length > 2 Then

                                ' Backup for memberPath(4).
                                Dim backupFile As String = fileName & ".oldtemp"  ' 前回ファイル名

                                ' マスタ差分データの更新前バックアップを行う
                                If System.IO.File.Exists(fileName) Then

                                    ' 前回データをコピー
                                    System.IO.File.Copy(fileName, backupFile, True)

                                End If

                                ' 返信文字列からコマンド部分を除き、Base64文字列をバイト配列に変換する
                                Dim datas As Byte() = Convert.FromBase64String(response.Substring(3))

                                ' マスタDBファイルを書き込む
                                Dim readResult As Integer = FileIO.WriteFile(fileName, Compress.Decompress(datas), False)
                                ' The file is opened with DB.OpenMemberPriceMaster only after a
                                ' good write.
                                If readResult = 0 Then
                                    ' マスタDBファイルを開く
                                    readResult = DB.OpenMemberPriceMaster(fileName)

                                End If

                                ' A failure restores the earlier file.
                                If readResult <> 0 Then

                                    ' 前回データが存在する場合、戻す
                                    If System.IO.File.Exists(backupFile) Then

                                        ' Copies the backup back.
                                        System.IO.File.Copy(backupFile, fileName, True)

                                    End If

                                End If

                                ' Deletes the backup on both outcomes.
                                If System.IO.File.Exists(backupFile) Then

                                    ' 前回ファイルが存在したら削除する
                                    System.IO.File.Delete(backupFile)

                                End If

                                ' Advances the stored version only on success.
                                If readResult = 0 Then

                                    ' ----------------------------------------------------------
                                    ' マスタ値の最終更新日更新
                                    DB.PutVersion(masterId, serverVersion)

                                End If

                            End If

                        ElseIf localVersion > 0.0 AndAlso localVersion > serverVersion Then
                            ' ローカルデータ取得状況が、サーバーデータ状況を超過したら、
                            ' ローカルのマスタをサーバーへ送信する

                            ' マスタDBファイルを読み込む
                            Dim datas As Byte() = FileIO.ReadFile(fileName, False)

                            ' マスタDBファイルを圧縮
                            Dim compressDatas = Compress.Compress(datas)

                            ' マスタDBファイルをBase64文字列に変換する
                            Dim putDatas = Convert.ToBase64String(compressDatas)

                            ' Upload of memberPath(4).
                            If Not client Is Nothing AndAlso client.IsOpen Then

                                ' Sent as one Base64 field.
                                sendString = "PUT_NEW_MEMBERPRICE" & vbTab & putDatas

                                ' Cleared before the upload.
                                response = Nothing
                                ' The reply gates the version push.
                                client.GetResponse(sendString, response, 180000)

                                ' Requires an exact ResOK.
                                If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                    ' マスタ更新日時＆バージョン送信
                                    sendString = "PUT_MASTER_VERSION" & vbTab & masterId.ToString() & vbTab & localVersion.ToString()

                                    ' Cleared before the version push.
                                    response = Nothing
                                    ' Sends kind 8 with localVersion.
                                    client.GetResponse(sendString, response, 180000)

                                    ' Checks acceptance of the version push.
                                    If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                        ' Upload success for kind 8.
                                        result = 0

                                    End If

                                End If

                            End If

                        End If

                    End If

                    ' Set once a version reply was received.
                    result = 0

                End If

            End If


        Catch

            ' Any exception closes the shared connection.
            If Not client Is Nothing AndAlso client.IsOpen Then client.ComExit(0)

            ' The field is dropped.
            client = Nothing

        End Try

        ' 0 or 1.
        Return result


    End Function


    ''' <summary>
    ''' レジマスタ取得
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="regiCode"></param>
    ''' <returns></returns>
    Public Shared Function GetRegisterServiceMaster(Optional ByVal storeCode As Integer = 0, Optional ByVal regiCode As Integer = 0, Optional ByVal ip As String = "192.168.16.100", Optional ByVal port As Integer = 11012, Optional ByVal key As String = "YOUR_COMM_KEY", Optional ByVal id As String = "97", Optional ByVal pw As String = "97") As Integer

        ' Failure by default for kind 9.
        Dim result As Integer = 1   '失敗

        Try

            ' Requires an open shared client.
            If Not client Is Nothing AndAlso client.IsOpen Then

                ' マスタ種別
                Dim masterId As Integer = 9 'レジマスタ

                ' マスタ更新日時＆バージョン取得
                Dim sendString = "GET_MASTER_VERSION" & vbTab & masterId.ToString()

                ' Receives the server version for kind 9.
                Dim response As String = Nothing

                ' マスタ更新日時＆バージョン取得
                client.GetResponse(sendString, response, 60000)

                ' 返信文字列が存在する場合
                If Not response Is Nothing AndAlso response.Length > 0 Then

                    ' 受信したサーバーデータ更新日時＆バージョン
                    Dim serverVersion As Double = 0.0
                    ' Needs a numeric reply.
                    If Double.TryParse(response, serverVersion) Then

                        ' ローカルデータ更新日時＆バージョン取得
                        Dim localVersion As Double = 0.0
                        ' Reads the local version for kind 9.
                        DB.GetVersion(masterId, localVersion)

                        ' マスタDBファイル名
                        Dim fileName As String = DB.registerServicePath(0)

                        ' Same download-or-upload decision.
                        If (localVersion <= 0.0 AndAlso serverVersion > 0.0) OrElse localVersion < serverVersion Then
                            ' ローカルデータ取得状況が取得なし（新品の場合「0」）、かつ、
                            ' サーバーデータ状況が取得できていたら、または、
                            ' サーバーデータ状況の方が新しければ、マスタを取得する

                            ' マスタ取得コマンド
                            sendString = "GET_NEW_REGISTERSERVICE"

                            ' Cleared before the register service request.
                            response = Nothing
                            ' Asks for the whole file.
                            client.GetResponse(sendString, response, 180000)

                            ' 返信文字列が存在する場合
                            If Not response Is Nothing AndAlso response.Length > 2 Then

                                ' Backup for registerServicePath(0).
                                Dim backupFile As String = fileName & ".oldtemp"  ' 前回ファイル名

                                ' マスタ差分データの更新前バックアップを行う
                                If System.IO.File.Exists(fileName) Then

                                    ' 前回データをコピー
                                    System.IO.File.Copy(fileName, backupFile, True)

                                End If

                                ' 返信文字列からコマンド部分を除き、Base64文字列をバイト配列に変換する
                                Dim datas As Byte() = Convert.FromBase64String(response.Substring(3))

                                ' マスタDBファイルを書き込む
                                Dim readResult As Integer = FileIO.WriteFile(fileName, Compress.Decompress(datas), False)
                                ' The file is opened with DB.OpenRegisterServiceMaster only after
                                ' a good write.
                                If readResult = 0 Then

                                    ' マスタDBファイルを開く
                                    readResult = DB.OpenRegisterServiceMaster(fileName)

                                End If

                                ' A failure restores the earlier file.
                                If readResult <> 0 Then

                                    ' 前回データが存在する場合、戻す
                                    If System.IO.File.Exists(backupFile) Then

                                        ' Copies the backup back.
                                        System.IO.File.Copy(backupFile, fileName, True)

                                    End If

                                End If

                                ' Deletes the backup on both outcomes.
                                If System.IO.File.Exists(backupFile) Then

                                    ' 前回ファイルが存在したら削除する
                                    System.IO.File.Delete(backupFile)

                                End If

                                ' Advances the stored version only on success.
                                If readResult = 0 Then

                                    ' ----------------------------------------------------------
                                    ' マスタ値の最終更新日更新
                                    DB.PutVersion(masterId, serverVersion)

                                End If

                            End If

                        ElseIf localVersion > 0.0 AndAlso localVersion > serverVersion Then
                            ' ローカルデータ取得状況が、サーバーデータ状況を超過したら、
                            ' ローカルのマスタをサーバーへ送信する

                            ' マスタDBファイルを読み込む
                            Dim datas As Byte() = FileIO.ReadFile(fileName, False)

                            ' マスタDBファイルを圧縮
                            Dim compressDatas = Compress.Compress(datas)

                            ' マスタDBファイルをBase64文字列に変換する
                            Dim putDatas = Convert.ToBase64String(compressDatas)

                            ' Upload of the local kind 9 file.
                            If Not client Is Nothing AndAlso client.IsOpen Then

                                ' Sent as one Base64 field.
                                sendString = "PUT_NEW_REGISTERSERVICE" & vbTab & putDatas

                                ' Cleared before the upload.
                                response = Nothing
                                ' The reply gates the version push.
                                client.GetResponse(sendString, response, 180000)

                                ' Requires an exact ResOK.
                                If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                    ' マスタ更新日時＆バージョン送信
                                    sendString = "PUT_MASTER_VERSION" & vbTab & masterId.ToString() & vbTab & localVersion.ToString()

                                    ' Cleared before the version push.
                                    response = Nothing
                                    ' Sends kind 9 with localVersion.
                                    client.GetResponse(sendString, response, 180000)

                                    ' Checks acceptance of the version push.
                                    If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                        ' Upload success for kind 9.
                                        result = 0

                                    End If

                                End If

                            End If

                        End If

                    End If

                    ' Set once a version reply was received.
                    result = 0

                End If

            End If


        Catch

            ' Any exception closes the shared connection.
            If Not client Is Nothing AndAlso client.IsOpen Then client.ComExit(0)

            ' The field is dropped.
            client = Nothing

        End Try

        ' 0 or 1.
        Return result


    End Function


    ''' <summary>
    ''' 商品マスタ追加取得
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="regiCode"></param>
    ''' <returns></returns>
    Public Shared Function GetGoodsSubMaster(Optional ByVal storeCode As Integer = 0, Optional ByVal regiCode As Integer = 0, Optional ByVal ip As String = "192.168.16.100", Optional ByVal port As Integer = 11012, Optional ByVal key As String = "YOUR_COMM_KEY", Optional ByVal id As String = "97", Optional ByVal pw As String = "97") As Integer

        ' Failure by default for kind 10.
        Dim result As Integer = 1   '失敗

        Try

            ' Requires an open shared client.
            If Not client Is Nothing AndAlso client.IsOpen Then

                ' マスタ種別
                Dim masterId As Integer = 10 '商品マスタ追加

                ' マスタ更新日時＆バージョン取得
                Dim sendString = "GET_MASTER_VERSION" & vbTab & masterId.ToString()

                ' Receives the server version for kind 10.
                Dim response As String = Nothing

                ' マスタ更新日時＆バージョン取得
                client.GetResponse(sendString, response, 60000)

                ' 返信文字列が存在する場合
                If Not response Is Nothing AndAlso response.Length > 0 Then

                    ' 受信したサーバーデータ更新日時＆バージョン
                    Dim serverVersion As Double = 0.0
                    ' Needs a numeric reply.
                    If Double.TryParse(response, serverVersion) Then

                        ' ローカルデータ更新日時＆バージョン取得
                        Dim localVersion As Double = 0.0
                        ' Kind 10 uses goodsPath(4), while kind 1 uses goodsPath(0). The two files
                        ' carry separate version numbers and sync on their own.
                        DB.GetVersion(masterId, localVersion)

                        ' マスタDBファイル名
                        Dim fileName As String = DB.goodsPath(4)

                        ' Same download-or-upload decision.
                        If (localVersion <= 0.0 AndAlso serverVersion > 0.0) OrElse localVersion < serverVersion Then
                            ' ローカルデータ取得状況が取得なし（新品の場合「0」）、かつ、
                            ' サーバーデータ状況が取得できていたら、または、
                            ' サーバーデータ状況の方が新しければ、マスタを取得する

                            ' マスタ取得コマンド
                            sendString = "GET_NEW_GOODSSUB"

                            ' Cleared before the goods sub request.
                            response = Nothing
                            ' Asks for the whole file.
                            client.GetResponse(sendString, response, 180000)

                            ' 返信文字列が存在する場合
                            If Not response Is Nothing AndAlso response.Length > 2 Then

                                ' Backup for goodsPath(4).
                                Dim backupFile As String = fileName & ".oldtemp"  ' 前回ファイル名

                                ' マスタ差分データの更新前バックアップを行う
                                If System.IO.File.Exists(fileName) Then

                                    ' 前回データをコピー
                                    System.IO.File.Copy(fileName, backupFile, True)

                                End If

                                ' 返信文字列からコマンド部分を除き、Base64文字列をバイト配列に変換する
                                Dim datas As Byte() = Convert.FromBase64String(response.Substring(3))

                                ' マスタDBファイルを書き込む
                                Dim readResult As Integer = FileIO.WriteFile(fileName, Compress.Decompress(datas), False)
                                ' The file is opened with DB.OpenGoodsSubMaster only after a good
                                ' write. Unlike goodsPath(0), no DB.copy follows.
                                If readResult = 0 Then
                                    ' マスタDBファイルを開く
                                    readResult = DB.OpenGoodsSubMaster(fileName)

                                End If

                                ' A failure restores the earlier file.
                                If readResult <> 0 Then

                                    ' 前回データが存在する場合、戻す
                                    If System.IO.File.Exists(backupFile) Then

                                        ' Copies the backup back.
                                        System.IO.File.Copy(backupFile, fileName, True)

                                    End If

                                End If


                                ' Deletes the backup on both outcomes.
                                If System.IO.File.Exists(backupFile) Then

                                    ' 前回ファイルが存在したら削除する
                                    System.IO.File.Delete(backupFile)

                                End If


                                ' Advances the stored version only on success.
                                If readResult = 0 Then

                                    ' ----------------------------------------------------------
                                    ' マスタ値の最終更新日更新
                                    DB.PutVersion(masterId, serverVersion)

                                End If

                            End If

                        ElseIf localVersion > 0.0 AndAlso localVersion > serverVersion Then
                            ' ローカルデータ取得状況が、サーバーデータ状況を超過したら、
                            ' ローカルのマスタをサーバーへ送信する

                            ' マスタDBファイルを読み込む
                            Dim datas As Byte() = FileIO.ReadFile(fileName, False)

                            ' マスタDBファイルを圧縮
                            Dim compressDatas = Compress.Compress(datas)

                            ' マスタDBファイルをBase64文字列に変換する
                            Dim putDatas = Convert.ToBase64String(compressDatas)

                            ' Upload of goodsPath(4).
                            If Not client Is Nothing AndAlso client.IsOpen Then

                                ' Sent as one Base64 field.
                                sendString = "PUT_NEW_GOODSSUB" & vbTab & putDatas

                                ' Cleared before the upload.
                                response = Nothing
                                ' The reply gates the version push.
                                client.GetResponse(sendString, response, 180000)

                                ' Requires an exact ResOK.
                                If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                    ' マスタ更新日時＆バージョン送信
                                    sendString = "PUT_MASTER_VERSION" & vbTab & masterId.ToString() & vbTab & localVersion.ToString()

                                    ' Cleared before the version push.
                                    response = Nothing
                                    ' Sends kind 10 with localVersion.
                                    client.GetResponse(sendString, response, 180000)

                                    ' Checks acceptance of the version push.
                                    If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                        ' Upload success for kind 10.
                                        result = 0

                                    End If

                                End If

                            End If

                        End If

                    End If

                    ' Set once a version reply was received.
                    result = 0

                End If

            End If


        Catch

            ' Any exception closes the shared connection.
            If Not client Is Nothing AndAlso client.IsOpen Then client.ComExit(0)

            ' The field is dropped.
            client = Nothing

        End Try

        ' 0 or 1.
        Return result


    End Function

    ''' <summary>
    ''' 特売日マスタ取得
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="regiCode"></param>
    ''' <returns></returns>
    Public Shared Function GetChangePriceMaster(Optional ByVal storeCode As Integer = 0, Optional ByVal regiCode As Integer = 0, Optional ByVal ip As String = "192.168.16.100", Optional ByVal port As Integer = 11012, Optional ByVal key As String = "YOUR_COMM_KEY", Optional ByVal id As String = "97", Optional ByVal pw As String = "97") As Integer

        ' Failure by default for kind 12.
        Dim result As Integer = 1   '失敗

        Try

            ' Requires an open shared client.
            If Not client Is Nothing AndAlso client.IsOpen Then

                ' マスタ種別
                Dim masterId As Integer = 12 '特売日マスタ

                ' マスタ更新日時＆バージョン取得
                Dim sendString = "GET_MASTER_VERSION" & vbTab & masterId.ToString()

                ' Receives the server version for kind 12.
                Dim response As String = Nothing

                ' マスタ更新日時＆バージョン取得
                client.GetResponse(sendString, response, 60000)

                ' 返信文字列が存在する場合
                If Not response Is Nothing AndAlso response.Length > 0 Then

                    ' 受信したサーバーデータ更新日時＆バージョン
                    Dim serverVersion As Double = 0.0
                    ' Needs a numeric reply.
                    If Double.TryParse(response, serverVersion) Then

                        ' ローカルデータ更新日時＆バージョン取得
                        Dim localVersion As Double = 0.0
                        ' Reads the local version for kind 12.
                        DB.GetVersion(masterId, localVersion)

                        ' マスタDBファイル名
                        Dim fileName As String = DB.changePricePath(0)

                        ' Same download-or-upload decision.
                        If (localVersion <= 0.0 AndAlso serverVersion > 0.0) OrElse localVersion < serverVersion Then
                            ' ローカルデータ取得状況が取得なし（新品の場合「0」）、かつ、
                            ' サーバーデータ状況が取得できていたら、または、
                            ' サーバーデータ状況の方が新しければ、マスタを取得する

                            ' マスタ取得コマンド
                            sendString = "GET_NEW_CHANGEPRICEMASTER"

                            ' Cleared before the change price request.
                            response = Nothing
                            ' Asks for the whole file.
                            client.GetResponse(sendString, response, 180000)

                            ' 返信文字列が存在する場合
                            If Not response Is Nothing AndAlso response.Length > 2 Then

                                ' Backup for changePricePath(0).
                                Dim backupFile As String = fileName & ".oldtemp"  ' 前回ファイル名

                                ' マスタ差分データの更新前バックアップを行う
                                If System.IO.File.Exists(fileName) Then

                                    ' 前回データをコピー
                                    System.IO.File.Copy(fileName, backupFile, True)

                                End If

                                ' 返信文字列からコマンド部分を除き、Base64文字列をバイト配列に変換する
                                Dim datas As Byte() = Convert.FromBase64String(response.Substring(3))

                                ' マスタDBファイルを書き込む
                                Dim readResult As Integer = FileIO.WriteFile(fileName, Compress.Decompress(datas), False)
                                ' The file is opened with DB.OpenChangePriceMaster only after a
                                ' good write.
                                If readResult = 0 Then
                                    ' マスタDBファイルを開く
                                    readResult = DB.OpenChangePriceMaster(fileName)

                                End If

                                ' A failure restores the earlier file.
                                If readResult <> 0 Then

                                    ' 前回データが存在する場合、戻す
                                    If System.IO.File.Exists(backupFile) Then

                                        ' Copies the backup back.
                                        System.IO.File.Copy(backupFile, fileName, True)

                                    End If

                                End If

                                ' Deletes the backup on both outcomes.
                                If System.IO.File.Exists(backupFile) Then

                                    ' 前回ファイルが存在したら削除する
                                    System.IO.File.Delete(backupFile)

                                End If


                                ' Advances the stored version only on success.
                                If readResult = 0 Then

                                    ' ----------------------------------------------------------
                                    ' マスタ値の最終更新日更新
                                    DB.PutVersion(masterId, serverVersion)

                                End If

                            End If

                        ElseIf localVersion > 0.0 AndAlso localVersion > serverVersion Then
                            ' ローカルデータ取得状況が、サーバーデータ状況を超過したら、
                            ' ローカルのマスタをサーバーへ送信する

                            ' マスタDBファイルを読み込む
                            Dim datas As Byte() = FileIO.ReadFile(fileName, False)

                            ' マスタDBファイルを圧縮
                            Dim compressDatas = Compress.Compress(datas)

                            ' マスタDBファイルをBase64文字列に変換する
                            Dim putDatas = Convert.ToBase64String(compressDatas)

                            ' Upload of the local kind 12 file.
                            If Not client Is Nothing AndAlso client.IsOpen Then

                                ' Sent as one Base64 field.
                                sendString = "PUT_NEW_CHANGEPRICEMASTER" & vbTab & putDatas

                                ' Cleared before the upload.
                                response = Nothing
                                ' The reply gates the version push.
                                client.GetResponse(sendString, response, 180000)

                                ' Requires an exact ResOK.
                                If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                    ' マスタ更新日時＆バージョン送信
                                    sendString = "PUT_MASTER_VERSION" & vbTab & masterId.ToString() & vbTab & localVersion.ToString()

                                    ' Cleared before the version push.
                                    response = Nothing
                                    ' Sends kind 12 with localVersion.
                                    client.GetResponse(sendString, response, 180000)

                                    ' Checks acceptance of the version push.
                                    If response IsNot Nothing AndAlso response = ComCommands.ResOK Then

                                        ' Upload success for kind 12.
                                        result = 0

                                    End If

                                End If

                            End If

                        End If

                    End If

                    ' Set once a version reply was received.
                    result = 0

                End If

            End If


        Catch

            ' Any exception closes the shared connection.
            If Not client Is Nothing AndAlso client.IsOpen Then client.ComExit(0)

            ' The field is dropped.
            client = Nothing

        End Try

        ' 0 or 1.
        Return result


    End Function

    ''' <summary>
    ''' 外部連動売上伝票書込
    ''' </summary>
    ''' <param name="storeCode"></param>
    ''' <param name="regiCode"></param>
    ''' <param name="connectIp"></param>
    ''' <param name="connectPort"></param>
    ''' <returns></returns>
    Public Shared Function PutOutStoreMaster(ByVal storeCode As Integer, ByVal regiCode As Integer, Optional connectIp As String = Nothing, Optional connectPort As Integer = 0) As Integer

        Dim result As Integer = 1   '失敗

        Return result


    End Function

End Class
