''' <summary>
''' Keeps a board of 28 table tiles in step with the server. Start stores the tile labels and a
''' color palette, then starts a background thread that every 3 seconds fetches all table states,
''' parses them into a fresh array, publishes that array and repaints the tiles that changed.
''' RightClick lets the user pick an operation for one tile and sends it to the server. syncObject
''' serializes each poll cycle with RightClick, so a poll waits while the operation dialog is open.
''' exitFlag goes 0, 1, 2 as Quit asks the thread to stop and the thread confirms it has left its
''' loop.
''' </summary>
Public Class TableMonitor

    ''' <summary>テーブル数</summary>
    Private Shared ReadOnly tableMax As Integer = 28

    ''' <summary>
    ''' Held for a whole poll cycle and for a whole RightClick, including its dialog and server
    ''' call, so the two never interleave.
    ''' </summary>
    Private Shared ReadOnly syncObject As New Object
    ''' <summary>
    ''' 0 while polling, 1 once Quit asks to stop, 2 after the thread has left its loop; server
    ''' calls and dialogs are skipped once it is non-zero.
    ''' </summary>
    Private Shared exitFlag As Integer = 0

    ''' <summary>テーブルラベル</summary>
    Private Shared tableLabel() As Label = Nothing

    ''' <summary>
    ''' Palette read by DrawTableInfo, where each tile takes the BackColor of one of entries 0 to 5.
    ''' </summary>
    Private Shared colorLabel() As Label

    ''' <summary>テーブル状態</summary>
    Private Shared tableInformation(tableMax - 1) As tableInformationStructure

    ''' <summary>テーブル状態保持用</summary>
    Private Structure tableInformationStructure
        ''' <summary>
        ''' Every field but tableNumber holds server text as received, empty when nothing was sent;
        ''' tableNumber stays 0 in slots the last poll did not fill.
        ''' </summary>
        Dim tableNumber As Integer '//テーブル番号
        Dim acceptStatus As String '//案内状態
        Dim reserveStatus As String '//予約状態
        Dim customerCode As String '//お客様コード
        Dim passedTime As String '//経過時間
        Dim man As String '//男
        Dim woman As String '//女
        Dim child As String '//小人
        Dim total As String '//合計
    End Structure

