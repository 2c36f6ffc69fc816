' Wraps shared in-memory DataSets for member prices, member mail addresses, users and time cards
' behind static functions that read, filter and write them back through OleDb data adapters. Each
' function first checks a readiness flag (objFlg, mailFlg or timecardFlg must be 0) and that its
' DataSets exist. It then works on the tables under a lock object: syncObject for price, member
' and user data, syncMail around the mail-number table, and syncTimecard for time cards. Reads use
' DataTable.Select with filter strings built from the arguments. Writes change rows in memory,
' attach an OleDbCommandBuilder to the adapter, and push every pending change with
' DataAdapter.Update. Failures are caught, logged with a numeric code through MyLog, and reported
' through the return value instead of being thrown.
Imports System.Data.OleDb

Partial Public Class DB
#Region "フィールド"

#End Region

#Region "会員価格ファイル情報を得る"
    ''' <summary>
    ''' 会員価格ファイル情報を得る
    ''' </summary>
    ''' <param name="buf">
    ''' 会員価格ファイルイメージ
    ''' </param>
    ''' <returns>
    ''' 0:正常
    ''' 13325:ファイル処理エラー（ログにエラー内容を記録）
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetMemberPriceFile(ByRef buf As Byte()) As Integer

        ' The lock is held for the whole call, so this file read never overlaps another function
        ' here that takes syncObject.
        SyncLock syncObject

            ' -1 is returned when objFlg is not 0, and buf is then left exactly as the caller
            ' passed it.
            Dim rtn As Integer = -1

            If objFlg = 0 Then

                Try
                    ' memberPath(4) names the file and False is passed through to FileIO.ReadFile.
                    ' buf is replaced only if the read returns normally.
                    buf = FileIO.ReadFile(memberPath(4), False)
                    rtn = 0

                Catch ex As Exception
                    ' Any exception from the read maps to 13325, and buf keeps its earlier value.
                    rtn = 13325

                    'エラーログ
                    MyLog.WriteLog(rtn & ":" & ex.Message, MyLog.LogType.Err)
                End Try

            End If

            ' Returning inside SyncLock is fine, because the lock is released as control leaves
            ' the block.
            Return rtn

        End SyncLock

    End Function

#End Region

#Region "会員価格リストを得る"
    ''' <summary>
    ''' 会員価格リストを得る
    ''' </summary>
    ''' <param name="memberPriceDR">
    ''' 商品一覧データロウ配列データ
    ''' </param>
    ''' <param name="itemCount">
    ''' 明細情報件数
    ''' </param>
    ''' <returns>
    ''' 0:正常
    ''' 13326:エラー（ログにエラー内容を記録）
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetMemberPriceList(ByRef memberPriceDR As DataRow(), ByRef itemCount As Integer()) As Integer

        ' Holding syncObject keeps the master list and the detail counts consistent with each
        ' other while other functions write.
        SyncLock syncObject

            ' -1 also covers an empty master table. rtn is then never set to 0, and both ByRef
            ' arguments stay untouched.
            Dim rtn As Integer = -1

            If objFlg = 0 AndAlso _memberPriceDataSet IsNot Nothing AndAlso _
              _memberPriceItemDataSet IsNot Nothing Then
                Try
                    ' A Nothing filter selects every master row. Sorting by MemberPriceCode fixes
                    ' the order that itemCount follows slot by slot.
                    Dim dr As DataRow() = _memberPriceDataSet.Tables("MemberPriceMaster").Select(Nothing, _
                                                                                                "MemberPriceCode ASC")
                    If dr IsNot Nothing AndAlso dr.Length > 0 Then
                        memberPriceDR = dr
                        ' ReDim without Preserve gives a fresh array with one slot per master row
                        ' and discards whatever the caller passed.
                        ReDim itemCount(dr.Length - 1)

                        For idx As Integer = 0 To dr.Length - 1
                            ' Counts the detail rows whose MemberPriceCode equals this master
                            ' row's code as text. For example, master codes 10 and 20 with 3 and 0
                            ' goods give itemCount = {3, 0}.
                            Dim ddr As DataRow() = _memberPriceItemDataSet.Tables("MemberPriceGoods").Select( _
                                  "MemberPriceCode='" & dr(idx)("MemberPriceCode").ToString & "'", "Idx ASC")

                            If ddr IsNot Nothing AndAlso ddr.Length > 0 Then
                                itemCount(idx) = ddr.Length
                            Else
                                ' Select returns an empty array rather than Nothing when nothing
                                ' matches, so this branch is the normal case for a price with no
                                ' goods.
                                itemCount(idx) = 0
                            End If
                        Next

                        rtn = 0
                    End If

                Catch ex As Exception
                    ' Any failure while selecting or counting maps to 13326, and the ByRef
                    ' arguments may already be partly filled.
                    rtn = 13326

                    'エラーログ
                    MyLog.WriteLog(rtn & ":" & ex.Message, MyLog.LogType.Err)
                End Try

            End If

            Return rtn

        End SyncLock

    End Function
#End Region

#Region "会員価格情報を得る(登録用)"
    ''' <summary>
    ''' 会員価格情報を得る(登録用)
    ''' </summary>
    ''' <param name="memberPriceCode">
    ''' 会員価格コード
    ''' </param>
    ''' <param name="memberPriceDR">
    ''' 商品一覧データロウ
    ''' </param>
    ''' <param name="memberPriceItemDR">
    ''' 商品一覧明細データロウ配列データ
    ''' </param>
    ''' <returns>
    ''' 0:正常
    ''' 13327:エラー（ログにエラー内容を記録）
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetMemberPriceInfo(ByVal memberPriceCode As Double, _
                                              ByRef memberPriceDR As DataRow, _
                                              ByRef memberPriceItemDR As DataRow()) As Integer

        ' Locked so that the master row and its detail rows are read from the same state.
        SyncLock syncObject

            ' -1 is returned when the guard fails or no master row has this code, and both outputs
            ' are then left unchanged.
            Dim rtn As Integer = -1

            If objFlg = 0 AndAlso _memberPriceDataSet IsNot Nothing AndAlso _
              _memberPriceItemDataSet IsNot Nothing Then
                Try
                    ' The Double code is turned into text for the filter, so 123 becomes '123' and
                    ' the match depends on the column comparing equal to that text.
                    Dim dr As DataRow() = _memberPriceDataSet.Tables("MemberPriceMaster").Select( _
                                          "MemberPriceCode = '" & memberPriceCode.ToString & "'")
                    If dr IsNot Nothing AndAlso dr.Length > 0 Then
                        ' If several master rows share the code, only the first one found is
                        ' returned.
                        memberPriceDR = dr(0)

                        ' Details are ordered by Idx, which AddMemberPriceInfo sets to each good's
                        ' position in its input arrays. Goods therefore come back in the order
                        ' they were saved.
                        Dim item As DataRow() = _memberPriceItemDataSet.Tables("MemberPriceGoods").Select( _
                              "MemberPriceCode='" & memberPriceCode.ToString & "'", "Idx ASC")

                        ' This can be an empty array for a price with no goods, and that still
                        ' counts as success.
                        memberPriceItemDR = item
                        rtn = 0
                    End If

                Catch ex As Exception
                    ' Any failure maps to 13327, and it is logged with the exception message.
                    rtn = 13327

                    'エラーログ
                    MyLog.WriteLog(rtn & ":" & ex.Message, MyLog.LogType.Err)
                End Try

            End If

            Return rtn

        End SyncLock

    End Function
