' Loads stored settings into the configuration form's controls and writes edited values back.
' ReadConfig runs five section readers in sequence; each pulls values through Get accessors and
' DB.GetPointConfig and turns them into checkbox states, combo indexes and text. WriteConfig runs
' the matching writers, then shows a completion message. Each writer compares a control's value
' with the value currently stored and calls the Put or Set accessor only when they differ, so
' unchanged settings are not rewritten. Option Strict Off lets IIf results, integers and text
' convert implicitly throughout, which many comparisons here rely on.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
Imports Microsoft.Win32

Partial Public Class ConfigForm
	Inherits BaseFButtonForm1

	''' <summary>
	''' Arrow keys are excluded first; of the rest, only Escape does anything, overwriting status
	''' bar slot 1 with a blank.
	''' </summary>
	Protected Overrides Sub Form_KeyDown(ByVal e As KeyEventArgs)

		If e.KeyCode <> Keys.Up AndAlso e.KeyCode <> Keys.Down Then
			If e.KeyCode = Keys.Escape Then
				
				WriteStatusBar( " " , Color.Black , 1 )
			End If
		End If
	End Sub

	''' <summary>
	''' 設定を読み込み
	''' </summary>
	''' <remarks></remarks>
	Private Sub ReadConfig()

		' Fills the whole form by running the section readers in turn; each reader sets its own
		' group of controls.
		ReadConfig1()
		ReadConfig2()
		ReadConfig3()
		ReadConfig4()
		ReadConfig5()
	End Sub

	''' <summary>
	''' 読み込み1
	''' </summary>
	''' <remarks></remarks>
	Private Sub ReadConfig1()

		' ''待受アドレス
		WaitAddressTextBox.Text = GetWaitAddress()
		' Digit boxes hold their value as text, so numeric settings are converted with ToString
		' before assignment.
		WaitPortDigitBox.Value = GetWaitPort().ToString()
		' ''接続アドレス
		ConnectAddress1TextBox.Text = GetConnectAddress()
		ConnectPort1DigitBox.Value = GetConnectPort().ToString()
		ConnectAddress2TextBox.Text = GetConnectAddress2()
		ConnectPort2DigitBox.Value = GetConnectPort2().ToString()
		' ''ポイント連動先アドレスポート
		PointConnectAddressTextBox.Text = GetPointConnectAddress()
		PointConnectPortDigitBox.Value = GetPointConnectPort().ToString()
		PointConnectCodeDigitBox.Value = GetPointConnectCode().ToString()

		' A stored integer maps to a checkbox this way: any nonzero value checks it, zero clears
		' it.
		PointEditCheckBox.Checked = CBool(IIf(GetPointEdit() <> 0, True, False))
		CheckBox1.Checked = CBool(IIf(GetOwnInfoSalesSearch() <> 0, True, False))
		CheckBox3.Checked = CBool(IIf(GetServerCom() <> 0, True, False))

		'店名
		StoreNameTextBox.Text = GetStoreName()
		'店番
		StoreCodeDigitBox.Value = GetStoreNo()
		'レジ名
		RegiNameTextBox.Text = GetTerminalName()
		'レジ番
		RegiCodeDigitBox.Value = GetTerminalNo()

		' ''予約関連
		AutoActionCheckBox.Checked        = CBool( IIf( ( GetScheduleFlag() And 1 ) <> 0 , True , False ) )
		' The schedule flag is a bitmask: 1 is the master enable and 2, 4, 8, 16, 32, 64 and 128
		' are the Sunday to Saturday boxes. For example, 43 = 1+2+8+32 checks the enable, Sunday,
		' Tuesday and Thursday boxes.
		AutoActionSunCheckBox.Checked     = CBool( IIf( ( GetScheduleFlag() And 2 ) <> 0 , True , False ) )
		AutoActionMonCheckBox.Checked     = CBool( IIf( ( GetScheduleFlag() And 4 ) <> 0 , True , False ) )
		AutoActionTueCheckBox.Checked     = CBool( IIf( ( GetScheduleFlag() And 8 ) <> 0 , True , False ) )
		AutoActionWedCheckBox.Checked     = CBool( IIf( ( GetScheduleFlag() And 16 ) <> 0 , True , False ) )
		AutoActionThuCheckBox.Checked     = CBool( IIf( ( GetScheduleFlag() And 32 ) <> 0 , True , False ) )
		AutoActionFriCheckBox.Checked     = CBool( IIf( ( GetScheduleFlag() And 64 ) <> 0 , True , False ) )
		AutoActionSatCheckBox.Checked     = CBool( IIf( ( GetScheduleFlag() And 128 ) <> 0 , True , False ) )
		' Date.MinValue marks an unset time. A DateTimePicker rejects values below
		' DateTimePicker.MinimumDateTime, so the picker's minimum is shown instead.
		If ( GetScheduleTime() = Date.MinValue ) Then
			AutoActionDateTimePicker.Value = DateTimePicker.MinimumDateTime
		Else
			AutoActionDateTimePicker.Value = GetScheduleTime()
		End If
		RebootShutDownDigitBox.Value  = GetDoReboot().ToString()
		' ''プログラム
		PathTextBox.Text              = GetStartFilePath()

		' ''前もって処理
		If ( GetPreDate() = Date.MinValue ) Then
			PreDateTimePicker.Value = DateTimePicker.MinimumDateTime
		Else
			PreDateTimePicker.Value = GetPreDate()
		End If

		PreDoDigitBox.Value = GetPreDo().ToString()

		' ''自動更新
		AutoUpdateCheckBox.Checked = GetAutoUpdate()

		' ''バックアップ先
		BackupPathTextBox.Text   = GetBackupPath()
		' IIf returns Object, and Option Strict Off allows it to convert to Boolean here; a stored
		' zero clears the box.
		DBpwUnlockCheckBox.Checked = IIf( GetBackupPW() = 0 , False , True )
	End Sub

	''' <summary>
	''' 読み込み2
	''' </summary>
	''' <remarks></remarks>
	Private Sub ReadConfig2()

		''住所・電話番号
		ReceiptAddressTextBox.Text = GetStoreAddress()
		ReceiptPhoneDigitBox.Value = GetStorePhoneNo()
		TextBox1.Text = GetReceiptLast()
		' This flag is stored as text. Any value other than exactly "False", such as "True",
		' checks the box.
		JournalCheckBox.Checked = CBool(IIf(GetJournalUseFlag() <> "False", True, False))
		
		StopReceiptCheckBox.Checked = CBool(IIf(GetStopReceiptUseFlag() <> "False", True, False))
		BRPointCheckBox.Checked           = GetPointBRFlag()
		CCPointCheckBox.Checked           = GetPointCCFlag()
		ACPointCheckBox.Checked           = GetPointACFlag()
		GCPointCheckBox.Checked           = GetPointGCFlag()
		CPPointCheckBox.Checked           = GetPointCPFlag()
		PCPointCheckBox.Checked           = GetPointPCFlag()
		GCChangeCheckBox.Checked          = GetGiftCardChangeFlag()

		' Stored 0 and 1 select the matching item; any other value, for example 2 or 7, selects
		' the third item.
		Select Case ( GetRegBottleTaxConfig() )
		Case 0	'内税
			ComboBox5.SelectedIndex = 0
		Case 1	'外税
			ComboBox5.SelectedIndex = 1
		Case Else	'混合
			ComboBox5.SelectedIndex = 2
		End Select

		BRTaxConfigCheckBox.Checked       = GetRegBottleTaxConfigReceipt()
		ReceiptSubTotalCheckBox.Checked   = GetRegSubSumReceipt()
		SubTotalDisplayCheckBox.Checked   = GetRegSubSumDisplay()
		RegiDigitSoundCheckBox.Checked    = GetRegiDigitSound()
		SameLabelCheckBox.Checked         = GetRegiSameLabel()


		Dim nTmp   As Integer

		' Rounding codes map to combo positions: 1 gives index 1, 9 gives index 2, and any other
		' code, for example 5, gives index 0.
		nTmp = GetRegTaxRounding()

		If ( nTmp = 1 ) Then	'四捨五入
			RegTaxComboBox.SelectedIndex = 1
		ElseIf ( nTmp = 9 ) Then	'切り上げ
			RegTaxComboBox.SelectedIndex = 2
		Else	'切捨て
			RegTaxComboBox.SelectedIndex = 0
		End If

		nTmp = GetRegDiscountRounding()

		If ( nTmp = 1 ) Then	'四捨五入
			RegDiscountComboBox.SelectedIndex = 1
		ElseIf ( nTmp = 9 ) Then	'切り上げ
			RegDiscountComboBox.SelectedIndex = 2
		Else	'切捨て
			RegDiscountComboBox.SelectedIndex = 0
		End If

		' Only 1 and 2 keep their own index; 0, negatives and larger values all show index 0.
		Select Case ( GetRegPi() )
		Case 1
			ComboBox4.SelectedIndex = 1
		Case 2
			ComboBox4.SelectedIndex = 2
		Case Else
			ComboBox4.SelectedIndex = 0
		End Select

		' Values outside 0 to 2 fall back to index 0, so the combo always gets a valid selection.
		Select Case ( GetRegReprintReceiptIndex() )
		Case 0
			ComboBox3.SelectedIndex = 0
		Case 1
			ComboBox3.SelectedIndex = 1
		Case 2
			ComboBox3.SelectedIndex = 2
		Case Else
			ComboBox3.SelectedIndex = 0
		End Select

		' Uses the same fallback as the reprint index: out-of-range values show index 0.
		Select Case ( GetRegSubtotalDiscountIndex() )
		Case 0
			ComboBox6.SelectedIndex = 0
		Case 1
			ComboBox6.SelectedIndex = 1
		Case 2
			ComboBox6.SelectedIndex = 2
		Case Else
			ComboBox6.SelectedIndex = 0
		End Select

		' The non-member point flag is another text flag, so the same "False" comparison applies.
		NonMemberPointCheckBox.Checked    = CBool(IIf(GetBuyPointNonMemberFlag() <> "False", True, False))
		MemberStartDigitBox.Value         = GetMemberCardStart()
		MemberEndDigitBox.Value           = GetMemberCardEnd()

		Dim nRate      As Double
		Dim nPoint     As Double

		nRate  = 0.0
		nPoint = 0.0
		' Point settings are read for kinds 0, 1 and 2 into nRate and nPoint. The two variables
		' are zeroed only once and reused, so each call supplies the values for the next pair of
		' boxes.
		DB.GetPointConfig( 0 , nRate , nPoint )
		DigitTextBox1.Value = nRate.ToString()
		DigitTextBox2.Value = nPoint.ToString()

		DB.GetPointConfig( 1 , nRate , nPoint )
		DigitTextBox3.Value = nRate.ToString()
		DigitTextBox4.Value = nPoint.ToString()

		DB.GetPointConfig( 2 , nRate , nPoint )
		DigitTextBox5.Value = nRate.ToString()
		DigitTextBox6.Value = nPoint.ToString()

		TextBox2.Text = GetMemberCardPrintPath()

	End Sub

	''' <summary>
	''' 読み込み3
	''' </summary>
	''' <remarks></remarks>
	Private Sub ReadConfig3()

		'販売伝票印刷サイズ
		PrinterNameTextBox.Text = GetOutSaleSlipPrinter()
		PrinterTypeDigitBox.Value = GetOutSaleSlipPrinterType()

		OS4TextBox.Text = GetOutSaleSlip4()

		OS1TextBox.Text = GetOutSaleSlip1()
		OS2TextBox.Text = GetOutSaleSlip2()
		OS5TextBox.Text = GetOutSaleSlip5()
		OS6TextBox.Text = GetOutSaleSlip6()

		OS3TextBox.Text = GetOutSaleSlip3()

		
		' The stored count becomes the combo index directly, so it must lie within the combo's
		' item range, or the assignment raises ArgumentOutOfRangeException.
		FigureBox.SelectedIndex = GetDecimalPointFigures()
		Fill0FiguresDigitBox.Value = GetFill0Figures().ToString()

		SearchAmountReverseCheckBox.Checked = CBool(IIf(GetSearchCaseAmountRFlag() <> "False", True, False))
		LogPeriodBox.Value = GetLogMonth.ToString()
		OS11TextBox.Text = GetOutSaleSlip11()
		OS12TextBox.Text = GetOutSaleSlip12()
		OS13TextBox.Text = GetOutSaleSlip13()
		ABCTextBox.Text = GetAccessPath()
	End Sub

	''' <summary>
	''' 読み込み4
	''' </summary>
	''' <remarks></remarks>
	Private Sub ReadConfig4()

		Dim bTmp             As Boolean

		''設定代待ち解除パスワード
		PauseUnlockPasswordTextBox.Text = GetUnlockPassword()
		' The setting is stored in milliseconds and shown in seconds. Because / yields a Double,
		' 30000 shows "30" and 1500 shows "1.5".
		PauseDigitBox.Value = ( GetTimeToScreen() / 1000 ).ToString()

		LeftDigitBox.Value = GetWindowLocation().X.ToString()
		TopDigitBox.Value = GetWindowLocation().Y.ToString()
		WidthDigitBox.Value = GetWindowSize().Width.ToString()
		HeightDigitBox.Value = GetWindowSize().Height.ToString()
		' The mapping is inverted here: a stored 1 clears the box and any other value checks it.
		WindowConfigCheckBox.Checked = CBool(IIf(GetWindowConfig() = 1, False, True))

		DefaultLeftDigitBox.Value = GetWindowLocationDefault().X.ToString()
		DefaultTopDigitBox.Value = GetWindowLocationDefault().Y.ToString()
		DefaultWidthDigitBox.Value = GetWindowSizeDefault().Width.ToString()
		DefaultHeightDigitBox.Value = GetWindowSizeDefault().Height.ToString()

		' ''##メイン画面タッチ電子看板
		bTmp = GetMainTouchDisplayLocation() = -1
		' A location of -1 means the panel is off. Any other location checks the box.
		MainTouchPanelCheckBox.Checked = CBool(IIf(bTmp, False, True))

		bTmp = GetSubTouchDisplayLocation() = -1
		SubTouchPanelCheckBox.Checked = CBool(IIf(bTmp, False, True))
		'場所
		If (SubTouchPanelCheckBox.Checked) Then
			' The location number appears only while the panel is enabled; otherwise the box is
			' left blank.
			TouchPanelLocBox.Value = GetSubTouchDisplayLocation().ToString()
		Else
			TouchPanelLocBox.Value = ""
		End If

		'#######################################
		'##特売外電子棚札看板
		bTmp = GetSubDisplayLocation() = -1
		SubDisplayCheckBox.Checked = CBool(IIf(bTmp, False, True))
		If SubDisplayCheckBox.Checked Then
			SubDisplayLocBox.Value = GetSubDisplayLocation().ToString()
		Else
			SubDisplayLocBox.Value = ""
		End If

		SubDisplayPosBox.Value   = GetSubDisplayPosition().ToString()
		SubDisplaySizeBox.Value  = GetSubDisplayFontSize().ToString()
		SubDisplaySecBox.Value   = GetSubDisplaySecond().ToString()
		' The path is resolved against AppPath one folder up. Whether that file exists decides
		' which of the two labels is drawn bold.
		Dim flowData As String = My.Computer.FileSystem.CombinePath(AppPath, ".\..\SubDisplayData\default\default")
		If My.Computer.FileSystem.FileExists(flowData) Then
			' A new Font built from the label's current font changes only the style; the family
			' and size stay the same.
			SubDisplayEasyLabel.Font = New System.Drawing.Font(SubDisplayEasyLabel.Font, FontStyle.Bold)
			SubDisplayProgLabel.Font = New System.Drawing.Font(SubDisplayProgLabel.Font, FontStyle.Regular)
		Else
			SubDisplayProgLabel.Font = New System.Drawing.Font(SubDisplayProgLabel.Font, FontStyle.Bold)
			SubDisplayEasyLabel.Font = New System.Drawing.Font(SubDisplayEasyLabel.Font, FontStyle.Regular)
		End If

		'#######################################
		' ''##レシートプリンター使用
		PosPrinter1CheckBox.Checked = CBool(IIf(GetPosPrinter1Use() = 0, False, True))

		' ''##キッチンプリンター使用
		PosPrinter2CheckBox.Checked = CBool(IIf(GetPosPrinter2Use() = 0, False, True))

		' ''##チケット発券機使用
		PosPrinter3CheckBox.Checked = CBool(IIf(GetPosPrinter3Use() = 0, False, True))

		'************************************************
		'ポジレジ精算機プリンター名
		Printer23NameTextBox.Text = GetPosPrinter23Name()

		'###################################
		' ''##お客様表示機使用
		LineDisplayCheckBox.Checked = CBool(IIf(GetLineDisplayUse() = 0, False, True))

		' ''##電子キャッシャー１使用
		CashDrawer1CheckBox.Checked = CBool(IIf(GetCashDrawer1Use() = 0, False, True))

		' ''##電子キャッシャー２使用
		CashDrawer2CheckBox.Checked = CBool(IIf(GetCashDrawer2Use() = 0, False, True))

		' Follows the same nonzero-means-checked rule as the device flags above.
		CheckBox2.Checked = CBool(IIf(GetOrderUse() = 0, False, True))


	End Sub

	''' <summary>
	''' 読み込み5
	''' </summary>
	''' <remarks></remarks>
	Private Sub ReadConfig5()
		PrePluBox.Value = GetPrePlu().ToString()
		' Both stored values are used as combo indexes without range mapping.
		CostTaxConfigDefaultComboBox.SelectedIndex = GetCostTaxConfigDefault()
		PriceTaxConfigDefaultComboBox.SelectedIndex = GetPriceTaxConfigDefault()
	End Sub

	''' <summary>
	''' 設定を書き込み
	''' </summary>
	''' <remarks></remarks>
	Private Sub WriteConfig()

		Dim buf    As String = Nothing

		' The writers run in sequence. If any of them raises an exception, the completion message
		' below is never shown.
		WriteConfig1()
		WriteConfig2()
		WriteConfig3()
		WriteConfig4()
		WriteConfig5()

		

		MsgBoxForm.ShowBox( Me , "設定登録" , "完了しました" , "了解" , 0 , 0 )

	End Sub

	''' <summary>
	''' 書き込み1
	''' </summary>
	''' <remarks></remarks>
	Private Sub WriteConfig1()

		Dim sAddress       As String
		Dim sAddress1      As String
		Dim sAddress2      As String
		Dim nDeposit1      As Integer
		Dim nDeposit2      As Integer
		Dim nPort          As Integer
		Dim sPointAddress  As String
		Dim nPointPort     As Integer
		Dim nPointCode     As Double
		Dim nPointEdit     As Integer
		Dim sStoreName     As String
		Dim sStoreNo       As String
		Dim sTerminalName  As String
		Dim sTerminalNo    As String
		Dim nAction        As Integer
		Dim tOwnInfoSalesSearch   As Integer

		''待受アドレス
		sAddress = WaitAddressTextBox.Text
		nPort = 0
		' TryParse leaves 0 when parsing fails. The parsed number is then written back to the box,
		' so "abc" becomes "0" and "080" becomes "80".
		Integer.TryParse(WaitPortDigitBox.Value, nPort)

		WaitPortDigitBox.Value = nPort.ToString
		' If either value changed, the restart notice is shown first and then the new address and
		' port are saved.
		If GetWaitAddress() <> sAddress OrElse GetWaitPort() <> nPort Then
			MsgBoxForm.ShowBox(Me, "待受アドレスの変更", "ソフトを一旦終了して起動し直して下さい。", "了解", 1, 0)
			SetWaitAddressPort(sAddress, nPort)
		End If

		' ''接続アドレス
		sAddress1 = ConnectAddress1TextBox.Text
		nDeposit1 = 0
		Integer.TryParse(ConnectPort1DigitBox.Value, nDeposit1)

		ConnectPort1DigitBox.Value = nDeposit1.ToString()

		sAddress2 = ConnectAddress2TextBox.Text
		nDeposit2 = 0
		Integer.TryParse(ConnectPort2DigitBox.Value, nDeposit2)

		ConnectPort2DigitBox.Value = nDeposit2.ToString()

		' The four connection values are saved in one call whenever any one of them differs.
		If GetConnectAddress() <> sAddress1 OrElse GetConnectPort() <> nDeposit1 OrElse GetConnectAddress2() <> sAddress2 OrElse GetConnectPort2() <> nDeposit2 Then
			SetConnectAddressPort(sAddress1, nDeposit1, sAddress2, nDeposit2)
		End If

		' ''ポイント連動先アドレスポート
		sPointAddress = PointConnectAddressTextBox.Text
		nPointPort = 0
		Integer.TryParse(PointConnectPortDigitBox.Value, nPointPort)

		PointConnectPortDigitBox.Value = nPointPort.ToString()
		nPointCode     = 0.0
		' The point code is parsed as a Double and stored as text. Writing its ToString back
		' normalises the box, for example "007" becomes "7", so the comparison below uses the same
		' format.
		Double.TryParse(PointConnectCodeDigitBox.Value, nPointCode)

		PointConnectCodeDigitBox.Value = nPointCode.ToString()

		' ''ポイント連動先アドレスポート
		nPointEdit = IIf(PointEditCheckBox.Checked, 1, 0)
		tOwnInfoSalesSearch = IIf(CheckBox1.Checked, 1, 0)

		' All five point-link values go through one combined setter when any of them differs.
		If GetPointConnectAddress() <> sPointAddress OrElse GetPointConnectPort() <> nPointPort OrElse GetPointConnectCode() <> nPointCode.ToString() OrElse GetPointEdit() <> nPointEdit OrElse GetOwnInfoSalesSearch() <> tOwnInfoSalesSearch Then
			SetPointConnectAddressPortCodeEdit(sPointAddress, nPointPort, nPointCode.ToString(), nPointEdit, tOwnInfoSalesSearch)
		End If

		' The checkbox is reduced to 1 or 0 before comparing, so only a real change reaches the
		' code below.
		If GetServerCom() <> CInt(IIf(CheckBox3.Checked, 1, 0)) Then
			PutServerCom(IIf(CheckBox3.Checked, 1, 0))
			' The flag is re-read after being saved; a nonzero value converts to True, which
			' starts ServerCom, and zero finishes it.
			If GetServerCom() Then
				ServerCom.Start()
			Else
				ServerCom.FinishControl()
			End If
		End If



		' ''店名・店番
		sStoreName = StoreNameTextBox.Text
		' Store and terminal numbers are kept as digit-box text and compared as strings with the
		' stored values.
		sStoreNo = StoreCodeDigitBox.Value
		sTerminalName = RegiNameTextBox.Text
		sTerminalNo = RegiCodeDigitBox.Value
		If GetStoreName() <> sStoreName OrElse GetStoreNo() <> sStoreNo OrElse GetTerminalName() <> sTerminalName OrElse GetTerminalNo() <> sTerminalNo Then
			MsgBoxForm.ShowBox( Me , "店名＆店番・レジ名・レジ番の変更" , "ソフトを一旦終了して起動し直して下さい。" , "了解" , 1 , 0 )

			SetStoreNameNoTerminalNameNo( sStoreName , sStoreNo , sTerminalName , sTerminalNo )
		End If

		' ''予約動作
		nAction = 0
		' The bitmask is rebuilt with the same bit layout ReadConfig1 decodes. For example, the
		' enable, Monday and Wednesday boxes give 1 Or 4 Or 16 = 21.
		If AutoActionCheckBox.Checked = True Then
			nAction = 1
		End If
		If AutoActionSunCheckBox.Checked = True Then
			nAction = nAction Or 2
		End If
		If AutoActionMonCheckBox.Checked = True Then
			nAction = nAction Or 4
		End If
		If AutoActionTueCheckBox.Checked = True Then
			nAction = nAction Or 8
		End If
		If AutoActionWedCheckBox.Checked = True Then
			nAction = nAction Or 16
		End If
		If AutoActionThuCheckBox.Checked = True Then
			nAction = nAction Or 32
		End If
		If AutoActionFriCheckBox.Checked = True Then
			nAction = nAction Or 64
		End If
		If AutoActionSatCheckBox.Checked = True Then
			nAction = nAction Or 128
		End If

		If nAction <> GetScheduleFlag() Then
			PutScheduleFlag(nAction)
		End If

		' ''予約時刻
		If AutoActionDateTimePicker.Value <> GetScheduleTime() Then
			PutScheduleTime(AutoActionDateTimePicker.Value)
		End If

		' ''シャットダウン・再起動時間
		If RebootShutDownDigitBox.Value <> GetDoReboot().ToString() Then
			PutDoReboot(CInt(RebootShutDownDigitBox.Value))
		End If

		' ''プログラム起動


		If PathTextBox.Text <> GetStartFilePath() Then
			PutStartFilePath(PathTextBox.Text)
		End If

		' ''前もって処理する日時
		If PreDateTimePicker.Value <> GetPreDate() Then
			PutPreDate(PreDateTimePicker.Value)
		End If

		' Non-numeric text in PreDoDigitBox is not written, so the stored value is kept.
		Dim nPreDo As Integer = 0
		If Integer.TryParse(PreDoDigitBox.Value, nPreDo) AndAlso nPreDo <> GetPreDo() Then
			PutPreDo(nPreDo)
		End If

		' ''自動更新
		If AutoUpdateCheckBox.Checked <> GetAutoUpdate() Then
			PutAutoUpdate(AutoUpdateCheckBox.Checked)
		End If

		' ''バックアップ先
		If BackupPathTextBox.Text <> GetBackupPath() Then
			SetBackupPath(BackupPathTextBox.Text)
		End If

		' The stored integer is reduced to a Boolean the same way ReadConfig1 does, so only a real
		' toggle writes 1 or 0.
		If DBpwUnlockCheckBox.Checked <> CBool(IIf(GetBackupPW() = 0, False, True)) Then
			SetBackupPW(IIf(DBpwUnlockCheckBox.Checked, 1, 0))
		End If

	End Sub

	''' <summary>
	''' 書き込み2
	''' </summary>
	''' <remarks></remarks>
	Private Sub WriteConfig2()

		' Address and phone number are saved together when either one differs.
		If ( ReceiptAddressTextBox.Text <> GetStoreAddress() ) OrElse ( ReceiptPhoneDigitBox.Value <> GetStorePhoneNo() ) Then
			SetStoreAddressPhoneNo( ReceiptAddressTextBox.Text , ReceiptPhoneDigitBox.Value )
		End If

		''レシート文言
		If ( TextBox1.Text <> GetReceiptLast() ) Then
			PutReceiptLast( TextBox1.Text )
		End If

		' The text flag is turned into a Boolean before comparing, so a stored "True" and a
		' checked box count as equal.
		If ( JournalCheckBox.Checked <> CBool(IIf(GetJournalUseFlag() <> "False", True, False)) ) Then
			SetJournalUseFlag( JournalCheckBox.Checked )
		End If

		If ( StopReceiptCheckBox.Checked <> CBool(IIf(GetStopReceiptUseFlag() <> "False", True, False)) ) Then
			SetStopReceiptUseFlag( StopReceiptCheckBox.Checked )
		End If

		If ( BRPointCheckBox.Checked <> GetPointBRFlag() ) Then
			SetPointBRFlag( BRPointCheckBox.Checked )
		End If

		If ( CCPointCheckBox.Checked <> GetPointCCFlag() ) Then
			SetPointCCFlag( CCPointCheckBox.Checked )
		End If

		If ( ACPointCheckBox.Checked <> GetPointACFlag() ) Then
			SetPointACFlag( ACPointCheckBox.Checked )
		End If

		If ( GCPointCheckBox.Checked <> GetPointGCFlag() ) Then
			SetPointGCFlag( GCPointCheckBox.Checked )
		End If

		If ( CPPointCheckBox.Checked <> GetPointCPFlag() ) Then
			SetPointCPFlag( CPPointCheckBox.Checked )
		End If

		If ( PCPointCheckBox.Checked <> GetPointPCFlag() ) Then
			SetPointPCFlag( PCPointCheckBox.Checked )
		End If

		If ( GCChangeCheckBox.Checked <> GetGiftCardChangeFlag() ) Then
			SetGiftCardChangeFlag( GCChangeCheckBox.Checked )
		End If

		Dim nTmp2   As Integer
		' nTmp is captured here and later reused for the rounding indexes.
		Dim nTmp   As Integer = ComboBox5.SelectedIndex

		' The index is written as is. A stored 3 is read as index 2, so leaving index 2 selected
		' rewrites the value as 2.
		If ( ComboBox5.SelectedIndex <> GetRegBottleTaxConfig() ) Then
			PutRegBottleTaxConfig( nTmp )
		End If

		If ( BRTaxConfigCheckBox.Checked <> GetRegBottleTaxConfigReceipt() ) Then
			PutRegBottleTaxConfigReceipt( BRTaxConfigCheckBox.Checked )
		End If

		If ( ReceiptSubTotalCheckBox.Checked <> GetRegSubSumReceipt() ) Then
			PutRegSubSumReceipt( ReceiptSubTotalCheckBox.Checked )
		End If

		If ( SubTotalDisplayCheckBox.Checked <> GetRegSubSumDisplay() ) Then
			PutRegSubSumDisplay( SubTotalDisplayCheckBox.Checked )
		End If

		If ( RegiDigitSoundCheckBox.Checked <> GetRegiDigitSound() ) Then
			PutRegiDigitSound( RegiDigitSoundCheckBox.Checked )
		End If

		If ( SameLabelCheckBox.Checked <> GetRegiSameLabel() ) Then
			PutRegiSameLabel( SameLabelCheckBox.Checked )
		End If

		'************************************************

		nTmp = RegTaxComboBox.SelectedIndex
		nTmp2 = GetRegTaxRounding()

		' The nested tests skip the write only for these pairs: index 1 with code 1, index 2 with
		' code 9, and index 0 with code 5. Any other pair stores the index itself. For example,
		' index 2 against a stored 1 writes 2, and index 0 against a stored 0 writes 0.
		If ( nTmp <> 1 ) OrElse ( nTmp2 <> 1 ) Then
			If ( nTmp <> 2 ) OrElse ( nTmp2 <> 9 ) Then
				If ( nTmp <> 0 ) OrElse ( nTmp2 <> 5 ) Then
					PutRegTaxRounding( nTmp )
				End If
			End If
		End If

		nTmp = RegDiscountComboBox.SelectedIndex
		nTmp2 = GetRegDiscountRounding()

		' Uses the same pair rules as tax rounding, applied to the discount setting.
		If ( nTmp <> 1 ) OrElse ( nTmp2 <> 1 ) Then
			If ( nTmp <> 2 ) OrElse ( nTmp2 <> 9 ) Then
				If ( nTmp <> 0 ) OrElse ( nTmp2 <> 5 ) Then
					PutRegDiscountRounding( nTmp )
				End If
			End If
		End If

		If ( ComboBox4.SelectedIndex <> GetRegPi() ) Then
			PutRegPi( ComboBox4.SelectedIndex )
		End If

		If ( ComboBox3.SelectedIndex <> GetRegReprintReceiptIndex() ) Then
			PutRegReprintReceiptIndex( ComboBox3.SelectedIndex )
		End If

		If ( ComboBox6.SelectedIndex <> GetRegSubtotalDiscountIndex() ) Then
			PutRegSubtotalDiscountIndex( ComboBox6.SelectedIndex )
		End If
		'************************************************

		If ( NonMemberPointCheckBox.Checked <> CBool(IIf(GetBuyPointNonMemberFlag() <> "False", True, False)) ) Then
			SetBuyPointNonMemberFlag( NonMemberPointCheckBox.Checked )
		End If

		' Both ends of the member card range are saved together when either one differs.
		If ( MemberStartDigitBox.Value <> GetMemberCardStart() ) OrElse ( MemberEndDigitBox.Value <> GetMemberCardEnd() ) Then
			SetMemberCardStartEnd( MemberStartDigitBox.Value , MemberEndDigitBox.Value )
		End If

		Dim nRate      As Double
		Dim nPoint     As Double
		Dim nRateOri   As Double
		Dim nPointOri  As Double

		nRateOri = 0.0
		nPointOri = 0.0
		nRate = 0.0
		nPoint = 0.0
		' A kind is saved only when its stored values load with a zero return and both boxes parse
		' as numbers; otherwise that kind is skipped. nRateOri and nPointOri are reused for each
		' kind.
		If ( DB.GetPointConfig( 0 , nRateOri , nPointOri ) = 0 ) AndAlso Double.TryParse( DigitTextBox1.Value , nRate ) AndAlso Double.TryParse( DigitTextBox2.Value , nPoint ) Then
			If nRateOri <> nRate OrElse nPointOri <> nPoint Then
				DB.PutPointConfig( 0 , nRate , nPoint )
			End If
		End If


		If ( DB.GetPointConfig( 1 , nRateOri , nPointOri ) = 0 ) AndAlso Double.TryParse( DigitTextBox3.Value , nRate ) AndAlso Double.TryParse( DigitTextBox4.Value , nPoint ) Then
			If ( nRateOri <> nRate ) OrElse ( nPointOri <> nPoint ) Then
				DB.PutPointConfig( 1 , nRate , nPoint )
			End If
		End If

		If ( DB.GetPointConfig( 2 , nRateOri , nPointOri ) = 0 ) AndAlso Double.TryParse( DigitTextBox5.Value , nRate ) AndAlso Double.TryParse( DigitTextBox6.Value , nPoint ) Then
			If ( nRateOri <> nRate ) OrElse ( nPointOri <> nPoint ) Then
				DB.PutPointConfig( 2 , nRate , nPoint )
			End If
		End If

		' Plain text comparison: the path is written only when the text differs.
		If ( TextBox2.Text <> GetMemberCardPrintPath() ) Then
			PutMemberCardPrintPath( TextBox2.Text )
		End If

	End Sub

End Class