#Region "メイン処理"
    ''' <summary>テーブル監視開始</summary>
    Public Shared Sub Start(tableLabel() As Label, colorLabel() As Label)
        ' DrawTableInfo indexes tableLabel 0 to 27 in table order and colorLabel up to 5, so the
        ' arrays must be at least that long.
        TableMonitor.tableLabel = tableLabel
        TableMonitor.colorLabel = colorLabel
        ' Resetting the flag lets a monitor stopped by Quit be started again with a new thread.
        exitFlag = 0

        '//テーブル状態取得用スレッドの作成/開始
        Dim th As New Threading.Thread(
                AddressOf GetTableStateThread)
        th.Name = "KitchenTableMonitor"
        ' A background thread does not keep the process alive if Quit is never called.
        th.IsBackground = True
        th.Start()
    End Sub

    ''' <summary>テーブル監視停止</summary>
    Public Shared Sub Quit()
        ' A second call, or a call after the thread has finished, returns at once.
        If exitFlag <> 0 Then
            Exit Sub
        End If
        ' The thread sees this at its next loop test or after taking the lock, so stopping can
        ' take up to its 3-second sleep plus one server call.
        exitFlag = 1

        Dim waitCount As Integer = 0
        ' Waits at most 300 × 100 ms = 30 seconds for the thread to set 2. DoEvents keeps the UI
        ' thread processing messages, so tile updates posted by the thread are still handled.
        While (exitFlag = 1) AndAlso (waitCount < 300)
            waitCount = waitCount + 1
            Threading.Thread.Sleep(100)
            Application.DoEvents()
        End While
    End Sub

    ''' <summary>テーブルに紐づくお客様コードを返す</summary>
    Public Shared Function GetCustomerCode(ByVal tableNumber As Integer) As Integer
        ' Returns 0 for a number outside 1 to 28 or a table without a customer code; a non-numeric
        ' code makes CInt throw. Reads the array last published by the thread without taking
        ' syncObject.
        Dim retCode As Integer = 0

        If 0 < tableNumber AndAlso tableNumber <= tableMax Then
            If tableInformation(tableNumber - 1).customerCode <> "" Then
                retCode = CInt(tableInformation(tableNumber - 1).customerCode)
            End If
        End If

        Return retCode
    End Function

    ''' <summary>テーブル状態を右クリックにより操作する</summary>
    Public Shared Sub RightClick(ByRef tableLabel As Label, ByVal owner As Form)

        ' The flag is tested again after the lock is taken, since it may change while waiting.
        If exitFlag <> 0 Then
            Exit Sub
        End If

        '//テーブル情報を操作
        SyncLock syncObject

            '//終了フラグが設定されていない
            If exitFlag = 0 Then

                '//選択されたテーブル番号を取得
                Dim tableNumber As Integer = CInt(tableLabel.Name.Substring(5))

                ' The number is the label name after its first five characters, e.g. "Table7"
                ' gives 7. The menu is offered only when the last poll filled that slot, because
                ' unfilled slots keep tableNumber 0.
                If tableInformation(tableNumber - 1).tableNumber = tableNumber Then

                    '//テーブル状態を表示するオブジェクトを初期化
                    Dim acceptStateText As String = Nothing
                    ' A text left Nothing because no status matched can never yield an operation
                    ' code.
                    Dim reserveStateText As String = Nothing
                    Dim operationCode As String = Nothing

                    '//案内取消に関しては、お客様コードが入っていない
                    If tableInformation(tableNumber - 1).customerCode = "" Then
                        '//案内を行っていない
                        If tableInformation(tableNumber - 1).acceptStatus = "1" Then
                            ' acceptStatus "1" leads to ACCEPT_ON, "2" to ACCEPT_CANCEL, "3" to
                            ' CLEAN; any other value leaves the first choice empty.
                            acceptStateText = "案内する"
                        ElseIf tableInformation(tableNumber - 1).acceptStatus = "2" Then
                            acceptStateText = "案内取消"
                        ElseIf tableInformation(tableNumber - 1).acceptStatus = "3" Then
                            acceptStateText = "清掃済み"
                        End If
                    Else
                        ' A seated table, one with a customer code, offers only the cleaned
                        ' operation whatever its acceptStatus.
                        acceptStateText = "清掃済み"
                    End If

                    '//案内中、予約中ではない
                    If tableInformation(tableNumber - 1).reserveStatus = "1" Then
                        ' reserveStatus "1" leads to RESERVE_ON and "2" to RESERVE_CANCEL,
                        ' independent of seating.
                        reserveStateText = "予約する"
                    ElseIf tableInformation(tableNumber - 1).reserveStatus = "2" Then
                        reserveStateText = "予約取消"
                    End If

                    '//メッセージボックスを表示
                    Select Case MsgBoxForm.ShowBox(owner,
                                      "テーブル操作", "選択してください",
                                      acceptStateText, reserveStateText, "操作キャンセル", 0, 0)
                        ' The first choice maps the accept-side text and the second the
                        ' reserve-side text; any other result leaves operationCode Nothing and
                        ' sends nothing.
                        Case 1
                            '//案内操作
                            If acceptStateText = "案内する" Then
                                operationCode = "ACCEPT_ON"
                            ElseIf acceptStateText = "案内取消" Then
                                operationCode = "ACCEPT_CANCEL"
                            ElseIf acceptStateText = "清掃済み" Then
                                operationCode = "CLEAN"
                            End If

                        Case 2
                            '//予約操作
                            If reserveStateText = "予約する" Then
                                operationCode = "RESERVE_ON"
                            ElseIf reserveStateText = "予約取消" Then
                                operationCode = "RESERVE_CANCEL"
                            End If
                    End Select

                    '//操作が選択された場合
                    If operationCode IsNot Nothing Then

                        ' The tile is not repainted here; the new state appears after the next
                        ' poll cycle.
                        Dim reply As String

                        '//サーバーへ送信
                        reply = Nothing
                        If exitFlag = 0 Then
                            ' The tab-joined string is split back into {"PUT_TABLESTATE", table
                            ' number, operation code}, e.g. {"PUT_TABLESTATE", "7", "CLEAN"}.
                            MyServerSub2.CMD_PUT_TABLESTATE(
                                ("PUT_TABLESTATE" + vbTab + CStr(tableNumber) + vbTab +
                                 operationCode).Split(vbTab.ToCharArray), reply)
                        End If

                        '//返答がOKではない
                        If reply <> "OK" Then
                            ' When sending was skipped, reply is still Nothing and compares
                            ' unequal to "OK", so the flag is tested again to keep the error
                            ' dialog from appearing during shutdown.
                            If exitFlag = 0 Then
                                MsgBoxForm.ShowBox(owner,
                                                   "確認", "処理できませんでした" + vbCrLf +
                                                   "もう一度お願いします", "はい", 0, 0)
                            End If
                        End If
                    End If
                End If
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' テーブル状態取得/外観更新用スレッド
    ''' </summary>
    Private Shared Sub GetTableStateThread()

        ' The first poll comes 3 seconds after Start; each later one follows the previous cycle by
        ' 3 seconds plus the server call time.
        Threading.Thread.Sleep(3000)
        ' Counts failed polls for the repaint rule in Finally and is clamped to 2 there.
        Dim errorCount As Integer = 0

        Do While exitFlag = 0

            SyncLock syncObject
                '//終了処理が始まっていない場合
                If exitFlag = 0 Then

                    '//テーブル情報を保持する領域を作成
                    Dim tableInformationTemp(tableMax - 1) As tableInformationStructure

                    ' A new array is filled each cycle and swapped in whole, so slots the server
                    ' omits revert to defaults with tableNumber 0.
                    Try

                        '//サーバーからテーブル情報を取得
                        Dim command As String = "GET_TABLEINFO_ALL"
                        Dim reply As String = Nothing

                        MyServerSub2.CMD_GET_TABLEINFO_ALL(
                            command.Split(vbTab.ToCharArray), reply)

                        If reply IsNot Nothing AndAlso reply <> "" Then
                            ' The reply must have "OK" on its first line and at least two more
                            ' lines; otherwise nothing is parsed and the empty array is still
                            ' published without counting an error.
                            Dim lines As String() = reply.Replace(vbCrLf, vbLf).Split(vbLf.ToCharArray)
                            If lines.Length > 2 AndAlso lines(0) = "OK" Then
                                Dim n As Integer = 0
                                For i As Integer = 1 To lines.Length - 1
                                    Dim values As String() = lines(i).Split(vbTab.ToCharArray)
                                    ' Rows are table number, accept status, customer code, reserve
                                    ' status, elapsed minutes, men, women, children and total
                                    ' amount; rows with another field count are skipped.
                                    If values.Length = 9 Then

                                        ' A table number outside 1 to 28 or a non-numeric one
                                        ' throws; the Catch counts one error and the rows filled
                                        ' before it are still published.
                                        n = CInt(values(0))

                                        tableInformationTemp(n - 1).tableNumber = n
                                        tableInformationTemp(n - 1).acceptStatus = values(1).ToString
                                        tableInformationTemp(n - 1).customerCode = values(2).ToString
                                        tableInformationTemp(n - 1).reserveStatus = values(3).ToString
                                        tableInformationTemp(n - 1).passedTime = values(4).ToString
                                        tableInformationTemp(n - 1).man = values(5).ToString
                                        tableInformationTemp(n - 1).woman = values(6).ToString
                                        tableInformationTemp(n - 1).child = values(7).ToString
                                        tableInformationTemp(n - 1).total = values(8).ToString

                                        ' The count is reset only when the final line parses as a
                                        ' 9-field row.
                                        If i = lines.Length - 1 Then
                                            errorCount = 0
                                        End If
                                    End If
                                Next
                            End If
                        Else
                            errorCount = errorCount + 1
                        End If

                    Catch ex As Exception
                        ' An exception from the server call or from parsing counts as one error.
                        errorCount = errorCount + 1
                    Finally
                        If exitFlag = 0 Then
                            '//テーブル情報を公開
                            tableInformation = tableInformationTemp

                            '//第一段階で1回目、または、第二段階のとき
                            If errorCount = 0 OrElse errorCount = 2 Then
                                ' Consecutive failures: the first makes errorCount 1 and keeps the
                                ' old tiles; the second makes it 2 and repaints the empty data;
                                ' later ones reach 3, skip the repaint and are clamped back to 2.
                                ' A reply whose last row parses resets it to 0 and repaints.
                                Try
                                    ' Any drawing exception is discarded so polling continues.
                                    DrawTableInfo()
                                Catch
                                End Try
                            End If

                            If errorCount > 2 Then
                                errorCount = 2
                            End If

                        End If
                    End Try
                End If '///終了処理が始まっていない場合
            End SyncLock

            If exitFlag <> 0 Then
                Exit Do
            End If
            ' The sleep is outside the lock, so RightClick can take it between polls.
            Threading.Thread.Sleep(3000)
        Loop

        ' Tells Quit that the thread has left its loop.
        exitFlag = 2

    End Sub


    ''' <summary>
    ''' Runs on the polling thread with syncObject held, deriving each tile's text and color from
    ''' tableInformation.
    ''' </summary>
    Private Shared Sub DrawTableInfo()
        Dim acceptStatus As String = Nothing
        Dim reserveStatus As String = Nothing
        Dim customerCode As String = Nothing
        Dim passedTime As String = Nothing
        Dim man As String = Nothing
        Dim woman As String = Nothing
        Dim child As String = Nothing
        Dim total As String = Nothing
        Dim labelText As String
        Dim labelColor As Color

        For tableNumberIndex As Integer = 0 To tableMax - 1

            '//変数初期化
            acceptStatus = tableInformation(tableNumberIndex).acceptStatus
            reserveStatus = tableInformation(tableNumberIndex).reserveStatus
            customerCode = tableInformation(tableNumberIndex).customerCode
            passedTime = tableInformation(tableNumberIndex).passedTime
            man = tableInformation(tableNumberIndex).man
            woman = tableInformation(tableNumberIndex).woman
            child = tableInformation(tableNumberIndex).child
            total = tableInformation(tableNumberIndex).total

            ' A slot the last poll did not fill shows only its table number on palette entry 5.
            labelText = (tableNumberIndex + 1).ToString
            labelColor = colorLabel(5).BackColor

            If (tableNumberIndex + 1) = tableInformation(tableNumberIndex).tableNumber Then

                ' Each field adds a line, blank when empty, so filled tiles keep their lines
                ' aligned; women and children follow on the men's line.
                If passedTime <> "" Then
                    labelText = labelText + vbCrLf + passedTime + "分経過"
                Else
                    labelText = labelText + vbCrLf
                End If

                If customerCode <> "" Then
                    ' Ten digits in brackets, e.g. "123" gives "[0000000123]"; non-numeric text
                    ' throws and ends the pass, which the caller discards.
                    labelText = labelText + vbCrLf + CInt(customerCode).ToString("[0000000000]")
                Else
                    labelText = labelText + vbCrLf
                End If

                If total <> "" Then
                    ' Thousands separators with 円, e.g. "12345" gives "12,345円".
                    labelText = labelText + vbCrLf + CInt(total).ToString("#,0円")
                Else
                    labelText = labelText + vbCrLf
                End If

                If man <> "" Then
                    labelText = labelText + vbCrLf + "男" + man
                Else
                    labelText = labelText + vbCrLf
                End If

                If woman <> "" Then
                    labelText = labelText + "女" + woman
                End If

                If child <> "" Then
                    labelText = labelText + "小" + child
                End If

                If reserveStatus = "1" Then
                    labelText = labelText + vbCrLf + "予約無し"
                ElseIf reserveStatus = "2" Then
                    labelText = labelText + vbCrLf + "予約済み"
                End If

                ' With a customer code the tile uses entry 3; without one, acceptStatus "2" uses
                ' 2, "3" uses 4, "1" uses 1 when reserveStatus is "2" and 0 otherwise, and
                ' anything else uses 3.
                If customerCode = "" Then
                    '//なし
                    If acceptStatus = "2" Then
                        '//案内取消
                        labelColor = colorLabel(2).BackColor
                    ElseIf acceptStatus = "3" Then
                        '//清掃済み
                        labelColor = colorLabel(4).BackColor
                    ElseIf acceptStatus = "1" Then
                        If reserveStatus = "2" Then
                            '//清掃後予約あり(まだ案内していない状態)
                            labelColor = colorLabel(1).BackColor
                        Else
                            '//清掃後何もしていない(まだ案内していない状態）
                            labelColor = colorLabel(0).BackColor
                        End If
                    Else
                        '//空のテーブル
                        labelColor = colorLabel(3).BackColor
                    End If
                Else
                    '//空のテーブル(これは案内中)
                    labelColor = colorLabel(3).BackColor
                End If

            End If

            ' Only changed tiles are updated, avoiding a UI call for every tile on every cycle.
            If tableLabel(tableNumberIndex).Text <> labelText OrElse
                tableLabel(tableNumberIndex).BackColor <> labelColor Then

                SetTableState(tableLabel(tableNumberIndex), labelText, labelColor)
            End If
        Next

    End Sub


    Private Delegate Sub SetTableStateInvoker(ByVal label As Label, ByVal text As String, ByVal bc As Color)
    ''' <summary>
    ''' Re-invokes itself through the delegate on the label's UI thread when called from another
    ''' thread.
    ''' </summary>
    Private Shared Sub SetTableState(ByVal label As Label, ByVal text As String, ByVal bc As Color)

        If label.InvokeRequired Then
            ' BeginInvoke posts the update to the UI thread without waiting while syncObject is held.
            label.BeginInvoke(New SetTableStateInvoker(AddressOf SetTableState), label, text, bc)
        Else
            label.Text = text
            label.BackColor = bc
        End If
    End Sub
#End Region

End Class