#End Region

#Region "会員価格情報を登録する"
    ''' <summary>
    ''' 会員価格を登録する
    ''' </summary>
    ''' <param name="memberPriceCode">
    ''' 会員価格コード
    ''' </param>
    ''' <param name="storeCode">
    ''' 店コード
    ''' </param>
    ''' <param name="startPeriod">
    ''' 適用期間(開始)
    ''' </param>
    ''' <param name="endPeriod">
    ''' 適用期間(終了)
    ''' </param>
    ''' <param name="dayOfWeek">
    ''' 有効曜日
    ''' </param>
    ''' <param name="startTime">
    ''' 開始時間
    ''' </param>
    ''' <param name="endTime">
    ''' 終了時間
    ''' </param>
    ''' <param name="memberPriceCaption">
    ''' 会員価格名
    ''' </param>
    ''' <param name="goodsCode">
    ''' 明細コード
    ''' </param>
    ''' <param name="memberPricePrice">
    ''' 個別(税抜き)
    ''' </param>
    ''' <param name="memberPriceCasePrice">
    ''' 単位(税抜き)
    ''' </param>
    ''' <param name="mailMemberPricePrice">
    ''' メール配信用会員価格(税抜き)
    ''' </param>
    ''' <param name="mailMemberPriceCasePrice">
    ''' メール配信用会員価格ケース(税抜き)
    ''' </param>
    ''' <param name="proMemberPricePrice">
    ''' 販促ポスター用会員価格(税抜き)
    ''' </param>
    ''' <param name="proMemberPriceCasePrice">
    ''' 販促ポスター用会員価格ケース(税抜き)
    ''' </param>
    ''' <param name="memberPricePoint">
    ''' 個別(ポイント)
    ''' </param>
    ''' <param name="memberPriceCasePoint">
    ''' 単位(ポイント)
    ''' </param>
    ''' <param name="mailMemberPricePoint">
    ''' メール配信用会員価格(ポイント)
    ''' </param>
    ''' <param name="mailMemberPriceCasePoint">
    ''' メール配信用会員価格(ケース)(ポイント)
    ''' </param>
    ''' <param name="proMemberPricePoint">
    ''' 販促ポスター用会員価格(ポイント)
    ''' </param>
    ''' <param name="proMemberPriceCasePoint">
    ''' 販促ポスター用会員価格ケース(ポイント)
    ''' </param>
    ''' <returns>
    ''' 0:正常
    ''' 13328:エラー（ログにエラー内容を記録）
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function AddMemberPriceInfo( _
                            ByVal memberPriceCode As Double, _
                            ByVal storeCode As Integer, _
                            ByVal startPeriod As Date, _
                            ByVal endPeriod As Date, _
                            ByVal dayOfWeek As Integer, _
                            ByVal startTime As DateTime, _
                            ByVal endTime As DateTime, _
                            ByVal memberPriceCaption As String, _
                            ByVal goodsCode As Double(), _
                            ByVal memberPricePrice As Double(),
                            ByVal memberPriceCasePrice As Double(),
                            ByVal mailMemberPricePrice As Double(),
                            ByVal mailMemberPriceCasePrice As Double(),
                            ByVal proMemberPricePrice As Double(),
                            ByVal proMemberPriceCasePrice As Double(),
                            ByVal memberPricePoint As Integer(),
                            ByVal memberPriceCasePoint As Integer(),
                            ByVal mailMemberPricePoint As Integer(),
                            ByVal mailMemberPriceCasePoint As Integer(),
                            ByVal proMemberPricePoint As Integer(),
                            ByVal proMemberPriceCasePoint As Integer()) As Integer


        ' The lock covers both tables and both adapter updates, so no reader sees a master row
        ' without its rewritten details.
        SyncLock syncObject
            Dim rtn As Integer = -1

            ' A code of 0 or below is rejected here, and -1 is returned without touching any
            ' table.
            If objFlg = 0 AndAlso _memberPriceDataSet IsNot Nothing AndAlso _
                memberPriceCode > 0 AndAlso _memberPriceItemDataSet IsNot Nothing Then

                Try
                    'マスタテーブルの更新
                    Dim dr As DataRow() = _memberPriceDataSet.Tables("MemberPriceMaster").Select( _
                                          "MemberPriceCode='" & memberPriceCode.ToString & "'")

                    Dim memberPriceDR As DataRow

                    ' An existing master row is updated in place. Otherwise a new row is created
                    ' and all fields below are written to it.
                    If dr IsNot Nothing AndAlso dr.Length > 0 Then
                        '更新
                        memberPriceDR = dr(0)
                    Else
                        '新規追加
                        memberPriceDR = _memberPriceDataSet.Tables("MemberPriceMaster").NewRow
                        ' The row is added to the table first and keyed right after. The adapter
                        ' Update further down sends it as an insert.
                        _memberPriceDataSet.Tables("MemberPriceMaster").Rows.Add(memberPriceDR)
                        memberPriceDR("MemberPriceCode") = memberPriceCode
                    End If

                    ' A store code of 0 means no store and is stored as NULL.
                    If storeCode <> 0 Then
                        memberPriceDR("StoreCode") = storeCode
                    Else
                        memberPriceDR("StoreCode") = DBNull.Value
                    End If

                    ' Every save sets Disenabled to False, so saving a disabled price enables it
                    ' again.
                    memberPriceDR("Disenabled") = False

                    memberPriceDR("StartPeriod") = startPeriod
                    memberPriceDR("EndPeriod") = endPeriod
                    ' A weekday value of -1 means no weekday restriction and is stored as NULL.
                    If dayOfWeek <> -1 Then
                        memberPriceDR("DayOfWeek") = dayOfWeek
                    Else
                        memberPriceDR("DayOfWeek") = DBNull.Value
                    End If

                    ' In VB, comparing a DateTime with Nothing tests for the default DateTime
                    ' value. That default is stored as NULL, and any other time is stored as
                    ' given.
                    If startTime <> Nothing Then
                        memberPriceDR("StartTime") = startTime
                    Else
                        memberPriceDR("StartTime") = DBNull.Value
                    End If

                    ' Same rule as StartTime: the default DateTime value becomes NULL.
                    If endTime <> Nothing Then
                        memberPriceDR("EndTime") = endTime
                    Else
                        memberPriceDR("EndTime") = DBNull.Value
                    End If

                    ' The caption is written as passed, including Nothing or empty text.
                    memberPriceDR("Caption") = memberPriceCaption


                    '明細テーブルの更新
                    Dim ddr As DataRow() = _memberPriceItemDataSet.Tables("MemberPriceGoods").Select( _
                                            "MemberPriceCode='" & memberPriceCode & "'")

                    '既存の明細を物理削除する
                    If ddr IsNot Nothing AndAlso ddr.Length > 0 Then
                        ' All existing goods for this code are marked deleted first. The saved
                        ' list then holds exactly the goods in the arrays passed in, and an empty
                        ' or mismatched goodsCode leaves the price with no goods.
                        For idx As Integer = 0 To ddr.Length - 1
                            ' Delete marks a stored row as Deleted, and the DELETE reaches the
                            ' database only at the detail adapter Update below.
                            ddr(idx).Delete()
                        Next
                    End If

                    '会員価格明細情報が設定されていたら
                    If goodsCode IsNot Nothing AndAlso goodsCode.Length > 0 AndAlso _
                        memberPricePrice IsNot Nothing AndAlso _
                        memberPricePrice.Length = goodsCode.Length Then

                        ' Only the lengths of goodsCode and memberPricePrice are compared. Every
                        ' other price and point array is read with the same idx, so each needs at
                        ' least goodsCode.Length elements, or the exception is caught and reported
                        ' as 13328.
                        For idx As Integer = 0 To goodsCode.Length - 1

                            '既に登録済みの場合
                            ddr = _memberPriceItemDataSet.Tables("MemberPriceGoods").Select( _
                                            "MemberPriceCode='" & memberPriceCode & "' AND " & _
                                            "GoodsCode='" & goodsCode(idx) & "'")

                            Dim detailDR As DataRow

                            ' Select skips rows already marked Deleted, so this branch matches
                            ' only a row added earlier in this same loop, which happens when
                            ' goodsCode repeats a code. For example, codes {5, 5} leave one row
                            ' for 5 that carries the second entry's values and Idx 1.
                            If ddr IsNot Nothing AndAlso ddr.Length > 0 Then
                                '更新
                                detailDR = ddr(0)
                            Else
                                '新規追加
                                detailDR = _memberPriceItemDataSet.Tables("MemberPriceGoods").NewRow
                                ' Attached before its key columns are set, the same order used for
                                ' the master row.
                                _memberPriceItemDataSet.Tables("MemberPriceGoods").Rows.Add(detailDR)
                                detailDR("MemberPriceCode") = memberPriceCode
                                detailDR("GoodsCode") = goodsCode(idx)
                            End If

                            detailDR("Price") = memberPricePrice(idx)
                            detailDR("CasePrice") = memberPriceCasePrice(idx)
                            detailDR("MailPrice") = mailMemberPricePrice(idx)
                            detailDR("MailCasePrice") = mailMemberPriceCasePrice(idx)
                            ' Idx stores the position in the input arrays, and readers sort the
                            ' goods by it.
                            detailDR("Idx") = idx
                            detailDR("Point") = memberPricePoint(idx)
                            detailDR("CasePoint") = memberPriceCasePoint(idx)
                            detailDR("MailPoint") = mailMemberPricePoint(idx)
                            detailDR("MailCasePoint") = mailMemberPriceCasePoint(idx)
                            detailDR("ProPrice") = proMemberPricePrice(idx)
                            detailDR("ProCasePrice") = proMemberPriceCasePrice(idx)
                            detailDR("ProPoint") = proMemberPricePoint(idx)
                            detailDR("ProCasePoint") = proMemberPriceCasePoint(idx)
                        Next

                    End If

                    '一括更新
                    Dim oldCmdBuilder As New OleDb.OleDbCommandBuilder
                    ' With its DataAdapter set, the builder supplies insert, update and delete
                    ' commands derived from the adapter's SELECT. Update then applies every
                    ' pending master change.
                    oldCmdBuilder.DataAdapter = _memberPriceDataAdapter
                    _memberPriceDataAdapter.Update(_memberPriceDataSet, "MemberPriceMaster")

                    ' The same builder is pointed at the detail adapter, so the detail table gets
                    ' its own generated commands before its deletes and inserts are sent.
                    oldCmdBuilder.DataAdapter = _memberPriceItemDataAdapter
                    _memberPriceItemDataAdapter.Update(_memberPriceItemDataSet, "MemberPriceGoods")
                    ' 0 is returned only after both Update calls have returned.
                    rtn = 0

                Catch ex As OleDb.OleDbException
                    ' Database errors and all other exceptions get the same code 13328 and are
                    ' logged the same way.
                    rtn = 13328

                    'エラーログ
                    MyLog.WriteLog(rtn & ":" & ex.Message, MyLog.LogType.Err)

                Catch ex As Exception
                    rtn = 13328

                    'エラーログ
                    MyLog.WriteLog(rtn & ":" & ex.Message, MyLog.LogType.Err)
                End Try
            End If

            Return rtn

        End SyncLock
    End Function
#End Region

#Region "会員価格情報の存在チェック"
    ''' <summary>
    ''' 会員価格情報の存在チェック
    ''' </summary>
    ''' <param name="memberPriceCode">
    ''' 会員価格コード
    ''' </param>
    ''' <returns>
    ''' True:存在している
    ''' False:存在しない
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function ExistsMemberPriceInfo(ByVal memberPriceCode As Double) As Boolean

        ' Taken under syncObject so the check does not run while AddMemberPriceInfo is changing
        ' the master table.
        SyncLock syncObject

            Dim rtn As Boolean = False

            ' A non-positive code, a non-zero objFlg or a missing DataSet all give False, the same
            ' answer as a code that is not there.
            If objFlg = 0 AndAlso _memberPriceDataSet IsNot Nothing AndAlso _
                memberPriceCode > 0 AndAlso _memberPriceItemDataSet IsNot Nothing Then

                Try
                    Dim dr As DataRow() = _memberPriceDataSet.Tables("MemberPriceMaster").Select( _
                                          "MemberPriceCode='" & memberPriceCode.ToString & "'")

                    ' One or more matching master rows counts as present.
                    If dr IsNot Nothing AndAlso dr.Length > 0 Then
                        '存在する
                        rtn = True
                    End If

                Catch ex As OleDb.OleDbException
                    'エラーログ
                    MyLog.WriteLog(13329 & ":" & ex.Message, MyLog.LogType.Err)

                Catch ex As Exception
                    'エラーログ
                    MyLog.WriteLog(13329 & ":" & ex.Message, MyLog.LogType.Err)
                End Try

            End If

            ' Failures are logged as 13329 but also return False, so the caller cannot tell them
            ' apart from "not found".
            Return rtn

        End SyncLock
    End Function
