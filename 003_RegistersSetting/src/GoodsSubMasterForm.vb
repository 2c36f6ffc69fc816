' Edits the list of goods attached to one campaign code. Each item is shown as a fixed-width text
' row in ListBox1 and saved back to the database. Entering a code in DigitTextBoxC1 loads the
' campaign header and its items through DB.GetGoodsSubInfo and DB.GetGoodsInfo. The add, delete,
' move and price buttons then change the rows in place, and F10 reads every row back by character
' offset to register it. Registration is enabled only when LoadInit, or F4 on the wait server,
' obtains edit mode for versionType, and Unload gives it up again. The shared printLine array
' holds a printable copy of the list that is rebuilt after each load or save, and any change to
' the rows or caption disables F11 until then.
Option Explicit On

Imports Utility
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO

''' <summary>
''' Every parser here relies on one row layout: goods code padded to 10, '|', name padded to 30,
''' '|', JanCode1 padded to 15, '|', price and case price each as a backslash plus a #,0 number
''' padded to 11, '|', point, '|', case point. This puts the price at offset 58, the case price at
''' 70, the point at 82 and the case point at 84.
''' </summary>
Public Class GoodsSubMasterForm
    Inherits BaseFButtonForm1

    ''' <summary>
    ''' The same value is passed to DB.GetVersion, DB.PutVersion, DB.PutEditStoreCodeRegCode and
    ''' both SendComEditStoreCodeRegCode calls, so every version and edit-mode operation on this
    ''' form uses one key.
    ''' </summary>
    Private Shared ReadOnly versionType As Integer = 10

    ''' <summary>
    ''' Both are passed to SetEditOnStoreCodeRegCode and shown as store-register in the read-only
    ''' status text when edit mode is not obtained.
    ''' </summary>
    Private Shared editStoreCode As Integer = 0
    Private Shared editRegCode As Integer = 0

    ''' <summary>印刷行</summary>
    Private Shared printLine As String() = Nothing

    ''' <summary>最後に正常に表示した値</summary>
    Private Shared editCode As Double = 0

    ''' <summary>キャンペーンコード情報</summary>
    Private Shared goodsSubDR As DataRow = Nothing
    ''' <summary>キャンペーン適用商品(情報列)</summary>
    Private Shared goodsSubItemDR As DataRow() = Nothing

#Region "フォーム表示"

    ''' <summary>
    ''' フォームオープン時処理
    ''' </summary>
    ''' <param name="mainForm">親フォーム</param>
    ''' <remarks></remarks>
    Public Sub ShowForm(ByVal mainForm As Form)

        '終了連絡
        PutCloseNotify(True)

        'データ出力指示メッセージクリア
        WriteStatusBar(" ", Color.Black, 1)
        ' Pane 1 carries search and registration messages and pane 2 the edit-mode state, and both
        ' are blanked here. The printLine and editCode resets that follow make the next
        ' DigitTextBoxC1_PressTab call reload any positive code left in the box, because a
        ' non-positive editCode lets every positive code through.
        WriteStatusBar(" ", Color.Black, 2)

        '印刷行クリア
        printLine = Nothing

        'データークリア
        editCode = 0

        'コードへ初期化
        DigitTextBoxC1_PressTab()

        'コード
        DigitTextBoxC1.Select()
        ' The load itself ends by selecting the code box, and focus is set again here so typing
        ' starts there once the form is shown.
        Me.ActiveControl = DigitTextBoxC1

        'フォーム表示
        Me.Show()
    End Sub

    ''' <summary>
    ''' 画面の初期化時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub LoadInit()

        'DB更新バージョン取得(セット時点また編集中でも最新を取得)
        Dim version As Double
        Dim versionRetCode As Integer

        ' This local editCode hides the shared Double field of the same name, so the edit-mode
        ' result here never touches the last-loaded campaign code.
        Dim editCode As Integer

        Try

            '初期画面表示(BaseCForm)
            SetInitial(False)

            'キャンペーン検索
            PutF2Text("リスト選択")
            PutF2Enabled(True)

            'キャンペーン追加
            PutF3Text("商品追加")
            PutF3Enabled(True)

            '待機サーバの場合
            If Config.GetConnectAddress = Config.GetWaitAddress Then
                '編集モードへ参加
                PutF4Text("編集モード移行")
                ' F4 is enabled here only when the connected address equals the wait address.
                PutF4Enabled(True)
            End If

            '登録
            PutF10Text("登録")
            PutF10Enabled(True)

            '印刷
            PutF11Text("印刷")
            ' Printing stays off until a load or a registration builds printLine.
            PutF11Enabled(False)

            PutF12Text("閉じる")

            '更新日時(バージョン番号)の取得
            version = 0
            versionRetCode = -10

            versionRetCode = DB.GetVersion(versionType, version)

            '編集モードのチェック
            editCode = -10

            ' Edit mode is requested only with a version that was read successfully. Otherwise
            ' editCode keeps -10, and the read-only branch shows the pair as (versionRetCode,-10).
            If versionRetCode = 0 Then
                ' If CInt cannot convert a Config value, the exception reaches the Catch and the
                ' form closes.
                editCode = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, version, CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo), editStoreCode, editRegCode)
            End If

            '編集モードが取得できた場合の動き
            If versionRetCode = 0 AndAlso editCode = 0 Then
                '表示
                WriteStatusBar("編集モード", Color.Black, 2)
                TitleColor = System.Drawing.SystemColors.ControlText

                ' Registration (F10) is enabled only when both calls returned 0. The read-only
                ' branch disables it, paints the title red and tells the user that viewing still
                ' works and that F4 on the server releases the lock.
                PutF10Enabled(True)
            Else
                '非表示
                WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & "(" & versionRetCode & "," & editCode & ")", Color.Red, 2)
                TitleColor = System.Drawing.Color.Red

                PutF10Enabled(False)
                MsgBoxForm.ShowBox(Me, "読み取りモード", "参照などの読み取りはできますが" & Chr(13) & Chr(10) & "登録などの更新作業はできません。" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "＊サーバにて「編集モード移行 F4」で解除できます。", "了解", 1, 0)
            End If

        Catch ex As Exception
            ' Any exception from the setup above, including the DB and edit-mode calls, closes the
            ' form rather than leaving it half set up.
            CloseForm()
        End Try
    End Sub

    ''' <summary>
    ''' 画面の開放時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Unload()

        '編集モードの解除
        Dim sendPcrt As Integer

        ' Releases edit mode for versionType held under this store and terminal number when the
        ' form unloads.
        sendPcrt = SendComEditStoreCodeRegCode.SetEditOffStoreCodeRegCode(versionType, CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo))

        '再度編集モードがかかっている場合は何もしない(表示も更新しない)
        If sendPcrt = 0 Then
            Exit Sub
        End If

    End Sub

