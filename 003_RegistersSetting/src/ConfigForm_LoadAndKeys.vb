' Sets up the settings form: it shows the form, draws its tabs, wires the function keys and
' handles keys typed in input boxes. ShowForm clears both status bar panels and calls ReadConfig
' before Show, so the form first appears with the loaded values. LoadInit switches the tab control
' to owner drawing, which makes TabControl1_DrawItem paint every tab, and labels F10 and F12. F10
' and F12 each ask for confirmation through MsgBoxForm before they save or close. Enter and Escape
' in an input box are consumed, and only Enter is passed on with the box's type number.
Imports Registers.Tool
Imports Registers.Table
Imports Registers.Database.Config

Partial Public Class ConfigForm
    Inherits BaseFButtonForm1

    Private Shared ReadOnly versionType As Integer = -1

    ''' <summary>
    ''' These fields are Shared, so each value is common to every ConfigForm instance rather than
    ''' held per form.
    ''' </summary>
    Private Shared editStoreCode As Integer = 0
    Private Shared editRegCode As Integer = 0

    ''' <summary>
    ''' ReadConfig must run before Show; if the order is swapped, the form is shown before its
    ''' fields hold the stored configuration.
    ''' </summary>
    Public Sub ShowForm(ByVal mainForm As Form)

        'クローズ通知
        Me.PutCloseNotify(True)
        'ステータス初期表示
        Me.WriteStatusBar(" ", Color.Black, 1)
        Me.WriteStatusBar(" ", Color.Black, 2)

        'データ読み込み
        Me.ReadConfig()

        'フォーム表示
        Me.Show()


    End Sub

    ''' <summary>
    ''' This handler runs only because LoadInit sets DrawMode to OwnerDrawFixed, and e.Index picks
    ''' the tab page being painted.
    ''' </summary>
    Private Sub TabControl1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabControl1.DrawItem

        Dim tabName As String = CType(sender, TabControl).TabPages(e.Index).Text

        'タブの背景色
        Dim backBrush As Brush
        'タブの文字色
        Dim foreBrush As Brush

        backBrush = New SolidBrush(SystemColors.Control)
        foreBrush = New SolidBrush(SystemColors.ControlText)
        backBrush.Dispose()
        foreBrush.Dispose()

        'タブが選択されているか調べる
        If ((e.State And System.Windows.Forms.DrawItemState.Selected) = System.Windows.Forms.DrawItemState.Selected) Then
            'フォーカスのあるタブ
            'タブの背景
            backBrush = New SolidBrush(Color.Blue)
            'タブの文字
            foreBrush = New SolidBrush(Color.Gold)
        Else
            'フォーカスのないタブ
            backBrush = New SolidBrush(SystemColors.Control)
            foreBrush = New SolidBrush(SystemColors.ControlText)
        End If

        '描画
        e.Graphics.FillRectangle(backBrush, e.Bounds)
        ' The background brush is no longer needed once the fill is done, but foreBrush is kept
        ' until DrawString has used it.
        backBrush.Dispose()

        'タブの大きさを調べ、描画する位置を決定する
        Dim br As Rectangle
        br = e.Bounds
        ' The text rectangle starts 3 pixels below the tab bounds but keeps their full height, so
        ' the centered caption sits lower; for bounds Y=2 and Height=20 it becomes Y=5, Height=20.
        Dim rectf As New RectangleF(br.X, br.Y + 3, e.Bounds.Width, e.Bounds.Height)
        Dim sf As New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        'タブの文字を描く
        e.Graphics.DrawString(tabName, e.Font, foreBrush, rectf, sf)
        sf.Dispose()
        foreBrush.Dispose()
    End Sub


    ''' <summary>
    ''' フォーム初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub LoadInit()

        Dim errFlg As Integer = 0

        Try

            '独自描画描画イベントの登録
            TabControl1.DrawMode = TabDrawMode.OwnerDrawFixed

            ' Each caption gets one trailing full-width space, and DrawItem draws it as part of
            ' the centered text.
            For Each p As TabPage In TabControl1.TabPages
                p.Text = p.Text & "　"
            Next

            Call SetInitial(False)

            'F10ボタン
            PutF10Text("登録")
            PutF10Enabled(True)
            PutF12Text("閉じる")

        Catch ex As Exception
            ' Any exception during setup only sets the flag here, and the form is then closed
            ' after the Try block, so it is not left half initialized.
            errFlg = 1
        End Try

        If errFlg <> 0 Then
            CloseForm()
        End If

    End Sub

    ''' <summary>
    ''' フォームクロース処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Unload()
        'フォームの各タイマーを終了する
        Timer1.Enabled = False
    End Sub


    ''' <summary>
    ''' F1ボタンの処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F1Button_Click()
    End Sub

    ''' <summary>
    ''' F2ボタンの処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F2Button_Click()
    End Sub

    ''' <summary>
    ''' F3ボタンの処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F3Button_Click()
    End Sub

    ''' <summary>
    ''' F4ボタンの処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F4Button_Click()
    End Sub

    ''' <summary>
    ''' F5ボタンの処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F5Button_Click()
        'ステータス表示を消去
        Me.WriteStatusBar(" ", Color.Black, 1)
    End Sub

    ''' <summary>
    ''' F6ボタンの処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F6Button_Click()
    End Sub

    ''' <summary>
    ''' F7ボタンの処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F7Button_Click()
    End Sub

    ''' <summary>
    ''' F8ボタンの処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F8Button_Click()
    End Sub

    ''' <summary>
    ''' F9ボタンの処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F9Button_Click()
    End Sub

    ''' <summary>
    ''' F10ボタンの処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F10Button_Click()

        Dim msgBoxResult As Integer

        '登録
        msgBoxResult = MsgBoxForm.ShowBox(Me, "設定登録", "登録しますか？", "取消", "登録", 1, 0)

        ' Only a result of 2 writes the settings; any other result returns without saving.
        If msgBoxResult = 2 Then
            WriteConfig()
        End If

    End Sub

    ''' <summary>
    ''' F11ボタンの処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F11Button_Click()
    End Sub

    ''' <summary>
    ''' F12ボタンの処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F12Button_Click()

        Dim msgBoxResult As Integer

        msgBoxResult = MsgBoxForm.ShowBox(Me, "設定", "閉じますか？", "はい", "いいえ", 0, 0)

        ' Only a result of 1 closes the form; any other result leaves it open with its edits
        ' intact.
        If msgBoxResult = 1 Then
            'フォームを閉じる
            Me.CloseForm()
        End If

    End Sub


    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' TextBox1's keys are tagged with type 1 so the shared handler can tell which input box
        ' they came from.
        InputBox_KeyPress(1, e)
    End Sub

    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = Chr(Keys.Enter) OrElse e.KeyChar = Chr(Keys.Escape) Then
            ' Marking both keys handled stops the text box from processing them itself. Escape is
            ' absorbed here with nothing else done.
            e.Handled = True

            If e.KeyChar = Chr(Keys.Enter) Then
                InputBox_KeyPress(type)
            End If
        End If

    End Sub


    ''' <summary>
    ''' This overload takes only the box type and is reached from the KeyPress overload after Enter.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)

        If type = 1 Then
            If Not ShiftKey Then
            End If
        ElseIf type = 2 Then
            If Not ShiftKey Then
            End If
        End If

    End Sub

End Class 'ConfigForm
