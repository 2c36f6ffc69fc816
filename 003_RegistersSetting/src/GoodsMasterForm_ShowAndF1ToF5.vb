' Handles showing, initialising, closing and the F1 to F5 keys of the goods master form, and
' decides whether this terminal may update goods data or only read it. LoadInit labels the
' function keys, then asks for the edit right through DB.GetVersion and
' SendComEditStoreCodeRegCode; F4 can clear the editing terminal and try again. When the edit
' right is refused, the update keys F2, F6, F10 and F11 are disabled. The shared flags
' saveVersionType and save6 are set by a successful delete, and Unload reads them to write version
' stamps before it releases the edit right.
Option Strict On

Imports System.Threading
Imports Microsoft.Office.Interop

Partial Public Class GoodsMasterForm
    Inherits BaseFButtonForm1

#Region "コントロール"

    Private WithEvents SupplierNameLabel As System.Windows.Forms.Label
    Private WithEvents PackCaseNumLabel As System.Windows.Forms.Label

#End Region

#Region "メンバー変数"

    '版数種別(1:商品、3:レジ、など)
    Private Shared ReadOnly versionType As Integer = 1

    'レジマスタ編集中の端末の店コード
    Private Shared editStoreCode As Integer = 0
    'レジマスタ編集中の端末のレジコード
    Private Shared editRegCode As Integer = 0
    '編集開始した商品コード(F2削除を押した時点)
    Private Shared editGoodsCode As Double = 0

    '編集するか
    Private Shared setType As Integer = 0

    'セット内商品コード
    Private Shared listIndex1 As Double() = Nothing
    'パッケージ･グループ内商品コード
    Private Shared listIndex2 As Double() = Nothing

    'レジマスタ版数更新するか
    Private Shared saveVersionType As Boolean = False
    'タッチパネル及びレジマスタパッケージ版数更新するか
    Private Shared save6 As Boolean = False

    'ふりがな自動入力用クラス
    Private WithEvents clsTextBoxFuri As IMEComp.Furigana
#End Region