#End Region

#Region "ファンクションキー関連"

    ''' <summary>
    ''' F1ボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F1Button_Click()
        '何もしない
    End Sub

    ''' <summary>
    ''' F2ボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F2Button_Click()
        Dim result As Integer

        Dim campaignCode As Double = 0

        ' A result of 0 is treated as a selection: campaignCode is put into the code box and
        ' loaded as if Tab had been pressed. Any other result changes nothing.
        result = SelectCampaignCodeForm.ShowForm(Me, campaignCode)

        If result = 0 Then
            DigitTextBoxC1.Value = campaignCode.ToString
            DigitTextBoxC1_PressTab()
        End If
    End Sub

    ''' <summary>
    ''' F3ボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F3Button_Click()
        '指定された商品をリストに追加する
        AddGoods()
    End Sub

    ''' <summary>
    ''' F4ボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F4Button_Click()

        Dim result As Integer

        'DB更新バージョン取得(セット時点また編集中でも最新を取得)
        Dim version As Double
        Dim versionRetCode As Integer

        Dim editCode As Integer

        ' F4 stays disabled for the whole exchange so it cannot be started twice, and it is
        ' re-enabled at the end whatever the outcome.
        PutF4Enabled(False)

        '編集モードへ移行します。よろしいですか？
        result = MsgBoxForm.ShowBox(Me, "編集モード", "編集モードへ移行しますか？", "移行", "取消", 0, 0)

        ' On confirmation, the stored edit holder for versionType is reset to 0,0 and edit mode is
        ' then requested exactly as in LoadInit. A holder recorded elsewhere is therefore cleared
        ' before this terminal asks.
        If MsgBoxResult.Ok = result Then
            '編集モードの解除
            DB.PutEditStoreCodeRegCode(versionType, 0, 0)

            'DB更新バージョン取得(セット時点また編集中でも最新を取得)
            version = 0
            versionRetCode = -10

            versionRetCode = DB.GetVersion(versionType, version)

            '編集モードのチェック
            editCode = -10

            If versionRetCode = 0 Then
                editCode = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, version, CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo), editStoreCode, editRegCode)
            End If

            '編集モードが取得できた場合の動き
            If versionRetCode = 0 AndAlso editCode = 0 Then
                '表示
                WriteStatusBar("編集モード", Color.Black, 2)
                TitleColor = System.Drawing.SystemColors.ControlText

                PutF10Enabled(True)
            Else
                '非表示
                WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & "(" & versionRetCode & "," & editCode & ")", Color.Red, 2)
                TitleColor = System.Drawing.Color.Red

                PutF10Enabled(False)
            End If

            '完了しました
            MsgBoxForm.ShowBox(Me, "編集モード", "完了しました", "了解", 0, 0)

        End If
        PutF4Enabled(True)
    End Sub

    ''' <summary>
    ''' F5ボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F5Button_Click()
        '何もしない
    End Sub

    ''' <summary>
    ''' F6ボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F6Button_Click()
        '何もしない
    End Sub

    ''' <summary>
    ''' F7ボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F7Button_Click()
        '何もしない
    End Sub

    ''' <summary>
    ''' F8ボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F8Button_Click()
        '何もしない
    End Sub

    ''' <summary>
    ''' F9ボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F9Button_Click()
        '何もしない
    End Sub

    ''' <summary>
    ''' F10ボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F10Button_Click()
        '印刷ボタンを無効にする
        PutF11Enabled(False)

        '現在の内容をDBに登録する
        PutGoodsSubList()
    End Sub

    ''' <summary>
    ''' F11ボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F11Button_Click()
        ' printLine is non-Nothing after a load or registration that produced at least one row.
        ' Item rows start at index 4, and indices 1 and 2 are never assigned.
        If Not printLine Is Nothing AndAlso printLine.Length > 0 Then
            Dim result As Integer
            result = MsgBoxForm.ShowBox(Me, "印刷確認", "印刷しますか", "印刷", "プレビュー", "取消", 0, 0)
            ' The three-button dialog returns Ok for print and 2 for preview. printFlag is 1 for
            ' print and 0 for preview, and cancel does nothing.
            If MsgBoxResult.Ok = result OrElse 2 = result Then
                Dim printFlag As Integer = CInt(IIf(result = MsgBoxResult.Ok, 1, 0))

                '印刷処理の実行
                If Config.GetOutSaleSlipPrinterType = "VP880" OrElse Config.GetOutSaleSlipPrinterType = "1" Then
                    Dim print As New VP880()
                    print.Start4(printLine, Me, printFlag, Nothing)
                Else
                    Dim print As New Printer2()
                    print.Start4(printLine, Me, printFlag, Nothing)
                End If
            End If
        Else
            MsgBoxForm.ShowBox(Me, "印刷", "印字するものがありません", "了解", 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' F12ボタンクリック処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F12Button_Click()

        Dim result As Integer

        result = MsgBoxForm.ShowBox(Me, "登録", "閉じますか？", "はい", "いいえ", 0, 0)

        If result = MsgBoxResult.Ok Then
            'ウインドウを閉じる
            CloseForm()
        End If
    End Sub

#End Region

#Region "独自関数"

#Region "各種ボタン処理"

    ''' <summary>
    ''' キャンペーンコードに対応した情報取得処理を行う
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DigitTextBoxC1_PressTab() Handles DigitTextBoxC1.PressPeriod, DigitTextBoxC1.PressTab
        ' Runs on Tab or period in the code box, on Enter through InputBox_KeyPress(1), after an
        ' F2 selection and from ShowForm.
        WriteStatusBar("コード検索中", Color.Black, 1)
        Dim code As Double = 0
        ' A non-numeric entry leaves code at 0, which fails the positive check and only shows the
        ' enter-code prompt.
        Double.TryParse(DigitTextBoxC1.Value, code)
        '前回のコードと異なる場合
        If code > 0 AndAlso (editCode <= 0 OrElse (editCode > 0 AndAlso code <> editCode)) Then
            'サブ商品をDBから引き当てます
            printLine = Nothing
            ' editCode is -1 while loading, so a cancelled or failed load counts as nothing loaded
            ' and the same code can be tried again. It becomes code only at the end of a complete
            ' load. Example: with 120 loaded, entering 120 again is skipped and shows the prompt,
            ' while entering 121 reloads.
            editCode = -1

            'キャンセル中フラグ
            Dim isCancel As Boolean = False

            '処理中ダイアログを開く
            CalcForm.ShowForm(Me, "処理中", True)
            ' DoEvents lets the progress dialog paint here, and inside the loop it lets the
            ' dialog's cancel flag be set between items.
            Application.DoEvents()

            'データ選択
            If DB.GetGoodsSubInfo(code, goodsSubDR, goodsSubItemDR) = 0 Then
                Application.DoEvents()
                ' A cancel pressed before the item loop leaves the list, the caption and the
                ' status untouched.
                If CalcForm.GetCancelFlag = False Then
                    ListBox1.Visible = False
                    ListBox1.Items.Clear()
                    ' If the campaign has no items, the list is shown empty, the caption is not
                    ' filled, editCode stays -1 and printing is not enabled.
                    If Not goodsSubItemDR Is Nothing AndAlso goodsSubItemDR.Length > 0 Then

                        ' n items need n+4 slots: 0 for the code and caption title, 3 for the
                        ' column header and 4 to n+3 for the items. Example: 5 items give indices
                        ' 0 to 8.
                        ReDim printLine(goodsSubItemDR.Length + 3)
                        printLine(3) = "  番  号  |商品コード|   商  品  名                 |  ＰＬＵコード |   価  格  | ケース価格|ポイント"

                        Dim itemDR As DataRow = Nothing

                        For i As Integer = 0 To goodsSubItemDR.Length - 1
                            ' An item whose goods code DB.GetGoodsInfo does not find gets neither
                            ' a list row nor a print line. Its printLine slot stays Nothing, and
                            ' later list indices stop matching item indices.
                            If DB.GetGoodsInfo(goodsSubItemDR(i)("GoodsCode").ToString, True, itemDR) = 0 Then

                                Dim print As String = ""

                                ' A missing case price is shown as 11 blanks, which later parses
                                ' to 0. A price of 1500 becomes \1,500 right-aligned in 11
                                ' characters.
                                If goodsSubItemDR(i)("CasePrice") Is System.DBNull.Value Then
                                    print = " ".PadLeft(11)
                                Else
                                    print = ("\" & CDbl(goodsSubItemDR(i)("CasePrice")).ToString("#,0")).PadLeft(11)
                                End If

                                Dim point As String = ""
                                ' Missing points are written as 0 so the single-character point
                                ' columns at offsets 82 and 84 are filled.
                                If goodsSubItemDR(i)("Point") Is System.DBNull.Value Then
                                    point = "0"
                                Else
                                    point = goodsSubItemDR(i)("Point").ToString
                                End If

                                Dim casePoint As String = ""
                                If goodsSubItemDR(i)("CasePoint") Is System.DBNull.Value Then
                                    casePoint = "0"
                                Else
                                    casePoint = goodsSubItemDR(i)("CasePoint").ToString
                                End If

                                ' The print line below is this same row with the 1-based item
                                ' number, padded to 10, in front.
                                ListBox1.Items.Add(goodsSubItemDR(i)("GoodsCode").ToString.PadLeft(10) + "|" + MyString.PadRight(itemDR("GoodsName").ToString, 30) + "|" + itemDR("JanCode1").ToString.PadLeft(15) + "|" + ("\" & CDbl(goodsSubItemDR(i)("Price")).ToString("#,0")).PadLeft(11) + "|" + print + "|" + point + "|" + casePoint)

                                printLine(i + 4) = (i + 1).ToString("0").PadLeft(10) & "|" & _
                                                    goodsSubItemDR(i)("GoodsCode").ToString.PadLeft(10) & "|" & _
                                                    MyString.PadRight(itemDR("GoodsName").ToString, 30) & "|" & _
                                                    itemDR("JanCode1").ToString.PadLeft(15) & "|" & _
                                                    ("\" & CDbl(goodsSubItemDR(i)("Price")).ToString("#,0")).PadLeft(11) & "|" & _
                                                    print & "|" & _
                                                    point & "|" & _
                                                    casePoint

                            End If

                            ' Progress shows items processed over total, for example 3/10, and the
                            ' cancel flag is checked after every item.
                            CalcForm.SetText((i + 1) & "/" & goodsSubItemDR.Length)

                            Application.DoEvents()

                            If CalcForm.GetCancelFlag = True Then
                                'キャンセル中にする
                                isCancel = True
                                Exit For
                            End If
                        Next

                        'キャンセルされていない場合
                        If isCancel = False Then
                            'レジ無効フラグ
                            Dim regUse As Boolean = False

                            If Not goodsSubDR("Disenabled") Is System.DBNull.Value Then
                                regUse = CBool(goodsSubDR("Disenabled"))
                            End If

                            ' Setting the caption fires TextChanged, which disables F11 before it
                            ' is re-enabled at the end of this branch.
                            TextBoxC2.Text = goodsSubDR("Caption").ToString

                            ' The title becomes [code] or [code:caption] with trailing blanks
                            ' removed, for example [120:Summer].
                            If TextBoxC2.Text.TrimEnd = "" Then
                                printLine(0) = "[" & code & "]"
                            Else
                                printLine(0) = "[" & code & ":" & TextBoxC2.Text.TrimEnd & "]"
                            End If

                            If ListBox1.Items.Count > 0 Then
                                ' Selecting the first row fills the detail boxes through
                                ' SelectedIndexChanged.
                                ListBox1.SelectedIndex = 0
                            End If

                            '表示コードを更新する
                            editCode = code

                            ' Printing is enabled only after a complete, uncancelled load with at
                            ' least one item.
                            PutF11Enabled(True)
                        Else
                            ' A cancelled load discards the partial rows. printLine keeps the
                            ' partly filled array, and editCode stays -1.
                            ListBox1.Items.Clear()
                        End If
                    End If

                    ListBox1.Visible = True
                    WriteStatusBar("コード検索完了", Color.Black, 1)
                End If
            Else
                WriteStatusBar("コード検索失敗", Color.Black, 1)
            End If

            '処理中ダイアログを閉じる
            CalcForm.CloseForm()
        Else
            ' This is reached for an empty or non-positive entry and also when the code equals the
            ' one already loaded.
            WriteStatusBar("コードを入力してください", Color.Black, 1)

        End If

        ' Focus returns to the code box in every case; when the call came from Enter,
        ' InputBox_KeyPress(1) then moves it to the caption.
        DigitTextBoxC1.Select()
        DigitTextBoxC1.Focus()

    End Sub

    ''' <summary>
    ''' キャンペーン適用商品をデータベースに登録する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PutGoodsSubList()
        ' Saves from the list rows, not from goodsSubItemDR. Moves, additions, deletions and price
        ' edits made in the list are what get registered, in list order.
        Dim name As String = TextBoxC2.Text

        Dim code As Double = 0

        ' Only the code box must parse; the caption may be empty.
        If Double.TryParse(DigitTextBoxC1.Value, code) = False Then
            WriteStatusBar("コードを入力してください", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "登録", "コードを入力してください", "了解", 0, 0)
            Exit Sub
        End If

        '存在チェック
        If DB.ExistsGoodsSubInfo(code) Then
            ' When the code already exists, the user must confirm the overwrite, and any answer
            ' but Ok returns without saving.
            If MsgBoxForm.ShowBox(Me, "登録", "上書きしますか？", "はい", "いいえ", 0, 0) <> MsgBoxResult.Ok Then
                Exit Sub
            End If
        End If

        Dim flg As Integer = 0

        Dim goodsCode As Double() = Nothing
        Dim price As Double() = Nothing
        Dim casePrice As Double() = Nothing
        Dim point As Integer() = Nothing
        Dim casePoint As Integer() = Nothing

        ' An empty list leaves all five arrays Nothing, and they are passed that way.
        If ListBox1.Items.Count > 0 Then
            ReDim goodsCode(0 To ListBox1.Items.Count - 1)
            ReDim price(0 To ListBox1.Items.Count - 1)
            ReDim casePrice(0 To ListBox1.Items.Count - 1)
            ReDim point(0 To ListBox1.Items.Count - 1)
            ReDim casePoint(0 To ListBox1.Items.Count - 1)
            For i As Integer = 0 To ListBox1.Items.Count - 1
                ' Each row is read back at the offsets of the class layout. A failed parse leaves
                ' 0 in that slot, so a blank case price column becomes 0.
                Double.TryParse(ListBox1.Items(i).ToString.Substring(0, 10), goodsCode(i))

                ' Removing the backslash leaves text such as "     1,500". Double.TryParse accepts
                ' it because its default style allows leading blanks and thousands separators,
                ' giving 1500 where the culture's group separator is a comma.
                Double.TryParse(MyString.SubString(ListBox1.Items(i).ToString, 58, 11).Replace("\", ""), price(i))

                Double.TryParse(MyString.SubString(ListBox1.Items(i).ToString, 70, 11).Replace("\", ""), casePrice(i))

                ' Points are read as one character, so only single-digit values survive the round
                ' trip.
                Integer.TryParse(MyString.SubString(ListBox1.Items(i).ToString, 82, 1), point(i))

                Integer.TryParse(MyString.SubString(ListBox1.Items(i).ToString, 84, 1), casePoint(i))
            Next
        End If

        'キャンペーンコードの登録
        If DB.AddGoodsSubInfo(code, flg, name, goodsCode, price, casePrice, point, casePoint) = 0 Then
            'バージョン変更
            DB.PutVersion(versionType, Now.ToString("yyyyMMddHHmmss"))

            WriteStatusBar("登録完了", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "登録", "登録完了", "了解", 0, 0)

            '印刷ボタンを有効にする
            If ListBox1.Items.Count > 0 Then
                ' The print lines are rebuilt from the saved rows with the same 0/3/4+ layout used
                ' after loading, so printing reflects the registered order and prices.
                ReDim printLine(ListBox1.Items.Count + 3)
                printLine(0) = "[" & code & CStr(IIf(name.TrimEnd = "", "", ":" & name.TrimEnd)) & "]"
                printLine(3) = "  番  号  |商品コード|   商  品  名                 |  ＰＬＵコード |   価  格  | ケース価格|ポイント"
                For i As Integer = 0 To ListBox1.Items.Count - 1
                    printLine(i + 4) = (i + 1).ToString("0").PadLeft(10) & "|" & ListBox1.Items(i).ToString
                Next
            Else
                ' With no rows saved, printLine becomes Nothing, and the F11 enabled below reports
                ' that there is nothing to print.
                printLine = Nothing
            End If
            PutF11Enabled(True)
        Else
            WriteStatusBar("登録失敗", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "登録", "登録失敗", "了解", 0, 0)
        End If

    End Sub

    ''' <summary>
    ''' 選択された行の項目をテキストボックスに反映する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Fills the detail boxes from the selected row at the class offsets. With no selection,
        ' for example after the last row is deleted, every box is cleared.
        If ListBox1.SelectedIndex >= 0 Then
            Dim index As Integer = ListBox1.SelectedIndex

            Dim code As Double = 0
            ' The detail boxes are filled only when the first 10 characters parse as a number.
            If Double.TryParse(ListBox1.SelectedItem.ToString.Substring(0, 10), code) Then
                DigitTextBox11.Value = code.ToString

                TextBox3.Text = MyString.SubString(ListBox1.SelectedItem.ToString, 11, 30).Trim(" "c)

                DigitTextBox12.Value = MyString.SubString(ListBox1.SelectedItem.ToString, 42, 15)

                Dim campaignPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 58, 11).Replace("\", ""), campaignPrice)
                CampaignPriceBox.Value = campaignPrice.ToString

                Dim campaignCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 70, 11).Replace("\", ""), campaignCasePrice)
                CampaignCasePriceBox.Value = campaignCasePrice.ToString

                Dim goodsPoint As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 82, 1), goodsPoint)

                ' Only a point value of 2 checks the box; 0, 1 or any other value shows as
                ' unchecked. The price setters write back 2 or 0 from these boxes.
                If goodsPoint = 2 Then
                    PointCheckBox.Checked = True
                Else
                    PointCheckBox.Checked = False
                End If

                Dim caseGoodsPoint As Integer = 0
                Integer.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 84, 1), caseGoodsPoint)

                If caseGoodsPoint = 2 Then
                    CasePointCheckBox.Checked = True
                Else
                    CasePointCheckBox.Checked = False
                End If
            End If
        Else
            DigitTextBox11.Value = ""

            TextBox3.Text = ""

            DigitTextBox12.Value = ""

            CampaignPriceBox.Value = ""

            CampaignCasePriceBox.Value = ""

            PointCheckBox.Checked = False

            CasePointCheckBox.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' リスト内のアイテムを上に移動する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel1.Click
        UpButtonClick()
    End Sub

    ''' <summary>
    ''' Swaps the selected row with the one above, and row 0 or no selection does nothing. Print is
    ''' disabled because printLine no longer follows the list order.
    ''' </summary>
    Private Sub UpButtonClick()
        Dim index As Integer = ListBox1.SelectedIndex
        If index > 0 Then
            Dim targetIndex As Integer = index - 1

            Dim temp As Object = ListBox1.Items(targetIndex)

            ListBox1.Items(targetIndex) = ListBox1.Items(index)
            ListBox1.Items(index) = temp

            ListBox1.SelectedIndex = targetIndex

            PutF11Enabled(False)
        End If
    End Sub

    ''' <summary>
    ''' リスト内のアイテムを下に移動する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel2.Click
        DownButtonClick()
    End Sub

    ''' <summary>
    ''' Swaps the selected row with the one below. The last row or no selection (-1) does nothing.
    ''' </summary>
    Private Sub DownButtonClick()
        Dim index As Integer = ListBox1.SelectedIndex
        If index <> -1 AndAlso index < ListBox1.Items.Count - 1 Then
            Dim targetIndex As Integer = index + 1

            Dim temp As Object = ListBox1.Items(targetIndex)

            ListBox1.Items(targetIndex) = ListBox1.Items(index)
            ListBox1.Items(index) = temp

            ListBox1.SelectedIndex = targetIndex

            PutF11Enabled(False)
        End If
    End Sub

    ''' <summary>
    ''' リスト内のキャンペーン価格を変更する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonLabel4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel4.Click
        SetCampaignPrice()
    End Sub

    ''' <summary>
    ''' Rebuilds the selected row with the price from CampaignPriceBox. It keeps the row's case
    ''' price and takes the goods code, name, JAN and both point flags from the detail boxes.
    ''' </summary>
    Private Sub SetCampaignPrice()
        If Not DigitTextBox11.Value Is Nothing AndAlso DigitTextBox11.Value.Length > 0 Then
            Dim fixCode As Double = 0
            ' Requires a positive goods code in DigitTextBox11, which SelectedIndexChanged sets
            ' from the selected row.
            If Double.TryParse(DigitTextBox11.Value, fixCode) = True AndAlso fixCode > 0 Then
                Dim goodsName As String = TextBox3.Text
                Dim goodsJan As String = DigitTextBox12.Value

                Dim goodsCasePoint As Integer = 0
                Dim goodsPoint As Integer = 0

                Dim goodsPrice As Double = 0
                ' The current price and case price are parsed back from the selected row at
                ' offsets 58 and 70.
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 58, 11).Replace("\", ""), goodsPrice)
                Dim goodsCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 70, 11).Replace("\", ""), goodsCasePrice)

                goodsPoint = 0
                If PointCheckBox.Checked Then
                    goodsPoint = 2
                End If

                goodsCasePoint = 0
                If CasePointCheckBox.Checked Then
                    goodsCasePoint = 2
                End If

                If CampaignPriceBox.Value Is Nothing = False AndAlso CampaignPriceBox.Value.Length > 0 Then
                    Dim campaignPrice As Double = 0
                    ' Nothing changes when the box does not parse or equals the current price, for
                    ' example 1500 entered against \1,500. An unchanged price therefore also
                    ' leaves edited point boxes and the name unapplied.
                    If Double.TryParse(CampaignPriceBox.Value, campaignPrice) AndAlso goodsPrice <> campaignPrice Then
                        PutF11Enabled(False)

                        goodsPrice = campaignPrice

                        Dim sendIndex As Integer = ListBox1.SelectedIndex

                        ' RemoveAt followed by Insert at the same index replaces the row.
                        ' Reselecting it lets SelectedIndexChanged refill the detail boxes from
                        ' the rebuilt row.
                        ListBox1.Items.RemoveAt(sendIndex)
                        ListBox1.Items.Insert(sendIndex, _
                                            fixCode.ToString.PadLeft(10) & "|" & _
                                            MyString.PadRight(goodsName, 30) & "|" & _
                                            goodsJan.PadLeft(15) & "|" & _
                                            ("\" & goodsPrice.ToString("#,0")).PadLeft(11) & "|" & _
                                            ("\" & goodsCasePrice.ToString("#,0")).PadLeft(11) & "|" & _
                                            CStr(goodsPoint) & "|" & _
                                            CStr(goodsCasePoint))
                        ListBox1.SelectedIndex = sendIndex
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' リスト内のキャンペーン価格を変更する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonLabel6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel6.Click
        SetCampaignCasePrice()
    End Sub

    ''' <summary>
    ''' Works like SetCampaignPrice but for the case price: it keeps the row's price and replaces
    ''' the case price from CampaignCasePriceBox when it differs. Example: a blank case column
    ''' parses as 0, so entering 0 changes nothing.
    ''' </summary>
    Private Sub SetCampaignCasePrice()
        If Not DigitTextBox11.Value Is Nothing AndAlso DigitTextBox11.Value.Length > 0 Then
            Dim fixCode As Double = 0
            If Double.TryParse(DigitTextBox11.Value, fixCode) = True AndAlso fixCode > 0 Then
                Dim goodsName As String = TextBox3.Text
                Dim goodsJan As String = DigitTextBox12.Value

                Dim goodsCasePoint As Integer = 0
                Dim goodsPoint As Integer = 0

                Dim goodsPrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 58, 11).Replace("\", ""), goodsPrice)
                Dim goodsCasePrice As Double = 0
                Double.TryParse(MyString.SubString(ListBox1.SelectedItem.ToString, 70, 11).Replace("\", ""), goodsCasePrice)

                goodsPoint = 0
                If PointCheckBox.Checked Then
                    goodsPoint = 2
                End If

                goodsCasePoint = 0
                If CasePointCheckBox.Checked Then
                    goodsCasePoint = 2
                End If

                If CampaignCasePriceBox.Value Is Nothing = False AndAlso CampaignCasePriceBox.Value.Length > 0 Then
                    Dim campaignCasePrice As Double = 0
                    If Double.TryParse(CampaignCasePriceBox.Value, campaignCasePrice) AndAlso goodsCasePrice <> campaignCasePrice Then
                        PutF11Enabled(False)

                        goodsCasePrice = campaignCasePrice

                        Dim sendIndex As Integer = ListBox1.SelectedIndex

                        ListBox1.Items.RemoveAt(sendIndex)
                        ListBox1.Items.Insert(sendIndex, _
                                            fixCode.ToString.PadLeft(10) & "|" & _
                                            MyString.PadRight(goodsName, 30) & "|" & _
                                            goodsJan.PadLeft(15) & "|" & _
                                            ("\" & goodsPrice.ToString("#,0")).PadLeft(11) & "|" & _
                                            ("\" & goodsCasePrice.ToString("#,0")).PadLeft(11) & "|" & _
                                            CStr(goodsPoint) & "|" & _
                                            CStr(goodsCasePoint))
                        ListBox1.SelectedIndex = sendIndex
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' リストへアイテムを追加する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonLabel5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel5.Click
        AddGoods()
    End Sub

    ''' <summary>
    ''' Opens SearchGoodsForm with multi-select. On a return of 0 with a non-empty selection, each
    ''' found code is inserted just after the current row, and index advances so the chosen order is
    ''' kept. Example: with row 2 selected, three codes become rows 3, 4 and 5, and row 5 ends
    ''' selected; with no selection (-1) they start at row 0.
    ''' </summary>
    Private Sub AddGoods()

        Dim select_goodsCode As Double() = Nothing
        '商品を検索する
        If SearchGoodsForm.ShowForm(Me, select_goodsCode, SelectionMode.MultiSimple, -1, -1) = 0 AndAlso _
            Not select_goodsCode Is Nothing AndAlso select_goodsCode.Length > 0 Then
            Dim dr As DataRow = Nothing

            Dim index As Integer = ListBox1.SelectedIndex

            ' Print is disabled before any insert because the list is about to differ from
            ' printLine.
            PutF11Enabled(False)

            For i As Integer = 0 To select_goodsCode.Length - 1
                ' Codes that DB.GetGoodsInfo does not find are skipped without a message.
                If (DB.GetGoodsInfo(select_goodsCode(i).ToString, True, dr) = 0) Then

                    ' A missing case price is written as 0 into the fetched row so the CDbl
                    ' conversion below receives a number. Missing points become "0" in the IIf
                    ' expressions.
                    If dr("CasePrice") Is System.DBNull.Value = True Then
                        dr("CasePrice") = 0
                    End If

                    ListBox1.Items.Insert(index + 1, _
                                    dr("GoodsCode").ToString.PadLeft(10) & "|" & _
                                    MyString.PadRight(dr("GoodsName").ToString, 30) & "|" & _
                                    dr("JanCode1").ToString.PadLeft(15) & "|" & _
                                    ("\" & CDbl(dr("Price")).ToString("#,0")).PadLeft(11) & "|" & _
                                    ("\" & CDbl(dr("CasePrice")).ToString("#,0")).PadLeft(11) & "|" & _
                                    CStr(IIf(dr("Point") Is System.DBNull.Value, "0", dr("Point"))).ToString & "|" & _
                                    CStr(IIf(dr("CasePoint") Is System.DBNull.Value, "0", dr("CasePoint"))).ToString)

                    index += 1
                    ListBox1.SelectedIndex = index

                End If
            Next

        End If
        ListBox1.Select()
        ListBox1.Focus()
    End Sub

    ''' <summary>
    ''' リスト内のアイテムを削除する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonLabel3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel3.Click
        ' After removal, the same index stays selected, or the new last row when the removed row
        ' was last; an emptied list is left with no selection. Example: deleting index 4 of 5 rows
        ' selects index 3.
        Dim index As Integer = ListBox1.SelectedIndex
        If index >= 0 Then
            ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
            If index >= ListBox1.Items.Count Then
                ListBox1.SelectedIndex = index - 1

            ElseIf ListBox1.Items.Count <> 0 Then
                ListBox1.SelectedIndex = index
            End If
            PutF11Enabled(False)
        End If
    End Sub

    ''' <summary>
    ''' Enter in the price box applies the price and moves on to the case price box. Enter there
    ''' applies the case price and returns to the list.
    ''' </summary>
    Private Sub CampaignPriceBox_PressEnter() Handles CampaignPriceBox.PressEnter
        SetCampaignPrice()
        CampaignCasePriceBox.Select()
        CampaignCasePriceBox.Focus()
    End Sub

    Private Sub CampaignCasePriceBox_PressEnter() Handles CampaignCasePriceBox.PressEnter
        SetCampaignCasePrice()
        ListBox1.Select()
        ListBox1.Focus()
    End Sub

#End Region

#Region "入力制御処理"

    ''' <summary>
    ''' Enter in the code box takes the same path as type 1 of InputBox_KeyPress: load the code,
    ''' then move to the caption.
    ''' </summary>
    Private Sub DigitTextBoxC1_PressEnter() Handles DigitTextBoxC1.PressEnter
        InputBox_KeyPress(1)
    End Sub

    ''' <summary>
    ''' 変数用キー押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextBoxC2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxC2.KeyPress
        InputBox_KeyPress(2, e)
    End Sub

    ''' <summary>
    ''' 数量用キー押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        ' Type 3 matches no branch of InputBox_KeyPress(type), so Enter in the list is only marked
        ' handled.
        InputBox_KeyPress(3, e)
    End Sub

    ''' <summary>
    ''' Shift+Up and Shift+Down on the form's KeyDown move the selected row, the same as
    ''' ButtonLabel1 and ButtonLabel2.
    ''' </summary>
    Private Sub InputBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Shift AndAlso e.KeyCode = Keys.Up Then
            UpButtonClick()
        ElseIf e.Shift AndAlso e.KeyCode = Keys.Down Then
            DownButtonClick()
        End If
    End Sub

    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter (13) and Escape (27) are marked handled so the control does not act on them. Only
        ' Enter goes on to the type-specific move.
        If e.KeyChar = Chr(13) OrElse e.KeyChar = Chr(27) Then
            e.Handled = True
            If e.KeyChar = Chr(13) Then
                InputBox_KeyPress(type)
            End If
        End If
    End Sub

    ''' <summary>
    ''' キーパス処理を行う
    ''' </summary>
    ''' <param name="type"></param>
    ''' <remarks></remarks>
    Private Sub InputBox_KeyPress(ByVal type As Integer)
        ' Holding Shift (ShiftKey) reverses the direction. Type 1 then stays in the code box
        ' without loading, and type 2 goes back to the code box instead of on to the list.
        If type = 1 Then
            If ShiftKey = False Then
                DigitTextBoxC1_PressTab()
                TextBoxC2.Select()
                TextBoxC2.Focus()
            End If
        ElseIf type = 2 Then
            If ShiftKey = False Then
                ListBox1.Select()
                ListBox1.Focus()
            Else
                DigitTextBoxC1.Select()
                DigitTextBoxC1.Focus()
            End If
        ElseIf type = 17 Then
            If ShiftKey = False Then
                CampaignPriceBox.Select()
                CampaignPriceBox.Focus()

            Else
                TextBoxC2.Select()
                TextBoxC2.Focus()

            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' 商品名称内容が変更された場合に印刷ボタンを無効にする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextBoxC2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxC2.TextChanged
        ' The caption is part of printLine(0), so editing it disables printing until the next load
        ' or registration.
        PutF11Enabled(False)
    End Sub

    Private Sub PrintCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintCancelButtonLabel.Click
        ' Passes this form and the configured slip printer to PrinterSub.PrnCanSub.
        PrinterSub.PrnCanSub(Me, Config.GetOutSaleSlipPrinter)
    End Sub

#End Region

End Class