#End Region

#Region "会員メールアドレスを登録する"
    ''' <summary>
    ''' 会員メールアドレスを登録する
    ''' </summary>
    ''' <param name="memberCode">
    ''' 会員コード
    ''' </param>
    ''' <param name="mailAcceptNumber">
    ''' メール受付番号
    ''' </param>
    ''' <param name="email">
    ''' Email(返ってくる値)
    ''' </param>
    ''' <returns>
    ''' True：メール登録済みで登録完了
    ''' False：メール登録されず
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function AddMemberMailAddress( _
                            ByVal memberCode As Double, _
                            ByVal mailAcceptNumber As Double, _
                            ByRef email As String) As Boolean

        ' syncObject guards MemberMaster for the whole registration, including the adapter Update.
        SyncLock syncObject

            Dim rtn As Boolean = False

            ' This function is gated by mailFlg instead of objFlg, and it needs both the
            ' mail-number and member DataSets and their adapters.
            If mailFlg = 0 AndAlso _mailNumberDataSet IsNot Nothing AndAlso _
                _mailNumberDataAdapter IsNot Nothing AndAlso _
                _memberDataSet IsNot Nothing AndAlso _
                _memberDataAdapter IsNot Nothing Then

                Try
                    '受付番号よりメール取得
                    Dim mailDR As DataRow() = Nothing
                    ' The mail-number table is read under syncMail, nested inside syncObject, and
                    ' released before the member table is touched.
                    SyncLock syncMail
                        mailDR = _mailNumberDataSet.Tables("MailNumber").Select( _
                                                                             "Number='" & _
                                                                             mailAcceptNumber.ToString & "'")
                    End SyncLock

                    ' An unknown accept number leaves rtn False and changes nothing.
                    If mailDR IsNot Nothing AndAlso mailDR.Length > 0 Then

                        '会員データより該当会員を取得
                        Dim dr As DataRow() = _memberDataSet.Tables("MemberMaster").Select( _
                                              "MemberCode='" & memberCode & "'")

                        ' The member must exist, and the looked-up mail must be non-null and
                        ' longer than two characters, before its shape is checked.
                        If dr IsNot Nothing AndAlso dr.Length > 0 AndAlso _
                            mailDR(0)("E-mail") IsNot DBNull.Value AndAlso _
                            mailDR(0)("E-mail").ToString.Length > 2 Then
                            'メールが取得されている場合
                            Dim mail As String = mailDR(0)("E-mail").ToString
                            Dim idxF As Integer = mail.IndexOf("@")
                            Dim idxL As Integer = mail.LastIndexOf("@")
                            ' A mail is accepted only with exactly one '@' that is not the first
                            ' character and has at least one character after it. So 'a@b' passes,
                            ' while '@b', 'a@' and 'a@b@c' return False without saving.
                            If idxF > 0 AndAlso idxF = idxL AndAlso _
                                            mail.Substring(idxF + 1).Length > 0 Then
                                'メールが正しく取得されている場合
                                'メールをセットする
                                email = mail
                                ' The ByRef email and the member's Email column are set only on
                                ' this accepted path.
                                dr(0)("Email") = mail

                                ' The first registration stamps AcceptDateTime. Later ones keep
                                ' that value and stamp ModifyDateTime instead.
                                If dr(0)("AcceptDateTime") Is DBNull.Value Then
                                    dr(0)("AcceptDateTime") = Now
                                Else
                                    dr(0)("ModifyDateTime") = Now
                                End If

                                ' Records which accept number supplied the address and when it was
                                ' applied.
                                dr(0)("MailNumber") = mailAcceptNumber
                                dr(0)("MailNumberDay") = Now

                                '一括更新
                                Dim oldCmdBuilder As New OleDb.OleDbCommandBuilder
                                ' The builder generates the UPDATE for MemberMaster, and this
                                ' single row edit is sent by Update.
                                oldCmdBuilder.DataAdapter = _memberDataAdapter
                                _memberDataAdapter.Update(_memberDataSet, "MemberMaster")

                                ' True is returned only after Update returns. An exception from
                                ' Update is logged as 13330 and leaves the result False.
                                rtn = True

                            End If

                        End If

                    End If

                Catch ex As OleDb.OleDbException
                    'エラーログ
                    MyLog.WriteLog(13330 & ":" & ex.Message, MyLog.LogType.Err)

                Catch ex As Exception
                    'エラーログ
                    MyLog.WriteLog(13330 & ":" & ex.Message, MyLog.LogType.Err)

                End Try

            End If

            Return rtn

        End SyncLock
    End Function
#End Region

#Region "受付番号からE-mail情報を取得する"
    ''' <summary>
    ''' 受付番号からE-mail情報を取得する
    ''' </summary>
    ''' <param name="memberCode">
    ''' 会員コード
    ''' </param>
    ''' <param name="mailAcceptNumber">
    ''' メール受付番号
    ''' </param>
    ''' <param name="email">
    ''' Email(返ってくる値)
    ''' </param>
    ''' <param name="oldEmail">
    ''' 旧Email(返ってくる値)
    ''' </param>
    ''' <returns>
    ''' True：メール取得成功
    ''' False：失敗
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetMailByAccessNumber( _
                            ByVal memberCode As Double, _
                            ByVal mailAcceptNumber As Double, _
                            ByRef email As String, _
                            ByRef oldEmail As String) As Boolean

        ' This function takes no lock for the whole call. Instead it takes syncMail and then
        ' syncObject, one after the other and never nested.
        Dim rtn As Boolean = False

        ' It uses the same readiness guard as AddMemberMailAddress, and it returns False when that
        ' guard fails.
        If mailFlg = 0 AndAlso _mailNumberDataSet IsNot Nothing AndAlso _
            _mailNumberDataAdapter IsNot Nothing AndAlso _
            _memberDataSet IsNot Nothing AndAlso _
            _memberDataAdapter IsNot Nothing Then
            Try
                '受付番号よりメール取得
                Dim dr As DataRow() = Nothing
                SyncLock syncMail
                    ' Looks up the accept number as text, the same way AddMemberMailAddress does.
                    dr = _mailNumberDataSet.Tables("MailNumber").Select( _
                                                                         "Number='" & _
                                                                         mailAcceptNumber.ToString & "'")
                End SyncLock
                ' True is returned whenever the accept number exists, even when the mail fails the
                ' shape check and email is left unchanged.
                If dr IsNot Nothing AndAlso dr.Length > 0 Then
                    ' ToString turns a DBNull mail into an empty string, which then fails the
                    ' shape check below.
                    Dim mail As String = dr(0)("E-mail").ToString
                    Dim idxF As Integer = mail.IndexOf("@")
                    Dim idxL As Integer = mail.LastIndexOf("@")
                    ' This is the same one-'@' rule that AddMemberMailAddress applies before
                    ' saving.
                    If idxF > 0 AndAlso idxF = idxL AndAlso _
                                mail.Substring(idxF + 1).Length > 0 Then
                        'メールが正しく取得されている場合
                        'メールをセットする
                        email = mail
                    End If

                    '旧メール
                    SyncLock syncObject
                        ' MemberMaster is read under syncObject because AddMemberMailAddress edits
                        ' it under that lock.
                        Dim oldDr As DataRow() = _memberDataSet.Tables("MemberMaster").Select( _
                                                                       "MemberCode='" & memberCode & "'")

                        ' oldEmail is filled only when the member exists and the accept number's
                        ' mail is non-null and over two characters. It receives the member's
                        ' current Email, which is empty text if that column is null.
                        If oldDr IsNot Nothing AndAlso oldDr.Length > 0 AndAlso _
                            dr(0)("E-mail") IsNot DBNull.Value AndAlso _
                            dr(0)("E-mail").ToString.Length > 2 Then
                            oldEmail = oldDr(0)("Email").ToString
                        End If
                    End SyncLock

                    ' Success here means only that the accept number was found.
                    rtn = True
                End If

            Catch ex As OleDb.OleDbException
                'エラーログ
                MyLog.WriteLog(13331 & ":" & ex.Message, MyLog.LogType.Err)

            Catch ex As Exception
                'エラーログ
                MyLog.WriteLog(13331 & ":" & ex.Message, MyLog.LogType.Err)

            End Try

        End If

        Return rtn

    End Function
#End Region

#Region "ユーザー情報を得る"
    ''' <summary>
    ''' ユーザー情報を得る
    ''' </summary>
    ''' <param name="userCode">
    ''' ユーザーコード
    ''' </param>
    ''' <param name="dataRow">
    ''' データロウ
    ''' </param>
    ''' <returns>
    ''' 0:正常
    ''' 13569:処理エラー（ログにエラー内容を記録）
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetUserInfo(ByVal userCode As String, ByRef dataRow As DataRow) As Integer

        ' -1 means the guard failed: objFlg is non-zero or the user DataSet is missing.
        Dim rtn As Integer = -1

        ' Clearing dataRow first means a caller sees Nothing both when the guard fails and when no
        ' user matches.
        dataRow = Nothing
        If objFlg = 0 AndAlso _userDataSet IsNot Nothing Then
            Try
                Dim dr As DataRow()
                SyncLock syncObject
                    ' Only the Select and the pick of the first row are locked. The returned row
                    ' itself stays shared with the table.
                    dr = _userDataSet.Tables("UserMaster").Select( _
                                                                "UserCode='" & userCode & "'")
                    ' If several rows share the code, only the first match is returned.
                    If dr IsNot Nothing AndAlso dr.Length > 0 Then
                        dataRow = dr(0)
                    End If
                End SyncLock
                ' 0 is returned even when no row matched, so callers must check dataRow for
                ' Nothing to tell the two cases apart.
                rtn = 0
            Catch ex As Exception
                rtn = 13569

                'エラーログ
                MyLog.WriteLog(rtn & ":" & ex.Message, MyLog.LogType.Err)
            End Try
        End If


        Return rtn

    End Function
#End Region

#Region "ユーザー情報を得る(一括)"
    ''' <summary>
    ''' ユーザー情報を得る(一括)
    ''' </summary>
    ''' <param name="dataRow">
    '''  データロウ配列データ
    '''</param>
    ''' <returns>
    ''' 0:正常
    ''' 13570:処理エラー（ログにエラー内容を記録）
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetUserInfo(ByRef dataRow As DataRow()) As Integer

        ' Starting at 0 means a non-zero objFlg or a missing DataSet also returns 0, with dataRow
        ' left as Nothing.
        Dim rtn As Integer = 0

        dataRow = Nothing
        If objFlg = 0 AndAlso _userDataSet IsNot Nothing Then
            Try
                Dim dr As DataRow()
                ' A Nothing filter selects every user, sorted by UserCode. This overload reads the
                ' table without taking syncObject.
                dr = _userDataSet.Tables("UserMaster").Select(Nothing, _
                                                            "UserCode ASC")
                ' An empty table leaves dataRow as Nothing instead of an empty array.
                If dr IsNot Nothing AndAlso dr.Length > 0 Then
                    dataRow = dr
                End If
                rtn = 0
            Catch ex As Exception
                ' Any failure maps to 13570, and dataRow then stays Nothing.
                rtn = 13570

                'エラーログ
                MyLog.WriteLog(rtn & ":" & ex.Message, MyLog.LogType.Err)
            End Try
        End If


        Return rtn

    End Function
