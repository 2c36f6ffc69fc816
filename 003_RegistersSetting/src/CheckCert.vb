' Decides whether the application may run by finding a key file at \POS\data\cert.key on an
' attached drive and matching it to that drive's hardware ID. It then works out the key's expiry
' date and records in the file which machine uses it. IsFirstCertOK is the startup gate: it
' handles trial mode through Config and otherwise either checks a stored end day or calls
' IsCertOK, allowing short grace periods. Start runs a background loop that calls IsCertOK about
' once a day and shows warnings on _mainForm, so SetForm or IsFirstCertOK must set that form
' first. FinishControl sets _finish to end that loop; all state is shared and static.
Imports Utility

Imports System.IO
Imports Ionic.Zip

Public Class CheckCert

    'インスタンス変数
    Private Shared _mainForm As Form
    ''' <summary>
    ''' Read only at the top of the StartThread loop, so setting it ends the loop only after the
    ''' current day-long sleep and the one-minute Finally sleep have finished.
    ''' </summary>
    Private Shared _finish As Boolean = False
    Private Shared _actionflag As Integer = 0 '0:参照 1:表示証明書キー作成処理中 2:変更(新規)処理中

    ''' <summary>
    ''' Key passed to every ConfigFileIO read and write of the key file; the same value must be used
    ''' for both, or the stored entries cannot be read back.
    ''' </summary>
    Private Shared password As String = "CERT_KEY_PASSWORD_PLACEHOLDER"


    ''' <summary>
    ''' Stores the owner form for message boxes shown by IsCertOK and the background thread; nothing
    ''' is returned explicitly, so the Integer result is the default 0.
    ''' </summary>
    Public Shared Function SetForm(ByVal mainForm As BaseFButtonForm1) As Integer
        _mainForm = mainForm
    End Function

    ''' <summary>
    ''' Returns 0 once the thread has started, or -1 if creating or starting it throws; as a
    ''' background thread it does not keep the process alive at exit.
    ''' </summary>
    Public Shared Function Start() As Integer
        Dim ret As Integer = -1
        Try
            Dim tr As New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf StartThread)) ''スレッドの作成
            tr.Name = "CheckCert"               ''スレッドに名前を付ける
            tr.IsBackground = True              '' バックグラウンドにする
            tr.Start()                          '' スレッドの開始
            ret = 0
        Catch ex As Exception

        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Only raises the flag; the loop notices it after its current sleeps, so the thread can keep
    ''' running for up to a day plus a minute afterwards.
    ''' </summary>
    Public Shared Sub FinishControl()
        Try
            _finish = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' errorcode records the startup path: 1 means the trial expired and authentication was not
    ''' chosen, 2 means the trial is still valid, 3 means authentication was chosen, 4 means any
    ''' other answer, and 5 means not a trial. Only 2, 3 and 5 can lead to True; 1 and 4 fall
    ''' through and return False.
    ''' </summary>
    Public Shared Function IsFirstCertOK(ByVal parent As Form) As Boolean
        _mainForm = parent

        Dim ret As Boolean = False
        Dim errorcode As Integer = 0
        Dim dtStartDay As DateTime
        Dim endresult_s As Integer

        If Config.IsTrial = True Then
            endresult_s = MsgBoxForm.ShowBox(parent, "体験版", _
                        "体験版のご利用ありがとうございます" + vbCrLf + _
                        "動作を選択してください", "体験", "認証", "終了", 0, 0)
            If endresult_s = DialogResult.OK Then
                '初回利用確認
                dtStartDay = Config.GetStartDay()

                ' The trial lasts 30 days from Config.GetStartDay; for example, 31.5 days after
                ' the start day TotalDays is 31.5 and the trial has expired.
                If Now.Subtract(dtStartDay).TotalDays > 30 Then
                    errorcode = 1
                    Dim endresult_e As Integer = MsgBoxForm.ShowBox(parent, "体験版", _
                                "体験版のご利用ありがとうございます" + vbCrLf + _
                                "体験期間が過ぎておりますので終了いたします", "終了", "認証", 0, 0)
                    If endresult_e = DialogResult.Cancel Then
                        errorcode = 3
                    End If
                Else
                    'まだ有効なのでそのまま実行
                    errorcode = 2
                End If

            ElseIf endresult_s = DialogResult.Cancel Then
                errorcode = 3
            Else
                errorcode = 4
            End If
        Else
            errorcode = 5
        End If

        ' Both the authentication choice and a non-trial install take this path. Certificate type
        ' 1 uses a stored end day; every other type scans for a key file.
        If errorcode = 3 OrElse errorcode = 5 Then
            If Config.GetCertType = 1 Then

                ' A DateTime compared with Nothing means DateTime.MinValue, so an unset end day
                ' shows the expiry message and returns False.
                If Config.GetEndDay <> Nothing Then
                    ' Now minus the end day is negative before the end day, so running is allowed
                    ' any time before it and for up to 30 days after it; 10 days after the end day
                    ' gives 10, which is at most 30, so the result is True.
                    If Now.Subtract(Config.GetEndDay).TotalDays <= 30 Then
                        ret = True
                    Else
                        MsgBoxForm.ShowBox(parent, "認証", _
                        "ご利用ありがとうございます" + vbCrLf + _
                        "認証期間が過ぎておりますので終了いたします", "了解", 0, 0)
                    End If

                Else
                    MsgBoxForm.ShowBox(parent, "認証", _
                    "ご利用ありがとうございます" + vbCrLf + _
                    "認証期間が過ぎておりますので終了いたします", "了解", 0, 0)
                End If

            Else
                '認証システムが有効なときだけ認証をする
                '認証チェック
                Dim retdays As Double = 0
                Dim retfp As String = Nothing
                ' Any non-zero result, meaning no key (-1) or an expired key (1), falls back to a
                ' 14-day grace period. It is counted from the last successful authentication
                ' stored by IsCertOK, or from the start day when no authentication has been
                ' stored.
                Dim result As Integer = IsCertOK(retdays, retfp)
                If result = 0 Then '認証OK
                    ret = True
                Else
                    If Config.GetCertDay = Nothing Then
                        If Now.Subtract(Config.GetStartDay()).TotalDays > 14 Then
                            '期限切れ
                            MsgBoxForm.ShowBox(parent, "認証", _
                            "ご利用ありがとうございます" + vbCrLf + _
                            "認証できませんので終了いたします", "了解", 0, 0)
                        Else
                            MsgBoxForm.ShowBox(parent, "認証", _
                            "ご利用ありがとうございます" + vbCrLf + _
                            "認証できませんので、もうすぐ使えなくなります", "了解", 0, 0)
                            ' Inside the grace period the user is warned, but startup still
                            ' succeeds.
                            ret = True
                        End If
                    Else
                        If Now.Subtract(Config.GetCertDay()).TotalDays > 14 Then
                            '期限切れ
                            MsgBoxForm.ShowBox(parent, "認証", _
                                "ご利用ありがとうございます" + vbCrLf + _
                                "認証できませんので終了いたします", "了解", 0, 0)
                        Else
                            MsgBoxForm.ShowBox(parent, "認証", _
                            "ご利用ありがとうございます" + vbCrLf + _
                            "認証できませんので、もうすぐ使えなくなります", "了解", 0, 0)
                            ret = True
                        End If
                    End If
                End If
            End If
        ElseIf errorcode = 2 Then
            ret = True
        End If

        Return ret
    End Function


    ''' <summary>
    ''' Returns -1 if no matching key is found, 0 for a matching unexpired key (which stops the
    ''' scan), and 1 if only expired keys matched. remainingDays is Now minus the expiry date, so it
    ''' is negative while the key is valid and positive once it has expired. fp receives the key
    ''' file path.
    ''' </summary>
    Public Shared Function IsCertOK(ByRef remainingDays As Double, Optional ByRef fp As String = Nothing) As Integer
        Dim ret As Integer = -1
        remainingDays = 0
        fp = Nothing

        ' Every drive is checked in turn; an expired match sets ret to 1 but the scan continues,
        ' so a later valid key can still return 0.
        For Each drv As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives()
            Dim filepath As String = drv.Name & "\POS\data\cert.key"
            If IO.File.Exists(filepath) Then
                '存在したらチェック
                '種別チェック
                If drv.DriveType = IO.DriveType.Removable OrElse drv.DriveType = IO.DriveType.Fixed Then
                    Dim id As String = GetUSBVendorProductSerialID(drv.Name)
                    Dim vendorproductserialnumber As String = GetVendorProductSerialID(drv.Name)
                    ' The ID must be longer than 8 characters and the drive's descriptor must
                    ' contain "USB". The ID is then split into 4 characters of vendor, 4 of
                    ' product and the rest as serial; for example, "0781558112345678" gives
                    ' "0781", "5581" and "12345678".
                    If Not id Is Nothing AndAlso id.Length > 8 AndAlso _
                            vendorproductserialnumber.IndexOf("USB") >= 0 Then
                        Dim vendorid As String = id.Substring(0, 4)
                        Dim productid As String = id.Substring(4, 4)
                        Dim serialnumber As String = id.Substring(8)

                        Dim certVendorID As String = ""
                        Dim certProductID As String = ""
                        Dim certSerialNumber As String = ""
                        Dim certUse As String = ""
                        ConfigFileIO.ReadBinIniFile("Cert", "VendorID", "", certVendorID, filepath, password)
                        ConfigFileIO.ReadBinIniFile("Cert", "ProductID", "", certProductID, filepath, password)
                        ConfigFileIO.ReadBinIniFile("Cert", "SerialNumber", "", certSerialNumber, filepath, password)
                        ConfigFileIO.ReadBinIniFile("Cert", "Use", "", certUse, filepath, password)

                        ' The key counts only when all three parts equal the [Cert] values stored
                        ' in the file and Use is exactly "True".
                        If vendorid = certVendorID AndAlso productid = certProductID AndAlso _
                                serialnumber = certSerialNumber AndAlso certUse = "True" Then 'Use = Trueのとときのみ有効
                            Dim isStartDayUpdate As Boolean = False
                            Dim StartDay As DateTime = Nothing
                            Dim isUsableDayUpdate As Boolean = False
                            Dim UsableDay As DateTime = Nothing
                            Dim UsableDayStr As String = ""
                            ConfigFileIO.ReadBinIniFile("Period", "UsableDay", "", UsableDayStr, filepath, password)
                            If Not UsableDayStr Is Nothing AndAlso Not UsableDayStr = "" AndAlso UsableDayStr.Length > 0 Then
                                UsableDay = System.DateTime.ParseExact(UsableDayStr, _
                                "yyyyMMddHHmmss", New System.Globalization.DateTimeFormatInfo())
                            End If
                            ' When no UsableDay is stored, it is derived from StartDay and Period.
                            ' If StartDay is missing it becomes Now and is marked for write-back,
                            ' so the period starts at first use.
                            If UsableDay = Nothing Then
                                isUsableDayUpdate = True

                                Dim StartDayStr As String = ""
                                ConfigFileIO.ReadBinIniFile("Period", "StartDay", "", StartDayStr, filepath, password)
                                If Not StartDayStr Is Nothing AndAlso Not StartDayStr = "" AndAlso StartDayStr.Length > 0 Then
                                    StartDay = System.DateTime.ParseExact(StartDayStr, _
                                    "yyyyMMddHHmmss", New System.Globalization.DateTimeFormatInfo())
                                    If StartDay = Nothing Then
                                        StartDay = Now
                                        isStartDayUpdate = True
                                    End If
                                Else
                                    StartDay = Now
                                    isStartDayUpdate = True
                                End If

                                Dim PeriodType As String = ""
                                Dim Period As String = ""
                                ConfigFileIO.ReadBinIniFile("Period", "PeriodType", "", PeriodType, filepath, password)
                                ConfigFileIO.ReadBinIniFile("Period", "Period", "", Period, filepath, password)
                                ' PeriodType y, m or d (either case) adds Period years, months or
                                ' days to StartDay; for example, "m" with "6" gives six months
                                ' after StartDay. Any other type treats Period itself as an
                                ' absolute yyyyMMddHHmmss date.
                                If PeriodType = "y" OrElse PeriodType = "Y" Then
                                    UsableDay = StartDay.AddYears(CInt(Period))
                                ElseIf PeriodType = "m" OrElse PeriodType = "M" Then
                                    UsableDay = StartDay.AddMonths(CInt(Period))
                                ElseIf PeriodType = "d" OrElse PeriodType = "D" Then
                                    UsableDay = StartDay.AddDays(CInt(Period))
                                Else
                                    If Not Period Is Nothing AndAlso Not Period = "" AndAlso Period.Length > 0 Then
                                        UsableDay = System.DateTime.ParseExact(Period, _
                                        "yyyyMMddHHmmss", New System.Globalization.DateTimeFormatInfo())
                                    End If
                                End If

                            End If
                            If Not UsableDay = Nothing Then
                                ' VPSN is the ID of the drive the application runs from; it is
                                ' what gets recorded in the key file's [Use] list.
                                Dim driveRoot As String = System.IO.Path.GetPathRoot(Application.StartupPath)
                                Dim VPSN As String = GetVendorProductSerialID(driveRoot)
                                If Not VPSN Is Nothing AndAlso VPSN.Length > 0 Then
                                    ' Reads ID1, ID2, … until the first empty value, growing the
                                    ' array by one for each read. The array therefore always ends
                                    ' with one empty entry: ID1=A, ID2=B and an empty ID3 give {A,
                                    ' B, ""} with length 3.
                                    Dim UseEntryID(-1) As String
                                    Dim from As Integer = 1
                                    Do
                                        ReDim Preserve UseEntryID(UseEntryID.Length)
                                        ConfigFileIO.ReadBinIniFile("Use", "ID" & from.ToString(), "", UseEntryID(from - 1), filepath, password)
                                        If UseEntryID(from - 1) = "" Then
                                            from = -1 '最終データのためループを抜ける
                                        Else
                                            from += 1
                                        End If
                                    Loop While (from > 0)

                                    Dim IsUsed As Integer = 0
                                    For i As Integer = 0 To UseEntryID.Length - 1
                                        If UseEntryID(i) = VPSN Then
                                            IsUsed += 1
                                        End If
                                    Next

                                    Dim IsUsing As Boolean = True
                                    Dim posNewLine As Integer = 0
                                    ' If this machine is not listed, posNewLine equals the array
                                    ' length, which is the number of the first empty IDn slot (3
                                    ' in the example above).
                                    If IsUsed <= 1 Then
                                        If IsUsed = 0 Then
                                            posNewLine = UseEntryID.Length
                                            IsUsing = True
                                        ElseIf IsUsed = 1 Then
                                            ' Index Length-2 is the last non-empty entry. If this
                                            ' machine is already last, nothing is written;
                                            ' otherwise posNewLine is Length-1, so {A, B, ""} with
                                            ' VPSN A gives 2.
                                            If UseEntryID(UseEntryID.Length - 2) = VPSN Then
                                                '途中では書き込まないので消えた証明書をチェックし続ける意味がない
                                            Else
                                                posNewLine = UseEntryID.Length - 1
                                            End If
                                            IsUsing = True
                                        End If
                                    End If

                                    If IsUsing = True Then
                                        ' The key is valid up to and including UsableDay.
                                        If Now <= UsableDay Then
                                            '認証OK
                                            '古い認証キーのチェック
                                            If Config.GetCertID() = id Then
                                                '同じなのでなにもしない
                                            ElseIf Config.GetCertID() = "" Then
                                                ' The first key ever seen has its ID, the
                                                ' authentication date and the end day stored in
                                                ' Config. These feed the grace-period and end-day
                                                ' checks in IsFirstCertOK.
                                                Config.PutCertID(id)
                                                Config.PutCertDay(Now)
                                                Config.PutCertEndDay(UsableDay)
                                            Else
                                                ' For a different key, the user is asked only when
                                                ' the previously stored key's end day has passed;
                                                ' otherwise nothing is stored and the check still
                                                ' succeeds.
                                                If Config.GetCertEndDay <> Nothing Then '有効期限の設定があるかどうか
                                                    If Now.Subtract(Config.GetCertEndDay).TotalDays > 0 Then
                                                        If MsgBoxForm.ShowBox(_mainForm, "認証", _
                                                            "古い認証キーが有効ではありませんか？" + vbCrLf + _
                                                            "新しい認証をすると古いキーの認証期間が無効になります！" + vbCrLf + _
                                                            "認証期間を維持するときは「認証更新」を実行してください！" + vbCrLf + _
                                                            "実行しますか？", "取消", "認証", 0, 0) = DialogResult.Cancel Then
                                                            IsUsing = False
                                                        Else
                                                            Config.PutCertID(id)
                                                            Config.PutCertDay(Now)
                                                            Config.PutCertEndDay(UsableDay)
                                                        End If
                                                    End If
                                                End If
                                            End If
                                            ' A cancelled switch leaves with the current ret,
                                            ' which is -1 or 1 if an earlier drive matched an
                                            ' expired key. Nothing has been written to the key
                                            ' file at this point.
                                            If IsUsing = False Then Exit Function
                                            ' A posNewLine of 0 means nothing needs to be added to
                                            ' the [Use] list.
                                            If posNewLine > 0 Then
                                                ConfigFileIO.WriteBinIniFile("USE", "ID" & posNewLine.ToString(), VPSN, filepath, password)
                                            End If
                                            If isStartDayUpdate = True Then
                                                ConfigFileIO.WriteBinIniFile("Period", "StartDay", StartDay.ToString("yyyyMMddHHmmss"), filepath, password)
                                            End If
                                            ' The date written back is UsableDay plus
                                            ' Config.GetCertRemainingDays days. The in-memory
                                            ' UsableDay used for remainingDays below is not
                                            ' shifted.
                                            If isUsableDayUpdate = True OrElse Config.GetCertRemainingDays > 0 Then
                                                ConfigFileIO.WriteBinIniFile("Period", "UsableDay", UsableDay.AddDays(Config.GetCertRemainingDays()).ToString("yyyyMMddHHmmss"), filepath, password)
                                            End If
                                            fp = filepath
                                            ' Negative while valid; for example, 10 days before
                                            ' expiry this gives -10.
                                            remainingDays = Now.Subtract(UsableDay).TotalDays
                                            ret = 0
                                            Exit For
                                        Else
                                            ' Among expired matches, the one closest to its expiry
                                            ' is kept, since a smaller positive value means fewer
                                            ' days past due. The first expired match always
                                            ' replaces the initial 0.
                                            If remainingDays > 0 Then
                                                If remainingDays > Now.Subtract(UsableDay).TotalDays Then
                                                    fp = filepath
                                                    remainingDays = Now.Subtract(UsableDay).TotalDays
                                                End If
                                            Else
                                                fp = filepath
                                                remainingDays = Now.Subtract(UsableDay).TotalDays
                                            End If
                                            ret = 1 '認証可能だが期限切れ
                                        End If

                                    End If


                                Else
                                    MsgBoxForm.ShowBox(_mainForm, "認証", "認証失敗" + vbCrLf + _
                                        "実行ID取得エラー", "了解", 0, 0)
                                End If
                            Else
                                MsgBoxForm.ShowBox(_mainForm, "認証", "認証失敗" + vbCrLf + _
                                                        "有効期限取得エラー", "了解", 0, 0)
                            End If
                        End If


                    End If
                End If

            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' The first check runs 24 hours after the thread starts, and later checks about a day and a
    ''' minute apart. With no Catch, an exception from IsCertOK leaves the loop once the Finally
    ''' sleep completes.
    ''' </summary>
    Private Shared Sub StartThread()
        While _finish = False
            Try
                '24時間おき
                System.Threading.Thread.Sleep(86400000)
                Dim remainingDays As Double = 0
                Dim fp As String = Nothing
                Dim result As Integer = IsCertOK(remainingDays, fp)
                ' Both failure codes beep and show a warning on _mainForm, but neither stops the
                ' application; startup is the only place that refuses to run.
                If result = 0 Then '認証OK
                ElseIf result = 1 Then '認証期限が過ぎていますので警告
                    MySound.PlayPi()
                    MsgBoxForm.ShowBox(_mainForm, "認証更新", "認証更新できません" + vbCrLf + _
                                    "古い認証キーが期限切れで有効ではありません", "了解", 60, 0)
                Else  '認証キーが利用できないので警告
                    MySound.PlayPi()
                    MsgBoxForm.ShowBox(_mainForm, "認証更新", "認証更新できません" + vbCrLf + _
                                   "古い認証キーが有効ではありません", "了解", 60, 0)
                End If
            Finally
                System.Threading.Thread.Sleep(60000)
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Repeats the drive scan of IsCertOK, but checks only Removable drives, skips the "USB"
    ''' descriptor test, and reads only the three [Cert] values into locals.
    ''' </summary>
    Private Shared Sub MainProc()
        'リムーバブルメディアの検索
        For Each drv As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives()
            Dim passwd As String = "CERT_KEY_PASSWORD_PLACEHOLDER"
            Dim filepath As String = drv.Name & "\POS\data\cert.key"
            If IO.File.Exists(filepath) Then
                '存在したらチェック
                '種別チェック
                If drv.DriveType = IO.DriveType.Removable Then
                    Dim id As String = GetUSBVendorProductSerialID(drv.Name)
                    ' Applies the same 4/4/rest split of the drive ID as IsCertOK.
                    If Not id Is Nothing AndAlso id.Length > 8 Then
                        Dim vendorid As String = id.Substring(0, 4)
                        Dim productid As String = id.Substring(4, 4)
                        Dim serialnumber As String = id.Substring(8)

                        Dim certVendorID As String = ""
                        Dim certProductID As String = ""
                        Dim certSerialNumber As String = ""
                        ConfigFileIO.ReadBinIniFile("Cert", "VendorID", "", certVendorID, filepath, passwd)
                        ConfigFileIO.ReadBinIniFile("Cert", "ProductID", "", certProductID, filepath, passwd)
                        ConfigFileIO.ReadBinIniFile("Cert", "SerialNumber", "", certSerialNumber, filepath, passwd)


                    End If
                End If

            End If
        Next
    End Sub


End Class
