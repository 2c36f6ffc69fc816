''' <summary>
''' A print menu that maps function keys F2 to F11 to report input screens, external programs and an
''' electronic journal view. Several keys share one pattern: disable the key, subscribe to the child
''' form's ClosedForm event, show the child and hide this menu. The matching closed handler
''' unsubscribes, re-enables the key and shows the menu again. F9 and F10 can instead launch an
''' executable through StartFile, which blocks until that process exits. LoadInit labels and enables
''' the keys when the form loads, and closes the menu if any setup step throws.
''' </summary>
Public Class PrintMenuForm
    Inherits BaseFButtonForm1

    '***************************************************************************
    '   関数定義
    '***************************************************************************
    'フォームを表示する
    '   引　数：mainForm --> メインフォーム
    '   戻り値：なし
    Public Sub ShowForm(ByVal mainForm As Form)
        'クローズ通知
        PutCloseNotify( True )

        ' The wait cursor is swapped back to the hand cursor straight after the status bar is
        ' cleared; the hand cursor is the menu's idle cursor, which every closed handler also
        ' restores.
        Me.Cursor = Cursors.WaitCursor
        'ステータスバー表示
        WriteStatusBar( " ", Color.Black , 1)
        WriteStatusBar( " ", Color.Black , 2)
        Me.Cursor = Cursors.Hand
        'フォーム表示
        Me.Show()
    End Sub

    '-----------------------------------------------------------------------
    '   機能：各コントロールの初期化処理を行う。
    '   引数：なし
    '   戻値：なし
    '-----------------------------------------------------------------------,
    Protected Overrides Sub LoadInit()
        ' This stays 0 unless the Try block throws; any nonzero value makes the code after the Try
        ' call CloseForm, so a half-initialised menu is not left open.
        Dim intRet As Integer = 0       '実行結果

        Try
            '-------------------------------------------------------------------
            '   初期設定
            '-------------------------------------------------------------------
            SetInitial(False)

            '-------------------------------------------------------------------
            '   画面表示設定
            '-------------------------------------------------------------------
            '１頁   F1:-(F1は使用せず)
            PutF1Text("")
            ' F1 gets empty text but is still enabled; pressing it runs F1Button_Click, which does
            ' nothing.
            PutF1Enabled(True)
            'F2:得意先請求一覧...
            PutF2Text("得意先請求一覧...")
            PutF2Enabled(True)
            'F3:仕入先支払一覧...
            PutF3Text("仕入先支払一覧...")
            PutF3Enabled(True)
            'F4:レジ指定日売上...
            PutF4Text("レジ指定日売上...")
            PutF4Enabled(True)
            'F5:商品一覧...
            PutF5Text("商品一覧...")
            PutF5Enabled(True)
            'F6:販売報告...
            PutF6Text("販売報告...")
            PutF6Enabled(True)
            'F7:-(F7は使用せず)
            'F8:日報・月報...
            PutF8Text("日報・月報...")
            PutF8Enabled(True)
            'F9:ABC分析...
            PutF9Text("ABC分析...")
            PutF9Enabled(True)
            'F10:送信
            If (Config.GetMailMemberUse()) Then
                ' F10 is labelled and enabled only when Config.GetMailMemberUse returns True;
                ' otherwise it keeps whatever state SetInitial and the base form gave it.
                PutF10Text("送信")
                PutF10Enabled(True)
            End If
            'F11:電子ジャーナル
            PutF11Text("電子ジャーナル")
            PutF11Enabled(True)
            'F12:閉じる
            PutF12Text("閉じる")
        Catch ex As System.Exception
            intRet = 1
        End Try

        'エラー発生時、メニュー画面を閉じる
        If intRet <> 0 Then
            'フォームを閉じる
            Me.CloseForm()
        End If

    End Sub

    '*************************************************************************
    '   機能：F1ボタンクリック処理
    '   引数：なし
    '   戻値：なし
    '*************************************************************************
    Protected Overrides Sub F1Button_Click()
    End Sub
    Private Sub F1Closed(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    '*************************************************************************
    '   機能：F2ボタンクリック処理
    '   引数：なし
    '   戻値：なし
    '*************************************************************************
    Protected Overrides Sub F2Button_Click()
        'WORK0.21 STT
        Me.Cursor = Cursors.WaitCursor
        ' Disabling F2 while the child is open stops a second click from adding another handler
        ' and reopening the form; F2Closed re-enables it.
        PutF2Enabled(False)

        ' F2Closed removes this handler again, so each click leaves at most one live subscription.
        AddHandler Report1InputForm.ClosedForm, AddressOf F2Closed
        ' F3 opens this same Report1InputForm with 2, so this number is the only thing that
        ' separates the two lists opened from this menu.
        Report1InputForm.ShowForm(Me, 1)
        ' The menu stays hidden until the child raises ClosedForm and F2Closed makes it visible
        ' again.
        Me.Visible = False
        'WORK0.21 END
    End Sub
    Private Sub F2Closed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'WORK0.21 STT
        Me.Cursor = Cursors.Hand
        ' Report1InputForm is shared by F2 and F3, so removing the handler matters: if it stayed
        ' attached, closing the form after an F3 press would also run F2Closed and re-enable F2.
        RemoveHandler Report1InputForm.ClosedForm, AddressOf F2Closed
        PutF2Enabled(True)
        Me.Visible = True
        ' Focus is returned so keyboard input goes to the menu again after the child form goes
        ' away.
        Me.Focus()
        'WORK0.21 END
    End Sub

    '*************************************************************************
    '   機能：F3ボタンクリック処理
    '   引数：なし
    '   戻値：なし
    '*************************************************************************
    Protected Overrides Sub F3Button_Click()
        'WORK0.21 STT
        Me.Cursor = Cursors.WaitCursor
        PutF3Enabled(False)

        AddHandler Report1InputForm.ClosedForm, AddressOf F3Closed
        Report1InputForm.ShowForm(Me, 2)
        Me.Visible = False
        'WORK0.21 END
    End Sub
    Private Sub F3Closed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'WORK0.21 STT
        Me.Cursor = Cursors.Hand
        RemoveHandler Report1InputForm.ClosedForm, AddressOf F3Closed
        PutF3Enabled(True)
        Me.Visible = True
        Me.Focus()
        'WORK0.21 END
    End Sub

    '*************************************************************************
    '   機能：F4ボタンクリック処理
    '   引数：なし
    '   戻値：なし
    '*************************************************************************
    Protected Overrides Sub F4Button_Click()
        ' F4 uses no close event and never hides the menu; the key is enabled again as soon as
        ' CheckSalesForm.ShowForm returns.
        PutF4Enabled(False)
        'レジ指定日売上フォームを表示する
        CheckSalesForm.ShowForm(Me, DB.receiptPath(3), 3)
        PutF4Enabled(True)
    End Sub

    '*************************************************************************
    '   機能：F5ボタンクリック処理
    '   引数：なし
    '   戻値：なし
    '*************************************************************************
    Protected Overrides Sub F5Button_Click()
        'WORK0.21 STT
        Me.Cursor = Cursors.WaitCursor
        PutF5Enabled(False)

        'クローズィングイベントハンドラー登録
        AddHandler Report2InputForm.ClosedForm, AddressOf F5Closed
        Report2InputForm.ShowForm(Me)
        Me.Visible = False
        'WORK0.21 END
    End Sub
    Private Sub F5Closed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'WORK0.21 STT
        Me.Cursor = Cursors.Hand
        'クローズィングイベントハンドラー解除
        RemoveHandler Report2InputForm.ClosedForm, AddressOf F5Closed
        PutF5Enabled(True)
        Me.Visible = True
        Me.Focus()
        'WORK0.21 END
    End Sub

    '*************************************************************************
    '   機能：F6ボタンクリック処理
    '   引数：なし
    '   戻値：なし
    '*************************************************************************
    Protected Overrides Sub F6Button_Click()
        'WORK0.21 STT
        Me.Cursor = Cursors.WaitCursor
        PutF6Enabled(False)

        'クローズィングイベントハンドラー登録
        AddHandler Report3InputForm.ClosedForm, AddressOf F6Closed
        ' Report3InputForm follows the same pattern as F5: subscribe, show, hide the menu, and
        ' undo all three in F6Closed.
        Report3InputForm.ShowForm(Me)
        Me.Visible = False
        'WORK0.21 END
    End Sub
    Private Sub F6Closed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'WORK0.21 STT
        Me.Cursor = Cursors.Hand
        'クローズィングイベントハンドラー解除
        RemoveHandler Report3InputForm.ClosedForm, AddressOf F6Closed
        PutF6Enabled(True)
        Me.Visible = True
        Me.Focus()
        'WORK0.21 END
    End Sub

    '*************************************************************************
    '   機能：F7ボタンクリック処理
    '   引数：なし
    '   戻値：なし
    '*************************************************************************
    Protected Overrides Sub F7Button_Click()
    End Sub

    '*************************************************************************
    '   機能：F8ボタンクリック処理
    '   引数：なし
    '   戻値：なし
    '*************************************************************************
    Protected Overrides Sub F8Button_Click()
        'WORK0.21 STT
        Me.Cursor = Cursors.WaitCursor
        PutF8Enabled(False)

        'クローズィングイベントハンドラー登録
        AddHandler Report4InputForm.ClosedForm, AddressOf F8Closed
        ' Report4InputForm follows the same pattern as F5: subscribe, show, hide the menu, and
        ' undo all three in F8Closed.
        Report4InputForm.ShowForm(Me)
        Me.Visible = False
        'WORK0.21 END
    End Sub
    Private Sub F8Closed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'WORK0.21 STT
        Me.Cursor = Cursors.Hand
        'クローズィングイベントハンドラー解除
        RemoveHandler Report4InputForm.ClosedForm, AddressOf F8Closed
        PutF8Enabled(True)
        Me.Visible = True
        Me.Focus()
        'WORK0.21 END
    End Sub

    '*************************************************************************
    '   機能：F9ボタンクリック処理
    '   引数：なし
    '   戻値：なし
    '*************************************************************************
    Protected Overrides Sub F9Button_Click()
        ' A configured path that is non-empty and names an existing file replaces the built-in ABC
        ' form: the file is started and the method returns before any key is disabled or the menu
        ' is hidden.
        Dim path As String = Config.GetAccessPath()

        'ABC分析用のファイルが存在しているか
        If (path IsNot Nothing AndAlso 0 < path.Length AndAlso _
          My.Computer.FileSystem.FileExists(path) ) Then
            ' StartFile waits for the process to exit, so the menu does not respond until the
            ' external program closes.
            StartFile(path)
            Return
        End If

        'WORK0.21 STT
        Me.Cursor = Cursors.WaitCursor
        PutF9Enabled(False)

        'クローズィングイベントハンドラー登録
        AddHandler ReportABC1Form.ClosedForm, AddressOf F9Closed
        ReportABC1Form.ShowForm(Me)
        Me.Visible = False
        'WORK0.21 END
    End Sub
    Private Sub F9Closed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'WORK0.21 STT
        Me.Cursor = Cursors.Hand
        'クローズィングイベントハンドラー解除
        RemoveHandler ReportABC1Form.ClosedForm, AddressOf F9Closed
        PutF9Enabled(True)
        Me.Visible = True
        Me.Focus()
        'WORK0.21 END
    End Sub

    '*************************************************************************
    '   機能：F10ボタンクリック処理
    '   引数：なし
    '   戻値：なし
    '*************************************************************************
    Protected Overrides Sub F10Button_Click()
        ' This relative path is resolved against the process's current working directory. If no
        ' file is found there, F10 does nothing and shows no message.
        Dim path As String = ".\MailSend.exe"

        'メール送信用のファイルが存在しているか
        If (path IsNot Nothing AndAlso 0 < path.Length AndAlso _
          My.Computer.FileSystem.FileExists(path) ) Then
            StartFile(path)
            Return
        End If
    End Sub

    '*************************************************************************
    '   機能：F11ボタンクリック処理
    '   引数：なし
    '   戻値：なし
    '*************************************************************************
    Protected Overrides Sub F11Button_Click()
        ' F11 neither disables a key nor hides the menu, and it subscribes to no close event.
        EJournalForm.ShowForm(Me)
    End Sub

    ''' <summary>
    ''' StartFile checks again that the path exists, so it can be called without the callers'
    ''' checks. Any exception from starting or waiting on the process is swallowed.
    ''' </summary>
    Private Sub StartFile(ByVal path As String)
        Dim exeProc As Process = Nothing

        Try
            'ファイルが存在しているか
            If (path IsNot Nothing AndAlso 0 < path.Length AndAlso _
              System.IO.File.Exists(path) ) Then
                exeProc = System.Diagnostics.Process.Start(path)
                ' WaitForExit blocks the calling thread, which is the UI thread when called from a
                ' button handler.
                exeProc.WaitForExit()
            End If
        Catch ex As Exception
            'エラーは無視する
        Finally
            'Process開放
            If (exeProc IsNot Nothing) Then
                ' This runs in Finally, so the process handle is released even when WaitForExit
                ' throws.
                exeProc.Close()
                exeProc.Dispose()
                exeProc = Nothing
            End If
        End Try
    End Sub

End Class