#End Region

#Region "ユーザー情報を格納するDRを得る"
    ''' <summary>
    ''' ユーザー情報を格納するDRを得る
    ''' </summary>
    ''' <param name="dataRow">
    ''' ユーザー情報DR
    ''' </param>
    ''' <returns>
    ''' 0:正常終了
    ''' 13571:エラー（ログにエラー内容を記録）
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetUserInfoNewDR(ByRef dataRow As DataRow) As Integer

        SyncLock syncObject
            Dim rtn As Integer = -1

            dataRow = Nothing
            If objFlg = 0 AndAlso _userDataSet IsNot Nothing Then
                Try
                    ' NewRow returns a detached row with UserMaster's columns. It is not part of
                    ' the table until PutUserInfo adds it.
                    dataRow = _userDataSet.Tables("UserMaster").NewRow
                    rtn = 0

                Catch ex As Exception
                    ' Any failure maps to 13571, and dataRow stays Nothing.
                    rtn = 13571

                    'エラーログ
                    MyLog.WriteLog(rtn & ":" & ex.Message, MyLog.LogType.Err)
                End Try
            End If

            Return rtn

        End SyncLock

    End Function
#End Region

#Region "ユーザー情報の格納"
    ''' <summary>
    ''' ユーザー情報の格納
    ''' </summary>
    ''' <param name="dataRow">
    ''' ユーザー情報
    ''' </param>
    ''' <returns>
    ''' 0:正常終了
    ''' 13572:エラー（ログにエラー内容を記録）
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function PutUserInfo(ByRef dataRow As DataRow()) As Integer

        SyncLock syncObject
            Dim rtn As Integer = -1

            If objFlg = 0 AndAlso _userDataSet IsNot Nothing Then
                Try
                    ' Select with no arguments returns every current row of UserMaster.
                    Dim dr As DataRow() = _userDataSet.Tables("UserMaster").Select

                    'ユーザー情報は一括で全て更新する
                    If dr IsNot Nothing AndAlso dr.Length > 0 Then
                        ' Every stored user row is marked deleted and then the passed rows are
                        ' added, so the array replaces the table as a whole. Passing Nothing or an
                        ' empty array leaves the table empty after Update.
                        For idx As Integer = 0 To dr.Length - 1
                            dr(idx).Delete()
                        Next

                        ' Rows.Add accepts only detached rows, such as those from
                        ' GetUserInfoNewDR. A row that already belongs to a table makes Add throw,
                        ' and the Catch then rolls everything back.
                        If dataRow IsNot Nothing AndAlso dataRow.Length > 0 Then
                            For idx As Integer = 0 To dataRow.Length - 1
                                _userDataSet.Tables("UserMaster").Rows.Add(dataRow(idx))
                            Next
                        End If
                    Else

                        If dataRow IsNot Nothing AndAlso dataRow.Length > 0 Then
                            ' When the table holds no rows, the passed rows are simply added.
                            For Each dr_ As DataRow In dataRow
                                _userDataSet.Tables("UserMaster").Rows.Add(dr_)
                            Next
                        End If
                    End If
                    Dim oldCmdBuilder As New OleDb.OleDbCommandBuilder
                    oldCmdBuilder.DataAdapter = _userDataAdapter
                    ' One Update sends all the deletes and inserts through commands the builder
                    ' derives from the adapter.
                    oldCmdBuilder.DataAdapter.Update(_userDataSet, "UserMaster")

                    rtn = 0

                Catch ex As Exception
                    rtn = 13572
                    ' On failure, every pending change to UserMaster is undone. The in-memory
                    ' table returns to its last accepted state, which is what the database held
                    ' after the last successful save.
                    _userDataSet.Tables("UserMaster").RejectChanges()

                    'エラーログ
                    MyLog.WriteLog(rtn & ":" & ex.Message, MyLog.LogType.Err)
                End Try
            End If

            Return rtn

        End SyncLock

    End Function
