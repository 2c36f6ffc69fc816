''' <summary>
''' A function-key menu that opens touch-panel, register-service, price-change, menu and tax setting
''' forms, and asks for confirmation before data import or export. LoadInit sets each key's label
''' and enabled state, with F3 and F5 depending on Config settings. Each opening key follows the
''' same round trip: disable its button, subscribe to the child form's ClosedForm event, show the
''' child and hide this menu. The matching Closed handler unsubscribes, re-enables the button and
''' shows the menu again.
''' </summary>
Public Class Master2MenuForm
    Inherits BaseFButtonForm1

    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Turns on the close button and blanks status bar slots 1 and 2 before showing the menu, with
    ''' the wait cursor on while the bar is written.
    ''' </summary>
    Public Sub ShowForm(ByVal mainForm As Form)
        '閉じるボタン可
        PutCloseNotify(True)

        Me.Cursor = Cursors.WaitCursor

        WriteStatusBar(" ", Color.Black, 1)
        WriteStatusBar(" ", Color.Black, 2)

        Me.Cursor = Cursors.Hand

        Me.Show()
    End Sub

    ''' <summary>
    ''' If any step throws, for example a Config read, errFlg is set and the form is closed after
    ''' the Try instead of staying open with only some keys set.
    ''' </summary>
    Protected Overrides Sub LoadInit()
        Dim errFlg As Integer = 0
        Try
            ''初期化
            SetInitial(False)

            'タッチパネル登録１
            PutF1Text("タッチパネル登録1...")
            PutF1Enabled(True)

            'タッチパネル登録２
            PutF2Text("タッチパネル登録2...")
            PutF2Enabled(True)

            'レジサービス登録
            If Config.GetRegisterServiceUse Then
                PutF3Text("レジサービス登録...")
                PutF3Enabled(True)
            Else
                PutF3Text("")
                PutF3Enabled(False)
            End If

            '価格変更
            PutF4Text("価格変更...")
            PutF4Enabled(True)

            'オーダー利用
            If Config.GetOrderUse <> 0 Then
                'メニュー登録
                PutF5Text("メニュー登録...")
                PutF5Enabled(True)
            End If

            ''税率設定
            PutF8Text("税率変更...")
            PutF8Enabled(True)

            'データインポート
            PutF10Text("データインポート...")
            PutF10Enabled(True)

            'データエクスポート
            PutF11Text("データエクスポート...")
            PutF11Enabled(True)

            '閉じる
            PutF12Text("閉じる")
        Catch ex As Exception
            errFlg = 1
        End Try
        If errFlg <> 0 Then
            CloseForm()
        End If
    End Sub

    ''' <summary>
    ''' The button is disabled before AddHandler, so a second press cannot subscribe F1Closed twice.
    ''' The subscription is made before ShowForm so that the close event is not missed.
    ''' </summary>
    Protected Overrides Sub F1Button_Click()
        Me.Cursor = Cursors.WaitCursor

        'ボタンを押せない様にする
        PutF1Enabled(False)

        'フォームを閉じた際に呼ばれる関数を登録
        AddHandler SettingTouchForm.ClosedForm, AddressOf Me.F1Closed

        'フォームを開く
        SettingTouchForm.ShowForm(Me, 1)
        Me.Visible = False

    End Sub
    ''' <summary>
    ''' F1 and F2 both subscribe to the same SettingTouchForm.ClosedForm event, so removing this
    ''' handler is needed; otherwise a later close opened from F2 would also run F1Closed.
    ''' </summary>
    Private Sub F1Closed(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.Cursor = Cursors.Hand

        '呼ばれる関数を削除
        RemoveHandler SettingTouchForm.ClosedForm, AddressOf Me.F1Closed

        'ボタンを押せる様にする
        PutF1Enabled(True)
        Me.Visible = True
        Me.Focus()

    End Sub

    Protected Overrides Sub F2Button_Click()
        Me.Cursor = Cursors.WaitCursor

        'ボタンを押せない様にする
        PutF2Enabled(False)

        'フォームを閉じた際に呼ばれる関数を登録
        AddHandler SettingTouchForm.ClosedForm, AddressOf Me.F2Closed

        'フォームを開く
        SettingTouchForm.ShowForm(Me, 2)
        Me.Visible = False

    End Sub
    ''' <summary>
    ''' Mirrors F1Closed for the second touch-panel set, and it removes only its own handler from
    ''' the shared event.
    ''' </summary>
    Private Sub F2Closed(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.Cursor = Cursors.Hand

        '呼ばれる関数を削除
        RemoveHandler SettingTouchForm.ClosedForm, AddressOf Me.F2Closed

        'ボタンを押せる様にする
        PutF2Enabled(True)
        Me.Visible = True
        Me.Focus()

    End Sub

    Protected Overrides Sub F3Button_Click()
        Me.Cursor = Cursors.WaitCursor

        'ボタンを押せない様にする
        PutF3Enabled(False)

        'フォームを閉じた際に呼ばれる関数を登録
        AddHandler RegisterServiceMasterForm.ClosedForm, AddressOf Me.F3Closed

        'フォームを開く
        RegisterServiceMasterForm.ShowForm(Me)
        Me.Visible = False

    End Sub
    Private Sub F3Closed(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.Cursor = Cursors.Hand

        '呼ばれる関数を削除
        RemoveHandler RegisterServiceMasterForm.ClosedForm, AddressOf Me.F3Closed

        'ボタンを押せる様にする
        PutF3Enabled(True)
        Me.Visible = True
        Me.Focus()

    End Sub

    Protected Overrides Sub F4Button_Click()
        Me.Cursor = Cursors.WaitCursor

        'ボタンを押せない様にする
        PutF4Enabled(False)

        'フォームを閉じた際に呼ばれる関数を登録
        AddHandler ChangePriceMasterForm.ClosedForm, AddressOf Me.F4Closed

        'フォームを開く
        ChangePriceMasterForm.ShowForm(Me)
        Me.Visible = False

    End Sub
    Private Sub F4Closed(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.Cursor = Cursors.Hand

        '呼ばれる関数を削除
        RemoveHandler ChangePriceMasterForm.ClosedForm, AddressOf Me.F4Closed

        'ボタンを押せる様にする
        PutF4Enabled(True)
        Me.Visible = True
        Me.Focus()

    End Sub

    Protected Overrides Sub F5Button_Click()
        Me.Cursor = Cursors.WaitCursor

        'ボタンを押せない様にする
        PutF5Enabled(False)

        'フォームを閉じた際に呼ばれる関数を登録
        AddHandler SettingMenuForm.ClosedForm, AddressOf Me.F5Closed

        'フォームを開く
        SettingMenuForm.ShowForm(Me)
        Me.Visible = False

    End Sub
    Private Sub F5Closed(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.Cursor = Cursors.Hand

        '呼ばれる関数を削除
        RemoveHandler SettingMenuForm.ClosedForm, AddressOf Me.F5Closed

        'ボタンを押せる様にする
        PutF5Enabled(True)
        Me.Visible = True
        Me.Focus()

    End Sub

    ''' <summary>
    ''' F6, F7 and F9 are overridden with empty bodies, so pressing them does nothing.
    ''' </summary>
    Protected Overrides Sub F6Button_Click()
    End Sub
    Protected Overrides Sub F7Button_Click()
    End Sub

    Protected Overrides Sub F8Button_Click()
        Me.Cursor = Cursors.WaitCursor

        'ボタンを押せない様にする
        PutF8Enabled(False)

        'フォームを閉じた際に呼ばれる関数を登録
        AddHandler TaxMasterForm.ClosedForm, AddressOf Me.F8Closed

        'フォームを開く
        TaxMasterForm.ShowForm(Me)
        Me.Visible = False

    End Sub
    Private Sub F8Closed(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.Cursor = Cursors.Hand

        '呼ばれる関数を削除
        RemoveHandler TaxMasterForm.ClosedForm, AddressOf Me.F8Closed

        'ボタンを押せる様にする
        PutF8Enabled(True)
        Me.Visible = True
        Me.Focus()

    End Sub

    Protected Overrides Sub F9Button_Click()
    End Sub

    Protected Overrides Sub F10Button_Click()
        ' Shows a yes/no box titled for data import, with this form as owner; no answer is read in
        ' this method.
        MsgBoxForm.ShowBox(Me, "データインポート", "データのインポートを実施しますか？", "はい", "いいえ", 0, 0)

    End Sub

    Protected Overrides Sub F11Button_Click()
        ' Same confirmation box as F10, worded for data export.
        MsgBoxForm.ShowBox(Me, "データエクスポート", "データのエクスポートを実施しますか？", "はい", "いいえ", 0, 0)

    End Sub
End Class