#Region "表示"

    ''' <summary>
    ''' フォームを表示する
    ''' </summary>
    ''' <param name="mainForm">親フォーム</param>
    ''' <param name="goodsCode">表示する商品コード</param>
    ''' <remarks></remarks>
    Public Sub ShowForm(ByVal mainForm As Form, ByVal goodsCode As Double)

        'フォームを表示
        ShowForm(mainForm)
        'コードをセット
        DigitTextBox1.Value = goodsCode.ToString
        '商品情報を表示する
        SearchGoodsInfoFromGoodsCode()

    End Sub

    ''' <summary>
    ''' フォームを表示する
    ''' </summary>
    ''' <param name="mainForm">親フォーム</param>
    ''' <remarks></remarks>
    Public Sub ShowForm(ByVal mainForm As Form)

        '終了を通知する
        PutCloseNotify(True)

        '１行表示するボタン
        WriteStatusBar(" ", Color.Black, 1)
        WriteStatusBar(" ", Color.Black, 2)

        ' SetSection1 always runs; SetSection2 runs only in the branch where ComboBox5 is shown.
        SetSection1()
        '液量行数
        If Config.GetLiqSecMax() > 0 Then
            '液量使用
            ComboBox5.Visible = False
            ' When Config.GetLiqSecMax() is above 0, ComboBox5 is hidden and also disabled, so it
            ' cannot take focus or input; at 0 or below it is shown, enabled and filled by
            ' SetSection2.
            ComboBox5.Enabled = False
        Else
            '液量表示
            ComboBox5.Visible = True
            ComboBox5.Enabled = True
            SetSection2()
        End If

        SetStore()

        ' setType is Shared, so it belongs to the class rather than to this form; resetting it
        ' here stops a value from an earlier showing carrying over.
        setType = 0
        '初期のフォーカスを設定
        DigitTextBox2.Value = Nothing
        ' The goods code box gets focus both through Select and through ActiveControl, so typing
        ' starts in the code field.
        DigitTextBox1.Select()
        Me.ActiveControl = DigitTextBox1

        'セット
        clsTextBoxFuri = New IMEComp.Furigana(TextBox1)
        ' Pages are removed from index 4 down to 1 so that each removal leaves the indices still
        ' to be removed unchanged; with five pages only page 0 remains, and with fewer than five
        ' pages RemoveAt(4) throws ArgumentOutOfRangeException.
        TabControl1.TabPages.RemoveAt(4)
        TabControl1.TabPages.RemoveAt(3)
        TabControl1.TabPages.RemoveAt(2)
        TabControl1.TabPages.RemoveAt(1)

        '表示
        Me.Show()

    End Sub

    ''' <summary>
    ''' タブの描画
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TabControl1_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles TabControl1.DrawItem

        'タブの文字列
        Dim tabText As String = CType(sender, TabControl).TabPages(e.Index).Text
        ' LoadInit sets OwnerDrawFixed, so this handler draws every tab: it fills the background
        ' with the control colour and centres the text 3 pixels below the tab's top edge, and it
        ' creates and disposes the brushes and format on each draw.
        Dim backBrush As Brush = New SolidBrush(SystemColors.Control)
        Dim foreBrush As Brush = New SolidBrush(SystemColors.ControlText)
        '背景を塗る
        e.Graphics.FillRectangle(backBrush, e.Bounds)
        '文字列の描画範囲
        Dim textRect As RectangleF = New RectangleF(e.Bounds.X, e.Bounds.Y + 3, e.Bounds.Width, e.Bounds.Height)
        Dim format As StringFormat = New StringFormat()
        format.Alignment = StringAlignment.Center
        format.LineAlignment = StringAlignment.Center
        '文字列を描画
        e.Graphics.DrawString(tabText, e.Font, foreBrush, textRect, format)
        format.Dispose()
        foreBrush.Dispose()
        backBrush.Dispose()

    End Sub

#End Region

#Region "初期処理"

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub LoadInit()

        '閉じるフラグ
        Dim closeFlag As Integer = 0

        ' Any exception during setup is caught and only sets closeFlag; the form is then closed
        ' after the Try block instead of the error propagating.
        Try

            'OwnerDrawFixed...所有者描画が可能で、項目の高さが同じ
            TabControl1.DrawMode = Windows.Forms.TabDrawMode.OwnerDrawFixed


            '(G)タブの左部分の空白
            For Each page As TabPage In TabControl1.TabPages
                ' Appending a full-width space to each tab title widens the tab, because the
                ' owner-drawn text is centred in the tab bounds.
                page.Text = page.Text + "　"
            Next

            '基本設定
            SetInitial(False)

            'ボタン設定
            PutF2Text("削除")
            PutF2Enabled(True)
            PutF3Text("商品検索...")
            PutF3Enabled(True)
            '編集可能なサーバのみ「編集モード移行」を使用可能
            If Config.GetConnectAddress() = Config.GetWaitAddress() Then
                PutF4Text("編集モード移行")
                PutF4Enabled(True)
            End If
            PutF5Text("クリア")
            PutF5Enabled(True)
            PutF6Text("セット･パッケージ...")
            PutF6Enabled(True)
            PutF7Text("仕入先選択...")
            PutF7Enabled(True)
            '仕入期間
            Dim log_month As Integer = Config.GetLogMonth()
            ' The purchase-history period is clamped to 1 to 36 months: 0 or a negative value
            ' becomes 1, 48 becomes 36, and 12 stays 12, which gives the label "12ヶ月仕入履歴".
            If log_month <= 0 Then
                log_month = 1
            ElseIf log_month > 36 Then
                log_month = 36
            End If
            PutF8Text(log_month & "ヶ月仕入履歴")
            PutF8Enabled(True)
            PutF9Text("商品マスタ出力")
            PutF9Enabled(True)
            PutF10Text("登録")
            PutF10Enabled(True)
            PutF11Text("ﾊﾟｯｹｰｼﾞ･ｹｰｽ登録...")
            PutF11Enabled(True)
            PutF12Text("閉じる")

            '編集中の端末情報を読込む
            Dim version As Double = 0
            ' Both result codes start at -10. If GetVersion fails, SetEditOn is never called, so
            ' the read-mode status shows something like "(5,-10)".
            Dim funcName As Integer = -10 'バージョンマスタ読み込み
            Dim funcName2 As Integer = -10 '編集モードにする
            funcName = DB.GetVersion(versionType, version)
            If funcName = 0 Then
                ' This terminal's store and terminal numbers are sent with the version that was
                ' read; editStoreCode and editRegCode are passed in as well, and the read-mode
                ' status bar reports their values.
                funcName2 = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode( _
                        versionType, version, CInt(Config.GetStoreNo()), _
                        CInt(Config.GetTerminalNo()), editStoreCode, editRegCode)
            End If

            '編集モードにできるか
            If funcName = 0 AndAlso funcName2 = 0 Then
                '編集モード
                WriteStatusBar("編集モード", Color.Black, 2)
                ' Edit mode needs both calls to return 0, and it re-enables the four update keys
                ' F2, F6, F10 and F11.
                TitleColor = SystemColors.ControlText
                PutF2Enabled(True)
                PutF6Enabled(True)
                PutF10Enabled(True)
                PutF11Enabled(True)
            Else
                '読取モード
                WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & _
                        "(" & funcName & "," & funcName2 & ")", Color.Red, 2)
                ' Read mode shows the editing terminal and both result codes, for example "読取モード -
                ' 3-2(0,5)". It disables the four update keys and tells the user that F4 on the
                ' server can release the lock.
                TitleColor = Color.Red
                PutF2Enabled(False)
                PutF6Enabled(False)
                PutF10Enabled(False)
                PutF11Enabled(False)
                MsgBoxForm.ShowBox(Me, "読み取りモード", "参照などの読み取りはできますが" & vbCrLf & _
                        "登録などの更新作業はできません。" & vbCrLf & vbCrLf & _
                        "＊サーバにて「編集モード移行 F4」で解除できます。", "了解", 1, 0)
            End If

            ' Both flags are cleared on each load, so Unload writes version stamps only for
            ' changes made while this form was open.
            saveVersionType = False
            save6 = False

            Label22.Text = ""
            Label21.Text = ""

            '仕入期間
            Label32.Text = ""
            PackCaseNumLabel.Text = ""

        Catch ex As Exception

            closeFlag = 1

        End Try

        'フォームを閉じるか
        If closeFlag <> 0 Then
            Me.CloseForm()
        End If

    End Sub

    ''' <summary>
    ''' フォームの終了処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Unload()
        ' A version stamp is the current local time formatted as yyyyMMddHHmmss, which gives a
        ' 14-digit number from year to second. Kind versionType (1) is written after goods changes
        ' and kind 6 after touch-panel changes. The edit release below runs whether or not any
        ' stamp was written.
        Dim funcName2 As Integer = -10

        '版数を更新する
        If saveVersionType = True Then
            DB.PutVersion(GoodsMasterForm.versionType, CDbl(Now.ToString("yyyyMMddHHmmss")))
        End If
        If save6 = True Then
            DB.PutVersion(6, CDbl(Now.ToString("yyyyMMddHHmmss")))
        End If

        '編集終了させる(レジマスタの編集もここで終了させる)
        funcName2 = SendComEditStoreCodeRegCode.SetEditOffStoreCodeRegCode(versionType, CInt(Config.GetStoreNo()), CInt(Config.GetTerminalNo()))
        If funcName2 = 0 Then
        End If

    End Sub

#End Region

#Region "ボタン処理"

    ''' <summary>
    ''' F1（使用していない）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F1Button_Click()

    End Sub

    ''' <summary>
    ''' F2（削除）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F2Button_Click()

        Dim deleteMode As Integer           '削除モード
        ' Nothing happens unless DigitTextBox1 holds a number greater than 0; an empty,
        ' non-numeric, zero or negative code skips the whole delete.
        Dim goodsCode As Double = 0         '削除の対象とされている商品コード

        'データがある場合は処理を行います
        If Double.TryParse(DigitTextBox1.Value, goodsCode) AndAlso goodsCode > 0 Then
            '削除ﾓｰﾄﾞの選択
            deleteMode = MsgBoxForm.ShowBox(Me, "削除確認", "本当に削除しますか？", "取消", "削除", "完全削除", 1, 0)
            ' The dialog returns the button that was pressed: 1 for 取消, 2 for 削除 and 3 for 完全削除.
            ' These map to DB.DeleteGoodsInfo mode 1 (normal) or mode 2 (also removes price data);
            ' any other result does nothing.
            If deleteMode = 2 OrElse deleteMode = 3 Then
                'モードの対応表
                ' 1 通常削除 2 完全削除(値段情報も削除する)
                Dim intMode As Integer = 0
                If deleteMode = 2 Then
                    intMode = 1
                End If
                If deleteMode = 3 Then
                    intMode = 2
                End If
                ' Only a return of 0 counts as success. In that case the touch-panel entries for
                ' the code are deleted, the touch and register forms are refreshed, and both
                ' version flags are set for Unload. On any other return the flags stay unchanged.
                If DB.DeleteGoodsInfo(goodsCode, intMode) = 0 Then

                    '商品情報編集
                    saveVersionType = True 'レジマスタの版数を更新するようにする
                    'ﾀｯﾁﾊﾟﾈﾙを削除
                    DB.DeleteTouchPanelByGoodsCode(goodsCode)

                    TouchForm.UpdateForm()
                    RegisterForm2.UpdateForm()

                    save6 = True
                    MsgBoxForm.ShowBox(Me, "削除", "削除完了", "了解", 0, 0)
                Else
                    '削除失敗
                    MsgBoxForm.ShowBox(Me, "削除", "削除失敗", "了解", 1, 0)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' F3（検索）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F3Button_Click()

        Dim goodsCode As Double = 0

        ' goodsCode is read back after the search form closes, and it is used only when the return
        ' value is 0 and the code is positive; every other return value is ignored.
        Dim retF3 As Integer = SearchGoodsForm.ShowForm(Me, goodsCode, -1)
        Select Case retF3
            Case 0
                ' Shift is released first, and then the goods are loaded through the same path as
                ' pressing Enter in the code box.
                If goodsCode > 0 Then

                    'コードを表示
                    DigitTextBox1.Value = goodsCode.ToString()
                    'ShiftキーONを解除
                    PutShiftKeyOff()
                    '商品情報を表示する
                    DigitTextBox1_PressEnter()

                End If
        End Select

    End Sub

    ''' <summary>
    ''' F4（編集モード移行）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F4Button_Click()

        'レジマスタで使用している
        '他の編集中の端末 edit_store_code,edit_reg_codeを上書きする

        PutF4Enabled(False)

        ' F4 stays disabled while the dialog is open, so it cannot be started twice, and it is
        ' re-enabled at the end whether or not the user confirmed; a return of 1 means 移行 was
        ' pressed.
        If MsgBoxForm.ShowBox(Me, "編集モード", "編集モードへ移行しますか？", "移行", "取消", 0, 0) = 1 Then


            'バージョンマスタを 編集移行したい端末 で上書き
            Dim funcName1 As Integer = DB.PutEditStoreCodeRegCode(versionType, 0, 0)

            '商品マスタ編集中の端末情報を読み込む
            Dim version As Double = 0
            ' The editing store and register are first overwritten with 0, 0 in the version
            ' master, which takes over from any other terminal. The same steps as in LoadInit then
            ' try to get the edit right.
            Dim funcName As Integer = -10 'バージョンマスタ読み込み
            Dim funcName2 As Integer = -10 '編集モードにする
            funcName = DB.GetVersion(versionType, version)
            If funcName = 0 Then
                funcName2 = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, version, CInt(Config.GetStoreNo()), CInt(Config.GetTerminalNo()), editStoreCode, editRegCode)
            End If

            '編集モードにできるか
            If funcName = 0 AndAlso funcName2 = 0 Then
                '編集モード
                WriteStatusBar("編集モード", Color.Black, 2)
                TitleColor = SystemColors.ControlText
                PutF2Enabled(True)
                PutF6Enabled(True)
                PutF10Enabled(True)
                PutF11Enabled(True)
            Else
                '読取モード
                WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & _
                        "(" & funcName & "," & funcName2 & ")", Color.Red, 2)
                TitleColor = Color.Red
                PutF2Enabled(False)
                PutF6Enabled(False)
                PutF10Enabled(False)
                PutF11Enabled(False)
            End If

            ' The completion message appears on both paths; the status bar and title colour show
            ' whether edit mode was actually obtained.
            MsgBoxForm.ShowBox(Me, "編集モード", "完了しました", "了解", 0, 0)

        End If

        PutF4Enabled(True)

    End Sub

    ''' <summary>
    ''' F5（クリア）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub F5Button_Click()

        'ステータス１行
        WriteStatusBar(" ", Color.Black, 1)
        'クリア
        ClearForm()
        ' Clearing also resets the shared goods code and set flag, so the next edit or set
        ' operation starts from nothing.
        editGoodsCode = 0
        setType = 0

    End Sub

#End Region

#Region "内部処理"

    ''' <summary>
    ''' Excelファイルを作る
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub MakeExcelFileStart()

        'クラスインスタンスを作成する
        Dim oTh As System.Threading.Thread = New System.Threading.Thread _
            (AddressOf MakeExcelFile)
        'スレッドに名前を付ける
        oTh.Name = "MakeExcelFile"
        'スレッドをバックグラウンドで実行する
        oTh.IsBackground = True
        'スレッドを開始する
        oTh.Start()

    End Sub

#End Region

End Class
