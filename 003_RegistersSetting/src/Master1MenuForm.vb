' Shows a function-key menu, derived from BaseFButtonForm1, that opens the master registration
' screens. LoadInit labels and enables F1 to F11 and labels F12; F10 is offered only when
' Config.GetMailMemberUse is True. Most keys follow one handshake: the key disables itself and
' subscribes its Closed handler to the target form's ClosedForm event. It then shows the target
' and hides the menu. The matching Closed handler unsubscribes, re-enables that key, and shows and
' focuses the menu again. F5 and F6 share PartnerMasterForm, and F7 and F8 share
' CustomerPriceMasterForm, each pair told apart by the first ShowForm argument. F9 skips the
' handshake.
Imports Utility.Constraints
Imports Utility.Store

#Region "Master1MenuFormClassの定義"
Partial Public Class Master1MenuForm
  Inherits BaseFButtonForm1

#Region "Masterメニュー画面の初期処理"
  ''' <summary>Masterメニュー画面の初期処理(デフォルト表示を指定)</summary>
  ''' <param name="mainForm">BaseForm</param>
  ''' <remarks></remarks>
  Public Sub ShowForm(ByVal mainForm As Form)
    PutCloseNotify(True)
    Me.Cursor = Cursors.WaitCursor
    ' Blanks status bar panes 1 and 2 before the menu appears.
    WriteStatusBar(" ", Color.Black, 1)
    WriteStatusBar(" ", Color.Black, 2)
    ' Hand is the idle cursor that every Closed handler also restores.
    Me.Cursor = Cursors.Hand
    Me.Show()
  End Sub
#End Region

  ''' <summary>起動時処理</summary>
  ''' <remarks></remarks>
  Protected Overrides Sub LoadInit()
    Dim returnValue As Integer = 0

    ' Any exception while labeling the keys sets returnValue to 1, and the check after the block
    ' closes the form instead of showing a partly set up menu.
    Try
      SetInitial(False)

      ''商品登録
      PutF1Text("商品登録...")
      PutF1Enabled(True)
      ''キャンペーン登録
      PutF2Text("キャンペーン登録...")
      PutF2Enabled(True)
      ''ミックスマッチ登録
      PutF3Text("ミックスマッチ登録...")
      PutF3Enabled(True)
      ''部門登録
      PutF4Text("部門登録...")
      PutF4Enabled(True)
      ''仕入先登録
      PutF5Text("仕入先登録...")
      PutF5Enabled(True)
      ''得意先登録
      PutF6Text("得意先登録...")
      PutF6Enabled(True)
      ''得意先単価登録
      PutF7Text("得意先単価登録...")
      PutF7Enabled(True)
      ''得単事前登録   
      PutF8Text("得単事前登録...")
      PutF8Enabled(True)
      ''会員編集登録
      PutF9Text("会員編集登録...")
      PutF9Enabled(True)

      ''2016.10.14
      If Config.GetMailMemberUse = True Then
        ''入店時、会員名をメール送信使用時
        ''会員価格登録
        PutF10Text("会員価格登録...")
        PutF10Enabled(True)
      Else
        ''会員価格登録
        PutF10Text(" ")
        ' With mail member use off, F10 gets a blank caption and is disabled.
        PutF10Enabled(False)
      End If

      ''係員登録
      PutF11Text("係員登録...")
      PutF11Enabled(True)
      ''閉じるをセット
      PutF12Text("閉じる")

    Catch ex As Exception
      ' The exception itself is discarded; only the fact of failure is kept.
      returnValue = 1
    End Try

    If returnValue <> 0 Then
      CloseForm()
    End If

  End Sub

  ''' <summary>F1　商品登録ボタン押下処理</summary>
  ''' <remarks></remarks>
  Protected Overrides Sub F1Button_Click()

    ' Order matters: the key is disabled so a repeated press cannot subscribe F1Closed twice, and
    ' the handler is attached before ShowForm so a close raised by the target is not missed.
    Me.Cursor = Cursors.WaitCursor
    PutF1Enabled(False)
    AddHandler GoodsMasterForm.ClosedForm, AddressOf F1Closed
    GoodsMasterForm.ShowForm(Me)
    Me.Visible = False

  End Sub

  ''' <summary>F1　商品登録画面から戻った場合の処理</summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub F1Closed(ByVal sender As Object, ByVal e As EventArgs)

    Me.Cursor = Cursors.Hand
    ' Removed so the next F1 press adds exactly one subscription; otherwise F1Closed would run
    ' once more for every earlier visit.
    RemoveHandler GoodsMasterForm.ClosedForm, AddressOf F1Closed
    PutF1Enabled(True)
    Me.Visible = True
    Me.Focus()

  End Sub

  ''' <summary>F2　キャンペーン登録ボタン押下処理</summary>
  ''' <remarks></remarks>
  Protected Overrides Sub F2Button_Click()

    Me.Cursor = Cursors.WaitCursor
    PutF2Enabled(False)
    AddHandler CampaignMasterForm.ClosedForm, AddressOf F2Closed
    CampaignMasterForm.ShowForm(Me)
    Me.Visible = False

  End Sub

  ''' <summary>F2　キャンペーン登録画面から戻った場合の処理</summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub F2Closed(ByVal sender As Object, ByVal e As EventArgs)

    ' Same return handshake as F1Closed, scoped to CampaignMasterForm and the F2 key.
    Me.Cursor = Cursors.Hand
    RemoveHandler CampaignMasterForm.ClosedForm, AddressOf F2Closed
    PutF2Enabled(True)
    Me.Visible = True
    Me.Focus()

  End Sub

  ''' <summary>F3　ミックスマッチ登録ボタン押下処理</summary>
  ''' <remarks></remarks>
  Protected Overrides Sub F3Button_Click()

    Me.Cursor = Cursors.WaitCursor
    PutF3Enabled(False)
    AddHandler MmtMasterForm.ClosedForm, AddressOf F3Closed
    ' Same handshake as F1, for MmtMasterForm.
    MmtMasterForm.ShowForm(Me)
    Me.Visible = False

  End Sub

  ''' <summary>F3　ミックスマッチ登録画面から戻った場合の処理</summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub F3Closed(ByVal sender As Object, ByVal e As EventArgs)

    Me.Cursor = Cursors.Hand
    RemoveHandler MmtMasterForm.ClosedForm, AddressOf F3Closed
    PutF3Enabled(True)
    Me.Visible = True
    Me.Focus()

  End Sub

  ''' <summary>F4　部門登録ボタン押下処理</summary>
  ''' <remarks></remarks>
  Protected Overrides Sub F4Button_Click()

    Me.Cursor = Cursors.WaitCursor
    PutF4Enabled(False)
    AddHandler SectionMasterForm.ClosedForm, AddressOf F4Closed
    ' Same handshake as F1, for SectionMasterForm.
    SectionMasterForm.ShowForm(Me)
    Me.Visible = False

  End Sub

  ''' <summary>F4　部門登録画面から戻った場合の処理</summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub F4Closed(ByVal sender As Object, ByVal e As EventArgs)

    Me.Cursor = Cursors.Hand
    RemoveHandler SectionMasterForm.ClosedForm, AddressOf F4Closed
    PutF4Enabled(True)
    Me.Visible = True
    Me.Focus()

  End Sub

  ''' <summary>F5　仕入先登録ボタン押下処理</summary>
  ''' <remarks></remarks>
  Protected Overrides Sub F5Button_Click()

    Me.Cursor = Cursors.WaitCursor
    PutF5Enabled(False)
    AddHandler PartnerMasterForm.ClosedForm, AddressOf F5Closed
    ' PartnerMasterForm is opened with first argument 2 here and 1 under F6; separate Closed
    ' handlers let each re-enable only its own key.
    PartnerMasterForm.ShowForm(Me, 2, 0, 0, "")
    Me.Visible = False

  End Sub

  ''' <summary>F5　仕入先登録画面から戻った場合の処理</summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub F5Closed(ByVal sender As Object, ByVal e As EventArgs)

    Me.Cursor = Cursors.Hand
    RemoveHandler PartnerMasterForm.ClosedForm, AddressOf F5Closed
    PutF5Enabled(True)
    Me.Visible = True
    Me.Focus()

  End Sub

  ''' <summary>F6　得意先登録ボタン押下処理</summary>
  ''' <remarks></remarks>
  Protected Overrides Sub F6Button_Click()
    Me.Cursor = Cursors.WaitCursor
    PutF6Enabled(False)
    AddHandler PartnerMasterForm.ClosedForm, AddressOf F6Closed
    ' Same target as F5 but with first argument 1, so F6Closed rather than F5Closed restores the
    ' menu.
    PartnerMasterForm.ShowForm(Me, 1, 0, 0, "")
    Me.Visible = False

  End Sub

  ''' <summary>F6　得意先登録画面から戻った場合の処理</summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub F6Closed(ByVal sender As Object, ByVal e As EventArgs)

    Me.Cursor = Cursors.Hand
    RemoveHandler PartnerMasterForm.ClosedForm, AddressOf F6Closed
    PutF6Enabled(True)
    Me.Visible = True
    Me.Focus()

  End Sub

  ''' <summary>F7　得意先単価登録を行う場合の処理　(登録済みの単価単位の単価を再設定する場合8は使用しない)</summary>
  ''' <remarks></remarks>
  Protected Overrides Sub F7Button_Click()

    Me.Cursor = Cursors.WaitCursor
    PutF7Enabled(False)
    AddHandler CustomerPriceMasterForm.ClosedForm, AddressOf F7Closed
    ' Unlike the other screens, no owner form is passed; first argument 1 here and 2 under F8
    ' select the mode.
    CustomerPriceMasterForm.ShowForm(1, True)
    Me.Visible = False

  End Sub

  ''' <summary>F7　得意先単価登録画面から戻った場合の処理</summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub F7Closed(ByVal sender As Object, ByVal e As EventArgs)

    Me.Cursor = Cursors.Hand
    RemoveHandler CustomerPriceMasterForm.ClosedForm, AddressOf F7Closed
    PutF7Enabled(True)
    Me.Visible = True
    Me.Focus()
  End Sub

  ''' <summary>F8　得意先事前単価登録を行う場合の処理</summary>
  ''' <remarks></remarks>
  Protected Overrides Sub F8Button_Click()

    Me.Cursor = Cursors.WaitCursor
    PutF8Enabled(False)
    AddHandler CustomerPriceMasterForm.ClosedForm, AddressOf F8Closed
    ' Shares CustomerPriceMasterForm with F7, so F8Closed is subscribed instead of F7Closed to
    ' re-enable F8.
    CustomerPriceMasterForm.ShowForm(2, True)
    Me.Visible = False

  End Sub

  ''' <summary>F8　得意先単価登録画面から戻った場合の処理</summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub F8Closed(ByVal sender As Object, ByVal e As EventArgs)

    Me.Cursor = Cursors.Hand
    RemoveHandler CustomerPriceMasterForm.ClosedForm, AddressOf F8Closed
    PutF8Enabled(True)
    Me.Visible = True
    Me.Focus()

  End Sub

  ''' <summary>F9　会員編集登録ボタン押下処理</summary>
  ''' <remarks></remarks>
  Protected Overrides Sub F9Button_Click()

    '会員検索と、会員新規登録に遷移する
    SearchMemberForm.ShowForm(Me, False, False, Nothing, 0, Nothing, Nothing, False, 0, False, Date.MinValue, 0, 0, False, False)
    ' F9 neither disables its key, subscribes to a close event, nor hides the menu, so the menu
    ' stays visible and F9 stays pressable while the member search is open.
    Return

  End Sub

  ''' <summary>F10　会員価格登録(入店時、会員名を名前でメール送信する場合)</summary>
  ''' <remarks></remarks>
  Protected Overrides Sub F10Button_Click()

    Me.Cursor = Cursors.WaitCursor
    PutF10Enabled(False)
    AddHandler MemberPriceMasterForm.ClosedForm, AddressOf F10Closed
    ' Reached only when LoadInit enabled F10, and follows the same handshake as F1.
    MemberPriceMasterForm.ShowForm(Me)
    Me.Visible = False

  End Sub

  ''' <summary>F10　会員価格登録から戻った場合の処理</summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub F10Closed(ByVal sender As Object, ByVal e As EventArgs)

    Me.Cursor = Cursors.Hand
    RemoveHandler MemberPriceMasterForm.ClosedForm, AddressOf F10Closed
    PutF10Enabled(True)
    Me.Visible = True
    Me.Focus()

  End Sub

  ''' <summary>F11　係員登録ボタン押下処理</summary>
  ''' <remarks></remarks>
  Protected Overrides Sub F11Button_Click()

    Me.Cursor = Cursors.WaitCursor
    PutF11Enabled(False)
    AddHandler UserMasterForm.ClosedForm, AddressOf F11Closed
    ' Same handshake as F1, for UserMasterForm.
    UserMasterForm.ShowForm(Me)
    Me.Visible = False

  End Sub

  ''' <summary>F11　係員登録画面から戻った場合の処理</summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub F11Closed(ByVal sender As Object, ByVal e As EventArgs)

    Me.Cursor = Cursors.Hand
    ' Unsubscribing before re-enabling F11 keeps a single handler for the next press.
    RemoveHandler UserMasterForm.ClosedForm, AddressOf F11Closed
    PutF11Enabled(True)
    Me.Visible = True
    Me.Focus()

  End Sub

End Class
#End Region