#End Region

#Region "出勤／退勤登録"
    ''' <summary>
    ''' 出勤／退勤登録
    ''' </summary>
    ''' <param name="userCode">
    ''' ユーザコード
    ''' </param>
    ''' <param name="time">
    ''' 登録時刻
    ''' </param>
    ''' <param name="dataRow">
    ''' 月間タイムカード情報
    ''' </param>
    ''' <returns>
    ''' 0:正常
    ''' 13573:エラー（ログにエラー内容を記録）
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function SetTimecard(ByVal userCode As String, ByVal time As String, ByRef dataRow As DataRow()) As Integer

        ' Time cards use their own lock and flag, so they do not wait on syncObject.
        SyncLock syncTimecard
            Dim rtn As Integer = -1

            If timecardFlg = 0 AndAlso _timecardDataSet IsNot Nothing Then
                Try
                    ' time must be 12 digits giving year, month, day, hour and minute, or
                    ' ParseExact throws and 13573 is returned. The parsed value is turned back
                    ' into text with the current culture for the filter.
                    Dim dr As DataRow() = _timecardDataSet.Tables("TimecardMaster").Select( _
                                            "UserCode='" & userCode & "' AND RecordTime='" & DateTime.ParseExact(time, "yyyyMMddHHmm", New Globalization.DateTimeFormatInfo) & "'")

                    ' A punch for a minute that already has a visible row inserts nothing. When
                    ' every row for that minute is flagged DelDT, the first one is made visible
                    ' again.
                    If dr Is Nothing OrElse dr.Length = 0 Then
                        'データがない場合はインサートを実行する
                        dr = Nothing
                        ' A new punch is stored as a visible row (DelDT False) for this user and
                        ' minute and saved right away.
                        Dim newDr As DataRow = _timecardDataSet.Tables("TimecardMaster").NewRow

                        newDr("UserCode") = userCode
                        ' This is parsed from the same text, so it equals the value used in the
                        ' filter above.
                        newDr("RecordTime") = DateTime.ParseExact(time, "yyyyMMddHHmm", New Globalization.DateTimeFormatInfo)
                        newDr("DelDT") = False
                        _timecardDataSet.Tables("TimecardMaster").Rows.Add(newDr)

                        Dim oldCmdBuilder As New OleDb.OleDbCommandBuilder
                        oldCmdBuilder.DataAdapter = _timecardDataAdapter
                        _timecardDataAdapter.Update(_timecardDataSet, "TimecardMaster")
                    ElseIf Array.TrueForAll(dr, Function(r) r("DelDT").Equals(True)) Then
                        dr(0)("DelDT") = False
                        ' Clearing DeleteDay undoes the stamp that DeleteTimecard set when it hid
                        ' the row.
                        dr(0)("DeleteDay") = DBNull.Value

                        Dim oldCmdBuilder As New OleDb.OleDbCommandBuilder
                        oldCmdBuilder.DataAdapter = _timecardDataAdapter
                        _timecardDataAdapter.Update(_timecardDataSet, "TimecardMaster")
                    End If

                    'タイムカード情報を取得する
                    Dim today As DateTime = DateTime.ParseExact(time.Substring(0, 6), "yyyyMM", New Globalization.DateTimeFormatInfo)
                    ' today is the first day of the punch's month, taken from the first six
                    ' characters of time. Adding one month gives the exclusive upper bound, so a
                    ' December punch lists up to the start of the next year's January.
                    Dim tomonth As DateTime = today.AddMonths(1)

                    ' Returns this user's visible punches for that month in time order, including
                    ' one just inserted or restored.
                    Dim drTimecard As DataRow() = _timecardDataSet.Tables("TimecardMaster").Select( _
                            "UserCode='" & userCode & "' AND RecordTime>='" & today & "' AND RecordTime<'" & tomonth & "' AND DelDT<>True", "RecordTime ASC")

                    ' If no row matches, dataRow keeps whatever the caller passed in.
                    If drTimecard IsNot Nothing AndAlso drTimecard.Length > 0 Then
                        dataRow = drTimecard
                    End If

                    ' 0 is returned both when a row was inserted or restored and when a visible
                    ' punch already existed.
                    rtn = 0
                Catch ex As Exception
                    rtn = 13573

                    'エラーログ
                    MyLog.WriteLog(rtn & ":" & ex.Message, MyLog.LogType.Err)
                End Try
            End If

            Return rtn

        End SyncLock
    End Function
#End Region

#Region "出勤／退勤削除"
    ''' <summary>
    ''' 出勤／退勤削除
    ''' </summary>
    ''' <param name="userCode">
    ''' ユーザコード
    ''' </param>
    ''' <param name="time">
    ''' 対象時刻
    ''' </param>
    ''' <returns>
    ''' 0:正常
    ''' 13574:エラー（ログにエラー内容を記録）
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function DeleteTimecard(ByVal userCode As String, ByVal time As String, ByRef dataRow As DataRow()) As Integer

        ' The same lock as SetTimecard, so a delete and a punch for the same minute cannot
        ' interleave.
        SyncLock syncTimecard
            Dim rtn As Integer = -1

            If timecardFlg = 0 AndAlso _timecardDataSet IsNot Nothing Then
                Try
                    '該当データを取得する
                    Dim dr As DataRow() = _timecardDataSet.Tables("TimecardMaster").Select( _
                                            "UserCode='" & userCode & "' AND RecordTime='" & DateTime.ParseExact(time, "yyyyMMddHHmm", New Globalization.DateTimeFormatInfo) & "'")


                    ' Every row for this user and minute is hidden rather than removed: DelDT is
                    ' set to True and DeleteDay is stamped, so SetTimecard can later make it
                    ' visible again.
                    If dr IsNot Nothing AndAlso dr.Length > 0 Then
                        '更新
                        For idx As Integer = 0 To dr.Length - 1
                            dr(idx)("DelDT") = True
                            dr(idx)("DeleteDay") = Now
                        Next

                        Dim oldCmdBuilder As New OleDb.OleDbCommandBuilder
                        oldCmdBuilder.DataAdapter = _timecardDataAdapter
                        _timecardDataAdapter.Update(_timecardDataSet, "TimecardMaster")
                        ' 1 and 2 are interim markers that become 3 and 4 once the month list has
                        ' been read.
                        rtn = 1
                    Else
                        'データがない場合はなにもしない
                        rtn = 2
                    End If

                    'タイムカード情報を取得する
                    Dim today As DateTime = DateTime.ParseExact(time.Substring(0, 6), "yyyyMM", New Globalization.DateTimeFormatInfo)
                    Dim tomonth As DateTime = today.AddMonths(1)

                    Dim drTimecard As DataRow() = _timecardDataSet.Tables("TimecardMaster").Select( _
                            "UserCode='" & userCode & "' AND RecordTime>='" & today & "' AND RecordTime<'" & tomonth & "' AND DelDT<>True", "RecordTime ASC")

                    ' If no visible punches remain that month, dataRow keeps the caller's value.
                    If drTimecard IsNot Nothing AndAlso drTimecard.Length > 0 Then
                        dataRow = drTimecard
                    End If

                    ' 3 means rows were hidden and saved, and 4 means nothing matched that minute.
                    ' Both are normal results, unlike SetTimecard, which returns 0.
                    If rtn = 1 Then
                        '終了
                        rtn = 3
                    ElseIf rtn = 2 Then
                        '終了
                        rtn = 4
                    Else
                        rtn = 5
                    End If

                Catch ex As Exception
                    ' A time string shorter than six characters or not a valid date also lands
                    ' here, as 13574.
                    rtn = 13574

                    'エラーログ
                    MyLog.WriteLog(rtn & ":" & ex.Message, MyLog.LogType.Err)
                End Try
            End If

            Return rtn

        End SyncLock
    End Function
#End Region

End Class
