' Handles the register form's lifecycle and input for a partial Register class, storing references
' to the host form's controls and driving them from keyboard, touch-panel and printer events.
' ShowFormSub1 stores the controls. ShowFormSub2 then resets them, reads settings and shows the
' form, so ShowFormSub1 must run first. LoadInitSub attaches the touch-panel and printer-state
' handlers, and UnloadSub detaches them. Touch-panel events are turned into key input that lands
' in Form_KeyDown, which dispatches on the key and shared mode flags. ClearDim resets the
' per-transaction fields and display labels back to an empty sale.
Option Strict Off
Option Explicit On

Partial Public Class Register

#Region "メソッド"

    ''' <summary>
    '''　タッチパネルからの通信イベントをトリガーに、状態値・データ値等で各種処理を起動します。
    ''' </summary>
    ''' <param name="val1">（Double）タッチパネルからの状態値</param>
    ''' <param name="val2">（String）タッチパネルからの文字列データ値</param>
    ''' <remarks></remarks>
    Private Sub UserTouch(ByVal val1 As Double, ByVal val2 As String)
        ' Dispatches on the panel state value. 0 does nothing here, 1 is a goods button, 2 is a
        ' section code and -1 is a bare shortcut. Any other value, including fractions such as 1.5
        ' since val1 is a Double, falls through with no effect.
        If val1 = 0 Then
            'タッチパネルだけのショートカットキーは、フォーム側でヒットする
        ElseIf val1 = 1 Then                                                    'パネルタッチボタン(1)
            'shortcutkeyに　touchkey の　valueを入れて、キーたたく
            touchGoodsCode = val2
            ' Fixed shortcut number 6 is stored together with the goods code. The
            ' Ctrl+Shift+Packet branch of Form_KeyDown reads touchVal into DoShortcutKey and then
            ' resets it to 0.
            touchVal = 6
            WindowsOpe.SendKeyInputTouchPanel()
        ElseIf val1 = 2 Then                                                    'セクション商品コード送信(2)
            ' CInt converts the string data, so a non-numeric val2 throws InvalidCastException
            ' before F3 is sent. A value such as "2.5" is rounded to the nearest even integer,
            ' giving 2.
            touchSectionCode = CInt(val2)
            My.Computer.Keyboard.SendKeys("{F3}")
        ElseIf val1 = -1 Then                                                   'ショートカットのみ(-1)
            ' The string data itself is the shortcut number here, so "-1" mode lets the panel pick
            ' any DoShortcutKey code. Form_KeyDown consumes it and sets it back to 0.
            touchVal = CInt(val2)
            WindowsOpe.SendKeyInputTouchPanel()
        End If
    End Sub

    ''' <summary>
    '''　タッチパネルからの通信を処理します。
    ''' </summary>
    ''' <param name="val1">（Double）タッチパネルからの状態値</param>
    ''' <param name="val2">（String）タッチパネルからの文字列データ値</param>
    ''' <remarks></remarks>
    Public Sub OnUserTouch(ByVal val1 As Double, ByVal val2 As String)
        ' Public entry point that simply forwards to the private handler, so outside callers and
        ' the TouchForm.UserTouch event take the same path.
        UserTouch(val1, val2)
    End Sub

    ''' <summary>
    '''       　レシートプリンターの異常を通知するのイベントラップ
    ''' </summary>
    ''' <param name="ret">(Integer)レシートプリンターの状態値返り</param>
    ''' <remarks></remarks>
    Private Sub ChangePrinterState(ByVal ret As Integer)
        ' The first message slot is rebuilt from scratch on each printer notification. Once every
        ' flag clears, the message therefore disappears.
        statusBarMessage1Sub1 = ""                              '１つめのメッセージ
        ' Bits are tested in order and each match overwrites the previous text, so only the last
        ' set bit is shown. For example, ret = &H3 sets cover then receipt and shows the receipt
        ' message, while &H7 shows the journal message.
        If (ret And &H1) = &H1 Then                             'CoverState 
            statusBarMessage1Sub1 = "カバーをしめてください"
        End If
        If (ret And &H2) = &H2 Then                             'StationState(Receipt)
            statusBarMessage1Sub1 = "レシートの交換が必要です"
        End If
        If (ret And &H4) = &H4 Then                             'StationState(Journal)
            statusBarMessage1Sub1 = "ジャーナルの交換が必要です"
        End If

        ' Combines the printer message with the second message part kept in statusBarMessage1Sub2,
        ' joining them as "a, b" in red. With both empty, slot 1 is blanked in black.
        If statusBarMessage1Sub1 IsNot Nothing AndAlso statusBarMessage1Sub1.Length > 0 Then
            If statusBarMessage1Sub2 IsNot Nothing AndAlso statusBarMessage1Sub2.Length > 0 Then
                WriteStatusBar(statusBarMessage1Sub1 & ", " & statusBarMessage1Sub2, Drawing.Color.Red, 1)
            Else
                WriteStatusBar(statusBarMessage1Sub1, Drawing.Color.Red, 1)
            End If
        Else
            If statusBarMessage1Sub2 IsNot Nothing AndAlso statusBarMessage1Sub2.Length > 0 Then
                WriteStatusBar(statusBarMessage1Sub2, Drawing.Color.Red, 1)
            Else
                ' A single space rather than an empty string is written, matching the blank
                ' written by LoadInitSub, UnloadSub and SetButtonText.
                WriteStatusBar(" ", Drawing.Color.Black, 1)
            End If
        End If
    End Sub

    ''' <summary>
    '''       　レジボタンクリックによる前処理(オブジェクトの事前定義)
    ''' </summary>
    ''' <param name="f">(Form)　パレントフォーム（レジ１、レジ２のどちらか）</param>
    ''' <param name="trainingLabel">(Label)　ラベルtrainingの参照</param>
    ''' <param name="ReceiptNumberLabel">(Label)　ラベルReceiptNumberの参照</param>
    ''' <param name="PauseLabel">(Label)　ラベルPauseの参照</param>
    ''' <param name="RegTimeLabel">(Label)　ラベルTime の参照</param>
    ''' <param name="MemberLabel1">(Label)　ラベル１の参照（会員番号上４桁まで）</param>
    ''' <param name="MemberLabel2">(Label)　ラベル２の参照（会員番号下４桁まで）</param>
    ''' <param name="TotalLabel">(Label)　ラベル計の参照</param>
    ''' <param name="TotalSubLabel">(Label)　ラベル１２の参照</param>
    ''' <param name="TotalSubLabel2">(MyLabel1)　ラベル返品の参照</param>
    ''' <param name="TotalSubLabel3">(Label)　ラベル３の参照</param>
    ''' <param name="TotalSubLabel4">(MyLabel1)　ラベル入出　の参照</param>
    ''' <param name="TotalSubLabel5">(MyLabel1)　ラベル点滅　の参照</param>
    ''' <param name="ReceiptMoneyLabel">(Label)　ラベルReceiptMoneyの参照</param>
    ''' <param name="ChangeLabel">(Label)　ラベルChange の参照</param>
    ''' <param name="CaseLabel">(MyLabel1)　ケース　の参照</param>
    ''' <param name="NonReceiptLabel">(Label)　レシート選択　の参照</param>
    ''' <param name="InputTextBox">(TextBox)　InputTextBoxの参照</param>
    ''' <param name="TouchCallLabel">(ButtonLabel)　ラベルTouchCallの参照</param>
    ''' <remarks></remarks>
    Public Sub ShowFormSub1(ByRef f As BaseFButtonForm1, ByRef trainingLabel As Label,
                       ByRef ReceiptNumberLabel As Label, ByRef PauseLabel As Label,
                       ByRef RegTimeLabel As Label,
                       ByRef MemberLabel1 As Label, ByRef MemberLabel2 As Label,
                       ByRef TotalLabel As Label, ByRef TotalSubLabel As Label, ByRef TotalSubLabel2 As MyLabel1,
                       ByRef TotalSubLabel3 As Label, ByRef TotalSubLabel4 As MyLabel1, ByRef TotalSubLabel5 As MyLabel1,
                       ByRef ReceiptMoneyLabel As Label, ByRef ChangeLabel As Label,
                       ByRef CaseLabel As MyLabel1, ByRef NonReceiptLabel As Label, ByRef InputTextBox As TextBox,
                       ByRef TouchCallLabel As ButtonLabel, ByRef ButtonLabelGiftPresent As ButtonLabel,
                       ByRef sutTotalPanel As Panel, ByRef sutTotallabel1 As MyLabel1,
                       ByRef sutTotallabel2 As MyLabel1, ByRef sutTotallabel3 As MyLabel1,
                       ByRef sutTotallabel4 As MyLabel1, ByRef sutTotallabel5 As MyLabel1,
                       ByRef sutTotallabel6 As MyLabel1, ByRef sutTotallabel7 As MyLabel1,
                       ByRef RegisterGoodsTable1 As RegisterGoodsTable)

        ' Only stores the references; nothing is drawn here. The ByRef parameters are read, not
        ' reassigned, so the caller's variables are left unchanged. ShowFormSub2, PanelSizeChange,
        ' ClearDim and the key handlers all use these fields afterwards.
        Me.f = f
        Me.trainingLabel = trainingLabel
        Me.ReceiptNumberLabel = ReceiptNumberLabel
        Me.PauseLabel = PauseLabel
        Me.RegTimeLabel = RegTimeLabel
        Me.MemberLabel1 = MemberLabel1
        Me.MemberLabel2 = MemberLabel2
        Me.TotalLabel = TotalLabel
        Me.TotalSubLabel = TotalSubLabel
        Me.TotalSubLabel2 = TotalSubLabel2
        Me.TotalSubLabel3 = TotalSubLabel3
        Me.TotalSubLabel4 = TotalSubLabel4
        Me.TotalSubLabel5 = TotalSubLabel5
        Me.ReceiptMoneyLabel = ReceiptMoneyLabel
        Me.ChangeLabel = ChangeLabel
        Me.CaseLabel = CaseLabel
        Me.NonReceiptLabel = NonReceiptLabel
        Me.InputTextBox = InputTextBox
        Me.TouchCallLabel = TouchCallLabel
        Me.ButtonLabelGiftPresent = ButtonLabelGiftPresent
        Me.subTotalPanel = sutTotalPanel
        Me.subTotalLabel1 = sutTotallabel1
        Me.subTotalLabel2 = sutTotallabel2
        Me.subTotalLabel3 = sutTotallabel3
        Me.subTotalLabel4 = sutTotallabel4
        Me.subTotalLabel5 = sutTotallabel5
        Me.subTotalLabel6 = sutTotallabel6
        Me.subTotalLabel7 = sutTotallabel7
        Me.RegisterGoodsTable1 = RegisterGoodsTable1

    End Sub

    ''' <summary>
    '''       　レジボタンクリックによる前処理の続き
    ''' </summary>
    ''' <param name="closeNotify">(Boolean)閉局ステータスをセットする場合True</param>
    ''' <param name="trainingMode">(Boolean)研修モードの場合True</param>
    ''' <remarks></remarks>
    Public Sub ShowFormSub2(ByVal closeNotify As Boolean, ByVal trainingMode As Boolean)
        Dim memberCardStartValue As String
        Dim memberCardEndValue As String

        ' Without a stored parent form the whole setup, including Show, is skipped silently.
        ' ShowFormSub1 has to have been called with a form first.
        If Me.f Is Nothing = False Then

            ' Wait cursor while settings and controls are loaded; it is switched to the hand
            ' cursor just before Show at the end.
            Me.f.Cursor = Cursors.WaitCursor

            Call PutCloseNotify(closeNotify)
            Call SetTrain(trainingMode, Me.trainingLabel)
            Call SetReceiptNumberLabel(Me.ReceiptNumberLabel)

            'ラベルの初期化-----------------------
            Call SetLabelVisible(Me.PauseLabel, False)

            Call SetLabel(Me.RegTimeLabel, "")
            Call SetLabel(Me.MemberLabel1, "") '会員番号ラベル 上4桁
            Call SetLabel(Me.MemberLabel2, "") '会員番号ラベル 下4桁
            Call SetLabel(Me.TotalLabel, "")
            Call SetLabel(Me.TotalSubLabel, "")
            Call SetMyLabelFrame(Me.TotalSubLabel2, False)
            ' The reset labels take the parent form's back color so they look empty.
            ' TotalSubLabel2 is left blinking, so it flashes as soon as text is later put into it.
            Call SetMyLabelBackColor(Me.TotalSubLabel2, Me.f.BackColor)
            Call SetMyLabelText(Me.TotalSubLabel2, "")
            Call SetMyLabelBlink(Me.TotalSubLabel2, True)
            Call SetLabel(Me.TotalSubLabel3, "")
            Call SetMyLabelFrame(Me.TotalSubLabel4, False)
            Call SetMyLabelBackColor(Me.TotalSubLabel4, Me.f.BackColor)
            Call SetMyLabelText(Me.TotalSubLabel4, "")
            Call SetMyLabelBlink(Me.TotalSubLabel4, False)
            Call SetMyLabelFrame(Me.TotalSubLabel5, False)
            ' Only the RegisterForm2 variant gets a white background on TotalSubLabel5; other
            ' forms match their own back color.
            If TypeOf Me.f Is RegisterForm2 Then
                Call SetMyLabelBackColor(Me.TotalSubLabel5, Color.White)  'レジ2のラベル背景色白
            Else
                Call SetMyLabelBackColor(Me.TotalSubLabel5, Me.f.BackColor)
            End If
            Call SetMyLabelText(Me.TotalSubLabel5, "")
            Call SetMyLabelBlink(Me.TotalSubLabel5, False)
            Call SetLabel(Me.ReceiptMoneyLabel, "")
            Call SetLabel(Me.ChangeLabel, "")

            'ケースラベル
            Call SetMyLabelFrame(Me.CaseLabel, False)
            Call SetMyLabelBackColor(Me.CaseLabel, Me.f.BackColor)
            Call SetMyLabelForeColor(Me.CaseLabel, Color.Red)
            Call SetMyLabelText(Me.CaseLabel, "ケース")
            Call SetMyLabelVisible(Me.CaseLabel, False)
            Call SetMyLabelBlink(Me.CaseLabel, True)

            'NonReceiptラベル
            Call SetLabelVisible(Me.NonReceiptLabel, False)

            'TextBox(入力ブロック)
            Call SetInputTextBox("")

            ' Member card range. Each bound is parsed only when its setting is non-empty.
            ' Double.TryParse writes 0 on a failed parse, so text that is not a number becomes 0.
            memberCardStartValue = Config.GetMemberCardStart()
            memberCardEndValue = Config.GetMemberCardEnd()
            If Not memberCardStartValue Is Nothing AndAlso memberCardStartValue <> "" Then
                Double.TryParse(memberCardStartValue, memberCardStart)
            End If
            If Not memberCardEndValue Is Nothing AndAlso memberCardEndValue <> "" Then
                Double.TryParse(memberCardEndValue, memberCardEnd)
            End If

            ' The range is kept only when both bounds are positive and ordered. For example, start
            ' "1000" and end "500" resets both to 0, as does any empty or unparsable bound.
            If memberCardStart > 0 AndAlso memberCardEnd > 0 AndAlso memberCardStart <= memberCardEnd Then
                '初期設定  
            Else
                memberCardStart = 0
                memberCardEnd = 0
            End If

            '店内案内表示の存在するとき
            If Config.GetSubTouchDisplayLocation() < 0 Then
                ' A negative sub touch display location hides the touch-call button; 0 or more
                ' shows it. Note that the sub display below opens only for a location above 0.
                Call SetButtonLabelVisible(Me.TouchCallLabel, False)
            Else
                Call SetButtonLabelVisible(Me.TouchCallLabel, True)
            End If

            '会計サービスの有無でボタンを表示する
            If Config.GetRegisterServiceUse() Then
                Call SetButtonLabelVisible(Me.ButtonLabelGiftPresent, True)
            Else
                Call SetButtonLabelVisible(Me.ButtonLabelGiftPresent, False)
            End If

            'レジパネル
            Call SetPanelVisible(Me.subTotalPanel, False)
            Call SetMyLabelFrame(Me.subTotalLabel1, False)
            Call SetMyLabelFrame(Me.subTotalLabel2, False)
            Call SetMyLabelFrame(Me.subTotalLabel3, False)

            ' In the subtotal panel, the three caption labels (1-3) are frameless while the three
            ' amount labels (4-6) are framed. Label 7 is an unframed blinking marker.
            Call SetMyLabelFrame(Me.subTotalLabel4, True)
            Call SetMyLabelFrame(Me.subTotalLabel5, True)
            Call SetMyLabelFrame(Me.subTotalLabel6, True)
            Call SetMyLabelFrame(Me.subTotalLabel7, False)
            Call SetMyLabelBlink(Me.subTotalLabel7, True)

            Call SetMyLabelText(Me.subTotalLabel1, "合  計")
            Call SetMyLabelText(Me.subTotalLabel2, "お預り")
            Call SetMyLabelText(Me.subTotalLabel3, "お釣り")
            Call SetMyLabelText(Me.subTotalLabel4, "0")
            Call SetMyLabelText(Me.subTotalLabel5, "0")
            Call SetMyLabelText(Me.subTotalLabel6, "0")
            Call SetMyLabelText(Me.subTotalLabel7, "")

            Call SetMyLabelForeColor(Me.subTotalLabel1, Color.Black)
            Call SetMyLabelForeColor(Me.subTotalLabel2, Color.Aquamarine)
            Call SetMyLabelForeColor(Me.subTotalLabel3, Color.Red)
            Call SetMyLabelForeColor(Me.subTotalLabel4, Color.Black)
            Call SetMyLabelForeColor(Me.subTotalLabel5, Color.Black)
            Call SetMyLabelForeColor(Me.subTotalLabel6, Color.Red)
            Call SetMyLabelForeColor(Me.subTotalLabel7, Color.White)

            ' Caption labels and the marker blend into the panel background, while the amount
            ' labels get solid white or aquamarine boxes.
            Call SetMyLabelBackColor(Me.subTotalLabel1, subTotalPanel.BackColor)
            Call SetMyLabelBackColor(Me.subTotalLabel2, subTotalPanel.BackColor)
            Call SetMyLabelBackColor(Me.subTotalLabel3, subTotalPanel.BackColor)
            Call SetMyLabelBackColor(Me.subTotalLabel4, Color.White)
            Call SetMyLabelBackColor(Me.subTotalLabel5, Color.Aquamarine)
            Call SetMyLabelBackColor(Me.subTotalLabel6, Color.White)
            Call SetMyLabelBackColor(Me.subTotalLabel7, subTotalPanel.BackColor)

            '読上げ音pi wave file
            piVolumn = Config.GetRegPi()
            ' Picks the "pee" sound by volume setting. 2 prefers pee2.wav and 1 prefers pee1.wav,
            ' each only if the file exists. Otherwise it falls back to pee.wav. If none of the
            ' files exists, filePathPee keeps its previous value.
            If piVolumn = 2 AndAlso My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CombinePath(f.AppPath, ".\..\data\pee2.wav")) Then
                filePathPee = My.Computer.FileSystem.CombinePath(f.AppPath, ".\..\data\pee2.wav")
            ElseIf piVolumn = 1 AndAlso My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CombinePath(f.AppPath, ".\..\data\pee1.wav")) Then
                filePathPee = My.Computer.FileSystem.CombinePath(f.AppPath, ".\..\data\pee1.wav")
            ElseIf My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CombinePath(f.AppPath, ".\..\data\pee.wav")) Then
                ' All sound paths resolve to a data folder one level above f.AppPath.
                filePathPee = My.Computer.FileSystem.CombinePath(f.AppPath, ".\..\data\pee.wav")
            End If

            If piVolumn = 2 AndAlso My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CombinePath(f.AppPath, ".\..\data\pi2.wav")) Then
                ' Same volume-and-existence fallback for the key-click "pi" sound that
                ' InputTextBox_KeyPress passes to RegisterSound.CheckPi.
                filePathPi = My.Computer.FileSystem.CombinePath(f.AppPath, ".\..\data\pi2.wav")
            ElseIf piVolumn = 1 AndAlso My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CombinePath(f.AppPath, ".\..\data\pi1.wav")) Then
                filePathPi = My.Computer.FileSystem.CombinePath(f.AppPath, ".\..\data\pi1.wav")
            ElseIf My.Computer.FileSystem.FileExists(My.Computer.FileSystem.CombinePath(f.AppPath, ".\..\data\pi.wav")) Then
                filePathPi = My.Computer.FileSystem.CombinePath(f.AppPath, ".\..\data\pi.wav")
            End If

            '商品入力ごとにレジスターの読上げ サウンド
            digitSound = Config.GetRegiDigitSound()
            '小計表示
            subTotal = Config.GetRegSubSumDisplay()

            ' touchKey is only ever set True here and never cleared in this method, so it keeps
            ' its earlier value for other form types.
            If TypeOf Me.f Is RegisterForm2 Then
                touchKey = True
            End If

            isTrial = Config.IsTrial

            OposIF.ReInit()             'タッチパネル対応

            '子画面表示も前処理で起動する
            If Config.GetSubDisplayLocation() > 0 Then
                ' The sub display form is opened as part of setup, with its data folder resolved
                ' next to the application path.
                SubDisplayForm.ShowForm(Me.f, My.Computer.FileSystem.CombinePath(BaseFButtonForm1.AppPath, ".\..\SubDisplayData\"))
            End If

            '通常カーソル変更　サブルーチンの最後に行う
            Me.f.Cursor = Cursors.Hand
            ' Show is called last so the form appears only after every label, setting and sound
            ' path above is in place.
            Call Me.f.Show()

        End If

    End Sub

    ''' <summary>
    '''       　小計パネル内のラベルの大きさと位置をパネルに合わせる
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PanelSizeChange()
        Dim samll_ As Integer                                                       'Panelの「小」
        Dim large_ As Integer                                                       'Panelの「大」

        ' Width drives horizontal placement and height drives vertical placement; each label is a
        ' quarter of the panel height.
        large_ = Me.subTotalPanel.Width
        samll_ = Me.subTotalPanel.Height

        ' Caption column. Each label is one fifth of the width at x = W/20, on rows at y = H/16,
        ' 6H/16 and 11H/16. For a 600x160 panel this gives 120x40 labels at x = 30, y = 10, 60 and
        ' 110.
        Me.SetMyLabelSizeChange(Me.subTotalLabel1, New Size(CInt(large_ / 5), CInt(samll_ / 4)), New Point(CInt(large_ / 20), CInt(samll_ * 1 / 16)))
        Me.SetMyLabelSizeChange(Me.subTotalLabel2, New Size(CInt(large_ / 5), CInt(samll_ / 4)), New Point(CInt(large_ / 20), CInt(samll_ * 6 / 16)))
        Me.SetMyLabelSizeChange(Me.subTotalLabel3, New Size(CInt(large_ / 5), CInt(samll_ / 4)), New Point(CInt(large_ / 20), CInt(samll_ * 11 / 16)))

        ' Amount column. Each label is two thirds of the width starting at x = W/4, so the
        ' 600-wide example gives 400-wide labels from x = 150 to 550, on the same three rows.
        Me.SetMyLabelSizeChange(Me.subTotalLabel4, New Size(CInt(large_ * 2 / 3), CInt(samll_ / 4)), New Point(CInt(large_ * 15 / 60), CInt(samll_ * 1 / 16)))
        Me.SetMyLabelSizeChange(Me.subTotalLabel5, New Size(CInt(large_ * 2 / 3), CInt(samll_ / 4)), New Point(CInt(large_ * 15 / 60), CInt(samll_ * 6 / 16)))
        Me.SetMyLabelSizeChange(Me.subTotalLabel6, New Size(CInt(large_ * 2 / 3), CInt(samll_ / 4)), New Point(CInt(large_ * 15 / 60), CInt(samll_ * 11 / 16)))

        ' Marker sits on the middle row at x = 111W/120, 4W/60 wide. In the 600-wide example it
        ' spans 555 to 595, just right of the amount column's end at 550.
        Me.SetMyLabelSizeChange(Me.subTotalLabel7, New Size(CInt(large_ * 4 / 60), CInt(samll_ / 4)), New Point(CInt(large_ * 111 / 120), CInt(samll_ * 6 / 16)))

    End Sub

    ''' <summary>
    '''       　レジフォームオープン時、レジ処理初期化
    ''' </summary>
    ''' <returns>(Integer)エラーの場合-1、正常は0</returns>
    ''' <remarks></remarks>
    Public Function LoadInitSub() As Integer

        ' Step marker. Success returns 0 and any exception returns -1, so the intermediate numbers
        ' are never returned to the caller.
        Dim iErrSpot As Integer = 1      'インライン エラー処置用

        Try
            'タッチパネル制御追加
            AddHandler TouchForm.UserTouch, AddressOf Me.UserTouch

            ' The touch handler is now attached, and an exception after this point still returns
            ' -1 with it attached. UnloadSub is where both handlers are removed.
            iErrSpot = 2
            'レシートのエラーを通知するオブザーバー
            AddHandler OposIF.ChangePrinterState, AddressOf Me.ChangePrinterState
            iErrSpot = 3
            Call SetInitial(True)

            iErrSpot = 4
            Call WriteStatusBar(" ", Color.Black, 1)
            Call WriteStatusBar(Config.GetKeyComment(), Color.Black, 2)

            iErrSpot = 5
            Call ClearDim()

            ' Reached only when every step completed, giving the documented success value 0.
            iErrSpot = 0

        Catch ex As Exception

            ' Any exception from the steps above is swallowed and reported only through this
            ' return value.
            iErrSpot = -1

        End Try

        Return iErrSpot

    End Function

    ''' <summary>
    '''       　レジ終了時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UnloadSub()

        ' Leaves the status bar as LoadInitSub sets it: slot 1 blank and slot 2 showing the
        ' configured key comment.
        Call WriteStatusBar(" ", Color.Black, 1)
        Call WriteStatusBar(Config.GetKeyComment(), Color.Black, 2)

        Call ClearDim()

        '客塞画面クリア
        Call SetDisplay("", "", "", "", "", False)
        ' The customer display is blanked and the sub display paused before the event handlers are
        ' detached.
        Call SubDisplayForm.PauseForm()

        'AddHandlerしているのでRemoveHandlerにて削除
        RemoveHandler OposIF.ChangePrinterState, AddressOf Me.ChangePrinterState
        'イベントへのフック解除
        RemoveHandler TouchForm.UserTouch, AddressOf Me.UserTouch

    End Sub

    ''' <summary>
    '''       　キーダウンイベント　各種セット数値、ショートカットキーをSET後、処理実行
    ''' </summary>
    ''' <param name="e">(KeyEventArgs)キーダウンイベントのKeyEventArgs型パラメーター</param>
    ''' <remarks></remarks>
    Public Sub Form_KeyDown(ByVal e As KeyEventArgs)

        'フォームのキー入力を許可しない
        Call Me.f.SetKeyAccept(False)

        ' While beepFlag is set, only Escape is accepted: it plays the pi sound and clears
        ' everything. Every other key only plays the warning.
        If beepFlag = True Then
            If e.KeyCode = Keys.Escape Then
                Call PlayPi()
                Call ClearALL()
            Else
                Call PlayWarning()
            End If
        Else
            If e.KeyCode = Keys.Escape Then                                                                 '{ESC} クリア
                Call PlayPi()
                Call ClearALL()
            ElseIf e.KeyCode = Keys.Tab OrElse e.KeyCode = Keys.OemPeriod Then                              'tab//peri 入力商品指定無し 金額入力
                Call PlayPi()
                ' The typed text is captured before the box is cleared, so GetPriceRow below still
                ' receives what the operator entered.
                Dim s As String = InputTextBox.Text

                Call SetInputTextBox("")
                ' Open-price entry is allowed only in modes 0, 1 and 6, which SetButtonText labels
                ' sale, return and disposal. In deposit and payment modes the key only clears the
                ' box.
                If opeModeFlag = 0 OrElse _
                    opeModeFlag = 1 OrElse _
                    opeModeFlag = 6 Then
                    ' These are separate If blocks, not ElseIf, so each test sees totalModeFlag as
                    ' the previous call left it. If SetSubTotal or ClearALL sets it to 0,
                    ' GetPriceRow also runs in the same keystroke.
                    If totalModeFlag = 1 Then ' 小計が終わってるとき
                        Call SetSubTotal()
                    End If
                    If totalModeFlag = 3 Then '小計押したとき
                        Call ClearALL()
                    End If

                    If totalModeFlag = 0 Then '通常の処理
                        Call GetPriceRow(s, True)
                    End If
                End If
            ElseIf e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then                               'Enter
                Call PressEnter()
            ElseIf e.KeyCode = Keys.Multiply OrElse (e.Shift AndAlso e.KeyCode = Keys.OemSemicolon) Then    'かける * または SHIFT+;
                Call F2_Amount()
            ElseIf e.KeyCode = Keys.Up Then                                                                 '上キー
                ' Rows are numbered from 1, and Up stops at row 1.
                If Me.RegisterGoodsTable1.SelectedRow <> 1 Then
                    Me.RegisterGoodsTable1.SelectedRow -= 1
                End If
            ElseIf e.KeyCode = Keys.Prior Then                                                              'ページアップ
            ElseIf e.KeyCode = Keys.Down Then                                                               '下キー
                ' Down has no upper bound check here; any limit depends on RegisterGoodsTable's
                ' SelectedRow setter.
                Me.RegisterGoodsTable1.SelectedRow += 1
            ElseIf e.KeyCode = Keys.Next Then                                                               'ページダウン
            ElseIf e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Right Then                                 'カーソルの左右
            ElseIf e.KeyCode = Keys.M Then                                                                  'Ctrl+M
                ' Only KeyCode is tested for M, as for the letter shortcuts below. The modifier
                ' state does not change these branches; only the last branch requires Ctrl and
                ' Shift.
                Call MemberButtonLabelClick(0)
            ElseIf e.KeyCode = Keys.Q Then                                                                  'ショートカットキー"Q"(ボタンＱに対応)
                ' Letter keys Q through B and the backslash take their action from configuration.
                ' The stored type is zero-based, so type 0 calls DoShortcutKey(1) and type 11
                ' calls DoShortcutKey(12).
                Call DoShortcutKey(Config.GetKeyQType() + 1)
            ElseIf e.KeyCode = Keys.E Then
                Call DoShortcutKey(Config.GetKeyEType() + 1)
            ElseIf e.KeyCode = Keys.T Then
                Call DoShortcutKey(Config.GetKeyTType() + 1)
            ElseIf e.KeyCode = Keys.U Then
                Call DoShortcutKey(Config.GetKeyUType() + 1)
            ElseIf e.KeyCode = Keys.I Then
                Call DoShortcutKey(Config.GetKeyIType() + 1)
            ElseIf e.KeyCode = Keys.P Then
                Call DoShortcutKey(Config.GetKeyPType() + 1)
            ElseIf e.KeyCode = Keys.Z Then
                Call DoShortcutKey(Config.GetKeyZType() + 1)
            ElseIf e.KeyCode = Keys.C Then
                Call DoShortcutKey(Config.GetKeyCType() + 1)
            ElseIf e.KeyCode = Keys.B Then
                Call DoShortcutKey(Config.GetKeyBType() + 1)
            ElseIf e.KeyCode = Keys.OemBackslash OrElse e.KeyCode = Keys.RWin Then
                Call DoShortcutKey(Config.GetKeyBackSlashType() + 1)
            ElseIf e.KeyCode = Keys.Oemtilde Then                                                           'E-Mailで識別
                Call MemberEmailByAcceptNumber()
            ElseIf e.KeyCode = Keys.K Then
                If DB.ExistsPointChange() = True Then
                    Call PrintCoupon()
                End If
            ElseIf e.KeyCode = Keys.L Then
                Call ButtonLabelGiftPresentClick()

            ElseIf e.KeyCode = Keys.A Then                                                                  'ショートカットキー"A"(ボタンＡに対応)
                ' Keys A, S, F and H are hard-wired to shortcut codes 1, 12, 13 and 14 and ignore
                ' configuration.
                Call DoShortcutKey(1)                                                                       '伝票番号読込
            ElseIf e.KeyCode = Keys.S Then
                Call DoShortcutKey(12)                                                                      '店内案内
            ElseIf e.KeyCode = Keys.F Then
                Call DoShortcutKey(13)                                                                      '会員登録処理
            ElseIf e.KeyCode = Keys.H Then
                Call DoShortcutKey(14)                                                                      '客塞カスタマーディスプレイ消去処理

                '上記以外のショートカットキーは、ボタン値を介さない
                'タッチパネルはshortcutkeyに　touchkey の　valueを入れて、キーたたく
            ElseIf e.Control AndAlso e.Shift AndAlso e.KeyCode = Keys.Packet Then                           'タッチパネルによるキー操作
                ' Touch-panel shortcut arrives as Ctrl+Shift+Packet and runs the code UserTouch
                ' stored in touchVal. It is then reset to 0 so a repeated packet key does not
                ' replay it.
                Call DoShortcutKey(touchVal)
                touchVal = 0
            End If
        End If

        'フォームのキー入力を許可する
        f.SetKeyAccept(True)
    End Sub

    ''' <summary>
    '''       　TextBox KeyPressイベント
    ''' </summary>
    ''' <param name="sender">(Object)イベントの発生オブジェクト</param>
    ''' <param name="e">(KeyPressEventArgs)キーダウンイベントのKeyPressEventArgs型パラメーター</param>
    ''' <remarks></remarks>
    Public Sub InputTextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' In beep mode every character is suppressed with a warning, mirroring the same block in
        ' Form_KeyDown.
        If beepFlag = True Then
            Call PlayWarning()
            e.Handled = True
        Else

            ' Enter (CR) and Escape (27) are marked handled so they are not inserted into the text
            ' box; Form_KeyDown acts on them.
            If e.KeyChar = ControlChars.Cr OrElse e.KeyChar = ChrW(27) Then
                e.Handled = True
            Else
                ' The per-key sound is played only when the digit-sound setting is on, using the
                ' pi file chosen in ShowFormSub2.
                If digitSound Then
                    RegisterSound.CheckPi(filePathPi, e.KeyChar)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    '''      　TextBox TextChanged イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub InputTextBox_TextChanged(sender As Object, e As EventArgs)
        ' Empty text is skipped, so clearing the box through SetInputTextBox("") does not trigger
        ' the filter.
        If Me.InputTextBox IsNot Nothing AndAlso Me.InputTextBox.Text <> "" Then
            ' The caret position is taken as the end of the selection, before the text is
            ' rewritten.
            Dim currentPosition As Integer = Me.InputTextBox.SelectionStart + Me.InputTextBox.SelectionLength

            Dim str As String = Me.InputTextBox.Text
            Call SetInputTextBox(GetOnlyDigit(str))
            If str <> Me.InputTextBox.Text Then '桁制限
                ' Moves the caret back by the number of characters removed. For example, with the
                ' caret at 4 and a 5-character text filtered to 4, the caret is set to 3.
                Call SetInputTextBoxStart(currentPosition - (str.Length - Me.InputTextBox.Text.Length))
            End If
        End If
    End Sub

    ''' <summary>
    '''       　会員ボタンクリック
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub MemberButtonLabelClick()
        ' Parameterless overload used by the button; it uses argument 0, the same value as the M
        ' key in Form_KeyDown.
        MemberButtonLabelClick(0)
    End Sub

    ''' <summary>
    '''       　景品ボタンクリック
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ButtonLabelGiftPresentClick()

        Dim rCode As Double = Nothing
        Dim giftPresentSubItem As String()() = Nothing
        Dim ret As Integer
        Dim subRet As Integer

        ' rCode starts at 0 and is later used as rCode - 1. A successful lookup returning 1 is
        ' raised to 2 so that 1 is passed on; any other code N passes N - 1, for example 5 passes
        ' 4.
        If DB.GetReceiptSlipCode(trainingMode, rCode) = 0 AndAlso rCode = 1 Then
            rCode = 2
        End If

        '会計サービスコード表より、景品の対象をチェックする
        ret = CheckGiftPresent(rCode - 1, True, Nothing, Nothing, giftPresentSubItem)

        ' Results of CheckGiftPresent: 0 means items can be registered, 2 means service codes must
        ' be chosen first, 3 means no receipt and 4 opens the reprint form. Any other value does
        ' nothing.
        If ret = 0 Then
            If giftPresentSubItem IsNot Nothing AndAlso giftPresentSubItem.Length > 0 Then
                If DB.PutReceiptSlipGiftPresent(trainingMode, True, CInt(Config.GetStoreNo()), CInt(Config.GetTerminalNo()), rCode - 1, giftPresentSubItem) = 0 Then
                    Call MsgBoxForm.ShowBox(Me.f, "景品登録", "登録完了しました", "了解")
                Else
                    Call MsgBoxForm.ShowBox(Me.f, "景品登録", "登録失敗１", "了解")
                End If
            Else
                Call MsgBoxForm.ShowBox(Me.f, "景品登録", "登録失敗２", "了解")
            End If
        ElseIf ret = 2 Then
            Dim selectedServiceCode As Integer() = Nothing
            Dim selectedServiceCodeManual As String() = Nothing
            Dim ptTotalTaxExcludeBase As Double
            Dim ptTotalTaxIncludeBase As Double
            ptTotalTaxExcludeBase = Me.pointableTotalTaxExcludeBase
            ptTotalTaxIncludeBase = Me.pointableTotalTaxIncludeBase
            ' Answer 1 keeps the point-eligible totals as the base; any other answer uses the
            ' totals of all goods.
            If MsgBoxForm.ShowBox(Me.f, "景品", "ポイント対象商品ですか", "ポイント対象商品", "商品全部") <> 1 Then
                ptTotalTaxExcludeBase = Me.moneyTotalTaxExclude
                ptTotalTaxIncludeBase = Me.moneyTotalTaxInclude
            End If
            ' Argument 1 and the chosen pre-tax and tax-inclusive bases are passed; the selected
            ' automatic and manual service codes come back through the two array variables.
            subRet = SelectRegisterServiceCode2Form.ShowForm(Me.f, 1, ptTotalTaxExcludeBase, ptTotalTaxIncludeBase, selectedServiceCode, selectedServiceCodeManual, Nothing, Nothing)
            ' The gift check is repeated only with a non-empty selection whose two arrays have
            ' equal length. If that second check is non-zero, no message is shown.
            If subRet = 0 AndAlso selectedServiceCode IsNot Nothing AndAlso selectedServiceCode.Length > 0 AndAlso selectedServiceCodeManual IsNot Nothing AndAlso selectedServiceCode.Length = selectedServiceCodeManual.Length Then
                ret = CheckGiftPresent(rCode - 1, True, selectedServiceCode, selectedServiceCodeManual, giftPresentSubItem)
                If ret = 0 Then
                    If giftPresentSubItem IsNot Nothing AndAlso giftPresentSubItem.Length > 0 Then
                        If DB.PutReceiptSlipGiftPresent(trainingMode, True, CInt(Config.GetStoreNo()), CInt(Config.GetTerminalNo()), rCode - 1, giftPresentSubItem) = 0 Then
                            Call MsgBoxForm.ShowBox(Me.f, "景品登録", "登録完了しました", "了解")
                        Else
                            Call MsgBoxForm.ShowBox(Me.f, "景品登録", "登録失敗１", "了解")
                        End If
                    Else
                        Call MsgBoxForm.ShowBox(Me.f, "景品登録", "登録失敗２", "了解")
                    End If
                End If
            ElseIf subRet = 0 Then
                ' The form returned 0 but no usable selection was made, so "なし" is reported
                ' instead of registering anything.
                Call MsgBoxForm.ShowBox(Me.f, "景品登録", "なし", "了解")
            End If
        ElseIf ret = 3 Then
            'レシートがないとき
            Call WriteReceiptNotice(True)
        ElseIf ret = 4 Then
            ' Result of the reprint form is not acted on; the empty If only evaluates the call.
            If ReprintReceiptForm.ShowForm(Me.f, trainingMode, rCode - 1, 0, 3, Nothing, touchKey) = 0 Then
            End If
        End If

    End Sub

    ''' <summary>
    '''       　動作モードに応じボタン表示を切り替える
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetButtonText()

        ' Only modes 0, 1, 2, 3 and 6 set the title, colors and the F1, F3, F7 and F8 captions.
        ' Any other mode value leaves those as they were, while the shared keys below are always
        ' set.
        Select Case opeModeFlag
            Case 0      '売上
                Call PutTitleLabel("レジ画面 [売上]")
                Call PutTitleLabel3("商 品 名")
                Call PutTitleColor(SystemColors.ControlText)
                Call SetInputTextBoxBackColor(SystemColors.Window)
                Call PutF1Text("返品/入金/支払")
                Call PutF3Text("手入力(部門/金額)...")
                Call PutF7Text("ギフト券/カードなど...")
                Call PutF8Text("空瓶返却...")
            Case 1      '返品
                Call PutTitleLabel("レジ画面 [返品]")
                Call PutTitleLabel3("商 品 名[返品]")
                Call PutTitleColor(Color.DarkOrange)
                Call SetInputTextBoxBackColor(Color.DarkOrange)
                Call PutF1Text("売上/入金/支払")
                Call PutF3Text("手入力(部門/金額)...")
                Call PutF7Text("ギフト券/カードなど...")
                Call PutF8Text("空瓶返却...")
            Case 2      '入金
                Call PutTitleLabel("レジ画面 [入金]")
                Call PutTitleLabel3("入     金")
                Call PutTitleColor(Color.DarkTurquoise)
                Call SetInputTextBoxBackColor(Color.PaleTurquoise)
                Call PutF1Text("売上/返品/支払")
                Call PutF3Text("手入力(部門/金額)...")
                Call PutF7Text("ギフト券/カードなど...")
                Call PutF8Text("外商...")
            Case 3      '支払
                Call PutTitleLabel("レジ画面 [支払]")
                Call PutTitleLabel3("支     払")
                Call PutTitleColor(Color.Magenta)
                Call SetInputTextBoxBackColor(Color.Pink)
                Call PutF1Text("売上/返品/入金")
                Call PutF3Text("")
                Call PutF7Text("")
                Call PutF8Text("")
            Case 6      '廃棄
                Call PutTitleLabel("レジ画面 [廃棄]")
                Call PutTitleLabel3("商 品 名[廃棄]")
                Call PutTitleColor(Color.Coral)
                Call SetInputTextBoxBackColor(Color.Coral)
                Call PutF1Text("売上/入金/支払")
                Call PutF3Text("手入力(部門/金額)...")
                Call PutF7Text("")
                Call PutF8Text("")
        End Select

        ' These function-key captions and the cleared status slot are the same in every mode.
        Call PutF2Text("×(かける)")
        Call PutF4Text("修正(価/数)...")
        Call PutF5Text("クリア")
        Call PutF6Text("値引/割引...")
        Call PutF9Text("小計")

        Call PutF10Text("現計")
        Call PutF11Text("リプリント/領収書...")
        Call PutF12Text("中止/閉")
        Call WriteStatusBar(" ", Color.Black, 1)

    End Sub

    ''' <summary>
    '''      　他フォームからのアクティブ化
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetActivateControl()
        ' When called from a non-UI thread, the call is marshalled synchronously to the form's
        ' thread and re-enters this method, which then takes the Else branch.
        If Me.f.InvokeRequired Then
            Me.f.Invoke(New MethodInvoker(AddressOf Me.SetActivateControl))
        Else
            Call Me.f.Activate()
            Me.f.ActiveControl = Me.InputTextBox
        End If
    End Sub

    ''' <summary>
    '''       　ClearDimサブルーチン(内部非公開)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearDim()
        ' Returns all transaction state to an empty sale: totals mode, goods, discounts, payments,
        ' member data, flags and display labels. It is called from LoadInitSub and UnloadSub.
        totalModeFlag = 0
        tableItem = Nothing : goodsItem = Nothing
        mmtItem = Nothing : subtotalDiscount = Nothing
        ' ReDim without Preserve keeps the array's current size but clears every element.
        ' creditItem must already be allocated, since its Length is read.
        ReDim creditItem(creditItem.Length - 1)
        giftCardItem = Nothing
        couponPointItem = Nothing
        bottleReturnItem = Nothing
        point = 0 : memberCode = 0 : memberName = "" : memberEmail = ""
        memberPro = False : memberPoint = 0
        memberDisenabled = False
        memberLastBuyDay = Nothing
        memberLastTotal = 0
        memberLastRegi = 0
        memberPhone = ""
        Call SetMemberLabel(False)
        y10000Flag = 0
        y10000Flag2 = 0
        Call SetCase(False) : orderCustomerCode = Nothing
        ' A fresh default goods item is displayed at row 1 to reset the order view.
        Dim itemData As New goodsItemStructure
        DisplayOrder(itemData, 1, True, False)

        Call SetReceiptNumberLabel(Me.ReceiptNumberLabel)

        Call SetLabel(Me.RegTimeLabel, "")

        Call SetInputTextBox("")

        Call SetReceiptMoneyLabelBackColor(SystemColors.Window)
        Call SetLabel(Me.ReceiptMoneyLabel, "")

        Call SetMyLabelText(Me.subTotalLabel5, "")

        Call SetLabel(Me.ChangeLabel, "")

        Call SetMyLabelText(Me.subTotalLabel6, "")

        Call SetPanelVisible(Me.subTotalPanel, False)

        ' Price-search and previous-PLU trackers are cleared so the next scan starts without
        ' carrying over any earlier lookup.
        priceSearchFailer = False
        prePlu1 = 0
        prePlu2 = 0

        ' The customer display is left showing the welcome greeting, ready for the next customer.
        Call SetDisplay("ｲﾗｯｼｬｲﾏｾ", "いらっしゃいませ", "", "", "", True)

    End Sub

#End Region

End Class
