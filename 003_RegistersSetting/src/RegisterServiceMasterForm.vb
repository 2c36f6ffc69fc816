''' <summary>
''' レジスターサービス（ギフト・引換券、お知らせ）マスター登録画面
''' </summary>
Public Class RegisterServiceMasterForm
    Inherits BaseFButtonForm1

    ''' <summary>
    ''' Master 9, the register-service master, as SendCom.GetRegisterServiceMaster syncs it. Passed
    ''' to every version and edit-lock call on this screen.
    ''' </summary>
    Private Shared ReadOnly versionType As Integer = 9

    ''' <summary>
    ''' Shared by all instances of this form; handed to SetEditOnStoreCodeRegCode and then printed
    ''' in the read-only status as the store and register codes.
    ''' </summary>
    Private Shared editStoreCode As Integer = 0
    Private Shared editRegCode As Integer = 0

    ''' <summary>
    ''' フォーム開始処理
    ''' </summary>
    Public Sub ShowForm(ByVal mainForm As System.Windows.Forms.Form)

        '閉じる確認する
        PutCloseNotify(True)

        ' Panel 1 carries operation messages and panel 2 the edit mode; both are blanked each time
        ' the form is shown.
        WriteStatusBar(" ", Color.Black, 1)
        WriteStatusBar(" ", Color.Black, 2)

        ' The code box and every field are reset to new-entry defaults on each show, so a form
        ' shown again starts empty.
        DigitTextBoxC1.Value = ""
        SetService(Nothing)

        DigitTextBoxC1.Select()
        Me.ActiveControl = DigitTextBoxC1

        Me.Show()

    End Sub

    ''' <summary>
    ''' 起動時最初に1回実行する処理（編集モード、読み取り専用モード切り替えなど）
    ''' </summary>
    Protected Overrides Sub LoadInit()
        Dim resultPlace As Integer = 0
        Try
            SetInitial(False)

            PutF2Text("リスト選択")
            PutF2Enabled(True)

            '編集モード
            If Config.GetConnectAddress() = Config.GetWaitAddress() Then
                PutF4Text("編集モード移行")
                PutF4Enabled(True)
            End If

            PutF9Text("削除")
            PutF9Enabled(True)

            PutF10Text("登録")
            PutF10Enabled(True)

            PutF12Text("閉じる")

            ' Runs after F9 and F10 were enabled, so a failed lock can turn them back off; moving
            ' it earlier would leave them on in read-only mode.
            SetEditMode(True)
        Catch ex As System.Exception
            ' Any exception during setup closes the form rather than leaving it half set up.
            resultPlace = 1
        End Try

        If Not resultPlace = 0 Then
            CloseForm()
        End If

    End Sub

    ''' <summary>
    ''' フォームクローズ時の処理（編集モード解除）
    ''' </summary>
    Protected Overrides Sub Unload()
        ' Releases the lock with this terminal's store and register numbers whether or not
        ' SetEditMode obtained it.
        SendComEditStoreCodeRegCode.SetEditOffStoreCodeRegCode(versionType, CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo))
    End Sub

    ''' <summary>
    ''' Claims the edit lock with the current version, as the other master screens do. Without
    ''' both a readable version and the lock, F10 and F9 stay off and the read-only status shows
    ''' the holder and both result codes.
    ''' </summary>
    Private Sub SetEditMode(ByVal showReadOnlyMessage As Boolean)
        Dim version As Double = 0
        Dim result00 As Integer = DB.GetVersion(versionType, version)
        ' Starts at -10 so that, when the version cannot be read and the lock call is skipped, the
        ' status shows (result00,-10).
        Dim result01 As Integer = -10
        If result00 = 0 Then
            result01 = SendComEditStoreCodeRegCode.SetEditOnStoreCodeRegCode(versionType, version, CInt(Config.GetStoreNo), CInt(Config.GetTerminalNo), editStoreCode, editRegCode)
        End If

        If result00 = 0 AndAlso result01 = 0 Then
            WriteStatusBar("編集モード", Color.Black, 2)
            TitleColor = SystemColors.ControlText
            PutF9Enabled(True)
            PutF10Enabled(True)
        Else
            ' For holder 3-2 and a lock result of 1 after a good version read, this shows 読取モード -
            ' 3-2(0,1).
            WriteStatusBar("読取モード - " & editStoreCode & "-" & editRegCode & "(" & result00 & "," & result01 & ")", Color.Red, 2)
            TitleColor = Color.Red
            PutF9Enabled(False)
            PutF10Enabled(False)
            If showReadOnlyMessage Then
                MsgBoxForm.ShowBox(Me, "読み取りモード", _
                 "参照などの読み取りはできますが" & vbCrLf & "登録などの更新作業はできません。" & vbCrLf & vbCrLf & _
                 "＊サーバにて「編集モード移行 F4」で解除できます。", "了解", 1, 0)
            End If
        End If
    End Sub

    Protected Overrides Sub F2Button_Click()
        Dim retCode As Double = 0
        ' A return of 0 means a code was chosen; it is put in the box and loaded exactly as if Tab
        ' had been pressed.
        If SelectRegisterServiceCodeForm.ShowForm(Me, retCode) = 0 Then
            DigitTextBoxC1.Value = retCode.ToString
            DigitTextBoxC1_PressTab()
        End If
    End Sub

    Protected Overrides Sub F4Button_Click()
        ' F4 is off while the dialog is open and comes back on afterwards whatever the answer.
        PutF4Enabled(False)
        If MsgBoxForm.ShowBox(Me, "編集モード", "編集モードへ移行しますか？", "移行", "取消", 0, 0) = 1 Then
            ' Resets the recorded lock holder, then claims the lock the same way LoadInit does.
            DB.PutEditStoreCodeRegCode(versionType, 0, 0)
            ' False suppresses the read-only popup, since a completion box follows either way.
            SetEditMode(False)
            MsgBoxForm.ShowBox(Me, "編集モード", "完了しました", "了解", 0, 0)
        End If
        PutF4Enabled(True)
    End Sub

    Protected Overrides Sub F9Button_Click()
        Dim serviceCode As Double = 0
        ' Without a parsable code that exists in the table, F9 does nothing and shows nothing.
        If Double.TryParse(DigitTextBoxC1.Value, serviceCode) AndAlso DB.ExistsRegisterServiceInfo(serviceCode) Then
            ' 削除 is the second button, so only a return of 2 deletes; 取消 comes first.
            If MsgBoxForm.ShowBox(Me, "削除", "削除しますか？", "取消", "削除", 0, 0) = 2 Then
                If DB.DeleteRegisterServiceInfo(serviceCode) = 0 Then
                    ' The version becomes the local time as a 14-digit yyyyMMddHHmmss number, so a
                    ' change in a later second gives a larger version.
                    DB.PutVersion(versionType, CDbl(Now.ToString("yyyyMMddHHmmss")))
                    WriteStatusBar("削除完了", Color.Black, 1)
                    MsgBoxForm.ShowBox(Me, "削除", "削除完了", "了解", 0, 0)
                    DigitTextBoxC1.Value = ""
                    SetService(Nothing)
                Else
                    WriteStatusBar("削除失敗", Color.Black, 1)
                    MsgBoxForm.ShowBox(Me, "削除", "削除失敗", "了解", 0, 0)
                End If
            End If
        End If
    End Sub

    Protected Overrides Sub F10Button_Click()
        PutRegisterService()
    End Sub

    Protected Overrides Sub F12Button_Click()
        If MsgBoxForm.ShowBox(Me, "レジスターサービス登録", "閉じますか？", "はい", "いいえ", 0, 0) = 1 Then
            CloseForm()
        End If
    End Sub

    ''' <summary>
    ''' Loads the typed service into the fields; an unknown code clears them for a new entry.
    ''' </summary>
    Private Sub DigitTextBoxC1_PressTab() Handles DigitTextBoxC1.PressPeriod, DigitTextBoxC1.PressTab, DigitTextBoxC1.PressEnter
        Dim serviceCode As Double = 0
        Dim serviceDR As DataRow = Nothing
        ' Zero, negative and non-numeric codes are refused; only a positive number is looked up.
        If Double.TryParse(DigitTextBoxC1.Value, serviceCode) AndAlso serviceCode > 0 Then
            If DB.GetRegisterServiceInfo(serviceCode, serviceDR) = 0 Then
                WriteStatusBar("登録済みのサービスです", Color.Black, 1)
            Else
                WriteStatusBar("新規のサービスです", Color.Black, 1)
            End If
            SetService(serviceDR)
            ' Focus moves to the caption box whether the service is new or existing.
            TextBoxC2.Select()
        Else
            WriteStatusBar("サービスコードを入力してください", Color.Black, 1)
        End If
    End Sub

    ''' <summary>
    ''' Shows one RegisterServiceMaster row, or the defaults of a new one when row is Nothing. A
    ''' null DayOfWeek or time leaves its 指定 box unticked; a set DayOfWeek bit is a day the
    ''' service does not run, as the lookups read it.
    ''' </summary>
    Private Sub SetService(ByVal row As DataRow)
        ' -1 means no day restriction: 指定 and every day box end unticked.
        Dim week As Integer = -1
        If row IsNot Nothing AndAlso row("DayOfWeek") IsNot DBNull.Value Then
            week = CInt(row("DayOfWeek"))
        End If
        Dim days As CheckBox() = {CheckBoxC6, CheckBoxC7, CheckBoxC8, CheckBoxC9, CheckBoxC10, CheckBoxC11, CheckBoxC12}
        CheckBoxC5.Checked = (week <> -1)
        For i As Integer = 0 To days.Length - 1
            ' Bit i belongs to days(i), CheckBoxC6 being bit 0. A stored 65 has bits 0 and 6 set,
            ' so days(0) and days(6) are unticked and the five between are ticked.
            days(i).Checked = (week <> -1 AndAlso (week And (1 << i)) = 0)
        Next

        If row Is Nothing Then
            TextBoxC2.Text = ""
            ' A new entry gets store 0 and a period from today to the same day next month.
            StoreCodeBox.Value = "0"
            DateTimePickerC3.Value = Now.Date
            DateTimePickerC4.Value = Now.Date.AddMonths(1)
            CheckBoxC13.Checked = False
            ServiceTypeBox.SelectedIndex = 0
            TargetCheckBox1.Checked = True
            TargetCheckBox2.Checked = True
            TargetCheckBox3.Checked = True
            TargetCheckBox4.Checked = True
            TaxTreatBox.SelectedIndex = 0
            PtTreatBox.SelectedIndex = 0
            BaseAmountBox.Value = "0"
            AmountTypeBox.SelectedIndex = 0
            LogoCheckBox.Checked = False
            OutputStringBox1.Text = ""
            OutputStringBox2.Text = ""
        Else
            TextBoxC2.Text = row("Caption").ToString
            ' A null store shows as 0, the same as the new-entry default.
            StoreCodeBox.Value = IIf(row("StoreCode") Is DBNull.Value, "0", row("StoreCode")).ToString
            DateTimePickerC3.Value = CDate(row("StartPeriod"))
            DateTimePickerC4.Value = CDate(row("EndPeriod"))
            CheckBoxC13.Checked = (row("StartTime") IsNot DBNull.Value)
            If CheckBoxC13.Checked Then
                DateTimePickerC14.Value = CDate(row("StartTime"))
                ' EndTime is read only when StartTime is set; a null EndTime leaves the picker at
                ' its previous value.
                If row("EndTime") IsNot DBNull.Value Then
                    DateTimePickerC15.Value = CDate(row("EndTime"))
                End If
            End If
            ' Stored code 2 selects the second item; any other code selects the first.
            ' PutRegisterService writes index + 1, so only codes 1 and 2 survive a load and save
            ' unchanged.
            ServiceTypeBox.SelectedIndex = CInt(IIf(CInt(row("ServiceType")) = 2, 1, 0))
            ' Four flag bits, 1, 2, 4 and 8, one per target box; a null Target unticks all four.
            Dim target As Integer = CInt(IIf(row("Target") Is DBNull.Value, 0, row("Target")))
            TargetCheckBox1.Checked = (target And 1) <> 0
            TargetCheckBox2.Checked = (target And 2) <> 0
            TargetCheckBox3.Checked = (target And 4) <> 0
            TargetCheckBox4.Checked = (target And 8) <> 0
            ' Compared as text, so a null column, whose ToString is empty, also selects the first
            ' item.
            TaxTreatBox.SelectedIndex = CInt(IIf(row("TaxTreat").ToString = "2", 1, 0))
            PtTreatBox.SelectedIndex = CInt(IIf(row("PtTreat").ToString = "2", 1, 0))
            BaseAmountBox.Value = row("BaseAmount").ToString
            AmountTypeBox.SelectedIndex = CInt(IIf(row("AmountType").ToString = "2", 1, 0))
            LogoCheckBox.Checked = (row("Logo") IsNot DBNull.Value AndAlso CBool(row("Logo")))
            OutputStringBox1.Text = row("OutputString1").ToString
            OutputStringBox2.Text = row("OutputString2").ToString
        End If
        ' Called directly because CheckedChanged fires only when the value changes; without this,
        ' Enabled could stay out of step when Checked was already what the row asks for.
        CheckBoxC5_CheckedChanged(Nothing, Nothing)
        CheckBoxC13_CheckedChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' レジスターサービス情報を登録
    ''' </summary>
    Private Sub PutRegisterService()
        Dim serviceCode As Double = 0
        If Not Double.TryParse(DigitTextBoxC1.Value, serviceCode) OrElse serviceCode <= 0 Then
            WriteStatusBar("サービスコードを入力してください", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "レジスターサービス登録", "サービスコードを入力してください", "了解", 0, 0)
            Exit Sub
        End If
        ' An existing code is overwritten only when the user answers はい (1); a new code is saved
        ' without asking.
        If DB.ExistsRegisterServiceInfo(serviceCode) AndAlso MsgBoxForm.ShowBox(Me, "レジスターサービス登録", "上書きしますか？", "はい", "いいえ", 0, 0) <> 1 Then
            Exit Sub
        End If

        Dim storeCode As Integer = 0
        ' A store code that does not parse is saved as 0.
        Integer.TryParse(StoreCodeBox.Value, storeCode)
        ' Seconds are dropped: a picker at 10:15:42 gives 10:15:00.
        Dim startPeriod As New DateTime(DateTimePickerC3.Value.Year, DateTimePickerC3.Value.Month, DateTimePickerC3.Value.Day, DateTimePickerC3.Value.Hour, DateTimePickerC3.Value.Minute, 0)
        Dim endPeriod As New DateTime(DateTimePickerC4.Value.Year, DateTimePickerC4.Value.Month, DateTimePickerC4.Value.Day, DateTimePickerC4.Value.Hour, DateTimePickerC4.Value.Minute, 0)

        ' As in the campaign master: all seven bits set, then one cleared per ticked day, so a
        ' ticked day is a 0 bit; -1 when 指定 is unticked.
        Dim weekDay As Integer = -1
        If CheckBoxC5.Checked Then
            ' 127 sets seven bits. Ticking days(0) and days(6) gives 127 Xor 1 Xor 64 = 62, which
            ' SetService reads back as those two boxes ticked.
            weekDay = 127
            Dim days As CheckBox() = {CheckBoxC6, CheckBoxC7, CheckBoxC8, CheckBoxC9, CheckBoxC10, CheckBoxC11, CheckBoxC12}
            For i As Integer = 0 To days.Length - 1
                If days(i).Checked Then
                    weekDay = weekDay Xor (1 << i)
                End If
            Next
        End If

        ' DateTime.MinValue saves no time window.
        Dim startTime As DateTime = DateTime.MinValue
        Dim endTime As DateTime = DateTime.MinValue
        ' Both pickers are saved as full DateTime values only while the time window is ticked.
        If CheckBoxC13.Checked Then
            startTime = DateTimePickerC14.Value
            endTime = DateTimePickerC15.Value
        End If

        ' Same bits SetService reads: ticking boxes 1 and 3 gives 1 Or 4 = 5.
        Dim target As Integer = 0
        If TargetCheckBox1.Checked Then target = target Or 1
        If TargetCheckBox2.Checked Then target = target Or 2
        If TargetCheckBox3.Checked Then target = target Or 4
        If TargetCheckBox4.Checked Then target = target Or 8

        Dim baseAmount As Double = 0
        ' A base amount that does not parse is saved as 0.
        Double.TryParse(BaseAmountBox.Value, baseAmount)

        ' Combo indexes are saved as index + 1, so the first item is code 1. The same call serves
        ' new and overwritten services; 0 means it succeeded.
        If DB.AddRegisterServiceInfo(serviceCode, storeCode, startPeriod, endPeriod, weekDay, startTime, endTime, TextBoxC2.Text, _
                                     ServiceTypeBox.SelectedIndex + 1, target, TaxTreatBox.SelectedIndex + 1, PtTreatBox.SelectedIndex + 1, _
                                     baseAmount, AmountTypeBox.SelectedIndex + 1, LogoCheckBox.Checked, OutputStringBox1.Text, OutputStringBox2.Text) = 0 Then
            ' The version changes only after a successful save.
            DB.PutVersion(versionType, CDbl(Now.ToString("yyyyMMddHHmmss")))
            WriteStatusBar("レジスターサービス登録完了", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "レジスターサービス登録", "登録完了", "了解", 0, 0)
        Else
            WriteStatusBar("レジスターサービス登録失敗", Color.Black, 1)
            MsgBoxForm.ShowBox(Me, "レジスターサービス登録", "登録失敗", "了解", 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Unticking 指定 disables the day boxes.
    ''' </summary>
    Private Sub CheckBoxC5_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBoxC5.CheckedChanged
        ' Only Enabled changes; ticks in disabled day boxes are kept, but PutRegisterService
        ' ignores them while 指定 is off.
        For Each day As CheckBox In New CheckBox() {CheckBoxC6, CheckBoxC7, CheckBoxC8, CheckBoxC9, CheckBoxC10, CheckBoxC11, CheckBoxC12}
            day.Enabled = CheckBoxC5.Checked
        Next
    End Sub

    Private Sub CheckBoxC13_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBoxC13.CheckedChanged
        ' Same for the time pickers: their values are kept but not saved while CheckBoxC13 is off.
        DateTimePickerC14.Enabled = CheckBoxC13.Checked
        DateTimePickerC15.Enabled = CheckBoxC13.Checked
    End Sub

End Class
