' Shows a modal dialog for editing one member's details, either loaded by member code or copied
' from an old member or old card record, and saves them through SendComMember. ShowForm resets the
' default form instance and fills it from GetMemberInfoDetailByMemberCode when the code is
' positive, then blocks in ShowDialog. OKButton reads the controls back into the shared fields and
' passes them to PutMemberInfoDetail. Tab or period in either old-code box runs GetOldMemberInfo,
' which overwrites the shared fields and controls with the old record, so a later save stores that
' data under the current member code. Enter and Tab move focus around a fixed fourteen-position
' loop.
Option Explicit On 

Imports System.Globalization

Public Class MemberEditForm

#Region "変数の定義"

    '会員番号
    Private Shared memberCode As Double = 0
    ''' <summary>
    ''' All these fields are Shared, so one set carries the record between ShowForm, the old-record
    ''' lookup and OKButton. Values left from an earlier opening of the dialog remain until they are
    ''' overwritten.
    ''' </summary>
    Private Shared memberName As String = Nothing
    ''' <summary>
    ''' Mirrors CheckBox2, both when the record is loaded and when it is saved.
    ''' </summary>
    Private Shared disenabled As Boolean = False
    ''' <summary>
    ''' Nothing, which is Date's default value, means no birthday, and the picker's Checked flag
    ''' follows this comparison in both directions.
    ''' </summary>
    Private Shared birthDay As Date = Nothing
    Private Shared phoneNumber1 As String = Nothing
    Private Shared phoneNumber2 As String = Nothing
    Private Shared address1 As String = Nothing
    Private Shared address2 As String = Nothing
    Private Shared post As String = Nothing
    ''' <summary>
    ''' 1 maps to RadioButton1 and 2 to RadioButton2. OKButton saves any other selection, including
    ''' RadioButton3 or none, as 0.
    ''' </summary>
    Private Shared sex As Integer = 0
    ''' <summary>
    ''' Digits-only forms of the two phone numbers with leading zeros dropped, sent with the record
    ''' on save; OKButton shows how they are derived.
    ''' </summary>
    Private Shared searchPhoneNumber1 As String = ""
    Private Shared searchPhoneNumber2 As String = ""
    Private Shared email As String = Nothing
    Private Shared pro As Boolean = False
    Private Shared memo1 As String = Nothing
    ''' <summary>
    ''' Code typed in InputTextBox, which is looked up with oldType 0.
    ''' </summary>
    Private Shared oldCardMemberCode As Double = 0
    ''' <summary>
    ''' Code typed in DigitTextBox3, which is looked up with oldType 1 and also used by the F5
    ''' action.
    ''' </summary>
    Private Shared oldMemberCode As Double = 0
    ''' <summary>
    ''' Name from the last old-record lookup, which is only copied into TextBox1 and so reaches
    ''' memberName only through OKButton.
    ''' </summary>
    Private Shared oldMemberName As String = Nothing
    ''' <summary>
    ''' The lookup fills lastEditPointDay and lastPoint for Label8. lastPoint is also sent on save
    ''' unless both old codes are 0.
    ''' </summary>
    Private Shared lastEditPointDay As Date = Nothing
    Private Shared lastPoint As Double = 0

#End Region

    '会員情報編集会員情報表示
    Public Shared Function ShowForm(ByVal owner As Form, ByVal memberCode As Double, _
                                    ByVal memberName As String, ByVal memberPoint As Double) As Integer
        ' result is never reassigned, so ShowForm returns 0 whatever the user does in the dialog.
        Dim result As Integer = 0

        ' These are stored first because OKButton saves under the shared memberCode, not under
        ' anything read back from the controls.
        MemberEditForm.memberCode = memberCode
        MemberEditForm.memberName = memberName

        ' Works on the default form instance, so every control is reset here to keep the previous
        ' opening's values from showing.
        With My.Forms.MemberEditForm
            .MemberLabel.Text = "会員番号：" & memberCode & _
                                     vbCrLf & "会 員 名：" & memberName & _
                                    vbCrLf & "ポイント：" & memberPoint.ToString & "ポイント"
            .TextBox1.Text = ""
            .CheckBox2.Checked = False
            .DigitTextBox1.Value = ""
            .DigitTextBox4.Value = ""
            .Label3.Text = "電話番号                  "
            .DateTimePicker1.Value = .DateTimePicker1.MinDate
            .DateTimePicker1.Checked = False
            .DigitTextBox2.Value = ""
            .TextBox2.Text = ""
            .TextBox3.Text = ""
            .RadioButton1.Checked = False
            .RadioButton2.Checked = False
            .RadioButton3.Checked = False
            .TextBox4.Text = ""
            .CheckBox1.Checked = False
            .TextBox5.Text = ""
            .DigitTextBox3.Value = ""
            .Label8.Text = "旧 情 報"
            .InputTextBox.Value = ""
            .Label9.Text = ""
            oldMemberCode = 0
            oldCardMemberCode = 0
            ' A code of 0 or less skips the lookup and opens an empty form. The lookup counts as
            ' successful only when it returns 0; any other result leaves the cleared controls as
            ' they are.
            If memberCode > 0 Then
                If SendComMember.GetMemberInfoDetailByMemberCode(memberCode, memberName, disenabled, _
                                                                 memberPoint, phoneNumber1, phoneNumber2, birthDay, post, _
                                                                 address1, address2, sex, email, pro, memo1, _
                                                                 oldMemberCode, oldCardMemberCode) = 0 Then
                    .TextBox1.Text = memberName
                    .CheckBox2.Checked = disenabled
                    .DigitTextBox1.Value = phoneNumber1
                    .DigitTextBox4.Value = phoneNumber2
                    ' Comparing with Nothing tests against Date's default value, which shows
                    ' whether the lookup supplied a birthday.
                    If birthDay <> Nothing Then
                        .DateTimePicker1.Checked = True
                        .DateTimePicker1.Value = birthDay
                    Else
                        .DateTimePicker1.Checked = False
                        .DateTimePicker1.Value = .DateTimePicker1.MinDate
                    End If
                    .DigitTextBox2.Value = post
                    .TextBox2.Text = address1
                    .TextBox3.Text = address2
                    ' A sex value other than 1 or 2 leaves all three radio buttons unchecked,
                    ' since all of them were cleared above.
                    If sex = 1 Then
                        .RadioButton1.Checked = True
                    ElseIf sex = 2 Then
                        .RadioButton2.Checked = True
                    End If
                    .TextBox4.Text = email
                    .CheckBox1.Checked = pro
                    .TextBox5.Text = memo1
                    ' Old codes are shown as numbers, so a 0 appears as "0" rather than a blank
                    ' box.
                    .DigitTextBox3.Value = oldMemberCode.ToString
                    .InputTextBox.Value = oldCardMemberCode.ToString
                End If
            End If
            ' The old-record state is reset after loading, so a save without a new lookup sends
            ' lastPoint as 0.
            oldMemberName = ""
            lastEditPointDay = Nothing
            lastPoint = 0
            ' Focus starts on the old member code box. ShowDialog then blocks, so ShowForm returns
            ' only after the form closes.
            .DigitTextBox3.Select()
            .ShowDialog(owner)
        End With

        Return result
    End Function

    ''' <summary>
    ''' The F1, F5 and F12 overrides lead to save, the old-code action and close, the same targets
    ''' as the OK, ButtonLabel5 and close labels below.
    ''' </summary>
    Protected Overrides Sub F1Button_Click()
        OKButton()
    End Sub

    Protected Overrides Sub F5Button_Click()
        DeleteOldMemberCode_ClearOldMemberPoint()
    End Sub


    Protected Overrides Sub F12Button_Click()

        Me.Close()

    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click

        Me.Close()

    End Sub

    Private Sub ButtonLabel5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLabel5.Click

        DeleteOldMemberCode_ClearOldMemberPoint()

    End Sub

    Private Sub OKButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButtonLabel.Click

        OKButton()

    End Sub

    ''' <summary>
    ''' Reads the old member code from DigitTextBox3, not from the stored field, and only a positive
    ''' parsed value reaches PutDisenabled_ClearPoint. A result of 0 counts as done; any other
    ''' result is shown in Label9 with its number appended. Each branch clears Label9 after the
    ''' message box, and the failure branches return focus to DigitTextBox3.
    ''' </summary>
    Private Sub DeleteOldMemberCode_ClearOldMemberPoint()

        Me.Label9.Text = "登録抹消＆旧ポイント削除中"
        ' When the box is not empty, TryParse writes into the shared oldMemberCode, so a failed
        ' parse also leaves that field at 0.
        If Me.DigitTextBox3.Value <> "" AndAlso _
           Double.TryParse(Me.DigitTextBox3.Value, MemberEditForm.oldMemberCode) AndAlso _
           MemberEditForm.oldMemberCode > 0 Then
            Dim result As Integer = SendComMember.PutDisenabled_ClearPoint(MemberEditForm.oldMemberCode)
            If result = 0 Then
                Me.Label9.Text = "登録抹消＆旧ポイント削除完了"
                MsgBoxForm.ShowBox(Me, "登録抹消＆旧ポイント削除", "完了", "了解", 0, 0)
                Me.Label9.Text = ""
            Else
                Me.Label9.Text = "登録抹消＆旧ポイント削除未完了" & result.ToString
                MsgBoxForm.ShowBox(Me, "登録抹消＆旧ポイント削除", "完了できませんでした", "了解", 0, 0)
                Me.DigitTextBox3.Select()
                Me.DigitTextBox3.Focus()
                Me.Label9.Text = ""
            End If
        Else
            Me.Label9.Text = "登録抹消＆旧ポイント削除未完了"
            MsgBoxForm.ShowBox(Me, "登録抹消＆旧ポイント削除", "現在のカードの旧い番号が取得できませんでした", "了解", 0, 0)
            Me.DigitTextBox3.Select()
            Me.DigitTextBox3.Focus()
            Me.Label9.Text = ""
        End If

    End Sub


    ''' <summary>
    ''' Copies every control into the shared fields, derives the search phone numbers and sends the
    ''' whole record to PutMemberInfoDetail under the memberCode set by ShowForm. A result of 0
    ''' means success, and Label9 keeps the final status instead of being cleared.
    ''' </summary>
    Private Sub OKButton()
        Me.Label9.Text = "会員情報登録中"
        memberName = TextBox1.Text
        disenabled = Me.CheckBox2.Checked
        phoneNumber1 = Me.DigitTextBox1.Value
        phoneNumber2 = Me.DigitTextBox4.Value
        ' Reset before the derivation so that an empty phone box is sent as an empty search
        ' string.
        MemberEditForm.searchPhoneNumber1 = ""
        MemberEditForm.searchPhoneNumber2 = ""
        ' Keeps only the characters 0 to 9, parses them as a Double and reformats with "0", which
        ' drops leading zeros. For example, "03-1234-5678" becomes "0312345678" and then
        ' "312345678". When no digits remain or they are all zeros, the result here is "0",
        ' whereas the other derivations in this form give an empty string.
        If phoneNumber1.Length > 0 Then
            For i As Integer = 0 To phoneNumber1.Length - 1
                If "1234567890".IndexOf(phoneNumber1.Substring(i, 1)) >= 0 Then
                    MemberEditForm.searchPhoneNumber1 += phoneNumber1.Substring(i, 1)
                End If
            Next
            Dim temp As Double = 0
            If Double.TryParse(MemberEditForm.searchPhoneNumber1, temp) AndAlso _
               temp > 0 Then
                MemberEditForm.searchPhoneNumber1 = temp.ToString("0")
            Else
                MemberEditForm.searchPhoneNumber1 = "0"
            End If
        End If
        If phoneNumber2.Length > 0 Then
            For i As Integer = 0 To phoneNumber2.Length - 1
                If "1234567890".IndexOf(phoneNumber2.Substring(i, 1)) >= 0 Then
                    MemberEditForm.searchPhoneNumber2 += phoneNumber2.Substring(i, 1)
                End If
            Next
            Dim temp As Double = 0
            If Double.TryParse(MemberEditForm.searchPhoneNumber2, temp) AndAlso _
               temp > 0 Then
                MemberEditForm.searchPhoneNumber2 = temp.ToString("0")
            Else
                MemberEditForm.searchPhoneNumber2 = "0"
            End If
        End If
        ' An unchecked picker saves as Nothing, and .Date drops the time part of a checked one.
        If Me.DateTimePicker1.Checked Then
            birthDay = Me.DateTimePicker1.Value.Date
        Else
            birthDay = Nothing
        End If
        post = Me.DigitTextBox2.Value
        address1 = Me.TextBox2.Text
        address2 = Me.TextBox3.Text
        sex = 0
        If Me.RadioButton1.Checked Then
            sex = 1
        ElseIf Me.RadioButton2.Checked Then
            sex = 2
        End If
        email = Me.TextBox4.Text
        pro = Me.CheckBox1.Checked
        memo1 = Me.TextBox5.Text
        ' Each old code falls back to 0 when its box is empty or does not parse, since TryParse
        ' writes 0 on failure.
        oldMemberCode = 0
        If Me.DigitTextBox3.Value <> "" Then
            Double.TryParse(Me.DigitTextBox3.Value, MemberEditForm.oldMemberCode)
        End If
        oldCardMemberCode = 0
        If Me.InputTextBox.Value <> "" Then
            Double.TryParse(Me.InputTextBox.Value, MemberEditForm.oldCardMemberCode)
        End If
        ' lastPoint still holds what the last old-record lookup read, or the 0 set by ShowForm. It
        ' is cleared when neither old code is given, so non-zero points go out only together with
        ' an old code.
        If MemberEditForm.oldMemberCode = 0 AndAlso MemberEditForm.oldCardMemberCode = 0 Then
            MemberEditForm.lastPoint = 0
        End If
        If SendComMember.PutMemberInfoDetail(MemberEditForm.memberCode, _
                                              MemberEditForm.memberName, MemberEditForm.disenabled, _
                                                MemberEditForm.phoneNumber1, MemberEditForm.phoneNumber2, _
                                                 MemberEditForm.birthDay, MemberEditForm.post, _
                                                  MemberEditForm.address1, MemberEditForm.address2, _
                                                   MemberEditForm.sex, _
                                                    MemberEditForm.email, MemberEditForm.pro, _
                                                     MemberEditForm.memo1, _
                                                      MemberEditForm.searchPhoneNumber1, _
                                                       MemberEditForm.searchPhoneNumber2, _
                                                        MemberEditForm.oldMemberCode, _
                                                         MemberEditForm.lastPoint, _
                                                          MemberEditForm.oldCardMemberCode) = 0 Then
            MsgBoxForm.ShowBox(Me, "会員登録", "登録完了しました", "了解", 0, 0)
            Me.Label9.Text = "会員情報登録完了"
        Else
            MsgBoxForm.ShowBox(Me, "会員登録", "登録失敗しました", "了解", 1, 0)
            Me.Label9.Text = "会員情報登録失敗"
        End If
    End Sub


    ''' <summary>
    ''' Shared handler that works through the default form instance. On Tab or period it parses the
    ''' old member code into oldMemberCode and, when the value is positive, loads that old record
    ''' with oldType 1. Otherwise no lookup runs and Label9 keeps the in-progress text.
    ''' </summary>
    Private Shared Sub DigitTextBox3_PressTab() Handles DigitTextBox3.PressPeriod, DigitTextBox3.PressTab
        My.Forms.MemberEditForm.Label9.Text = "旧情報取得中"
        If My.Forms.MemberEditForm.DigitTextBox3.Value <> "" AndAlso _
           Double.TryParse(My.Forms.MemberEditForm.DigitTextBox3.Value, MemberEditForm.oldMemberCode) AndAlso _
           MemberEditForm.oldMemberCode > 0 Then
            MemberEditForm.GetOldMemberInfo(1, MemberEditForm.oldMemberCode)
        End If
    End Sub

    ''' <summary>
    ''' Same as the old member code handler, but it reads InputTextBox, stores into
    ''' oldCardMemberCode and looks up with oldType 0.
    ''' </summary>
    Private Shared Sub InputTextBox_PressTab() Handles InputTextBox.PressPeriod, InputTextBox.PressTab
        My.Forms.MemberEditForm.Label9.Text = "旧情報取得中"
        If My.Forms.MemberEditForm.InputTextBox.Value <> "" AndAlso _
           Double.TryParse(My.Forms.MemberEditForm.InputTextBox.Value, MemberEditForm.oldCardMemberCode) AndAlso _
           MemberEditForm.oldCardMemberCode > 0 Then
            MemberEditForm.GetOldMemberInfo(0, MemberEditForm.oldCardMemberCode)
        End If

    End Sub

    ''' <summary>
    ''' Fetches an old record by code and type into the shared fields and, when the call returns 0,
    ''' writes them into the default form's controls. memberCode is left untouched, so a later save
    ''' stores this data under the current member. On any other result Label9 reports the failure
    ''' and the controls keep their contents.
    ''' </summary>
    Private Shared Sub GetOldMemberInfo(ByVal oldType As Integer, ByVal oldCode As Double)
        Dim dataRow As System.Data.DataRow = Nothing
        ' Only phoneNumber2 and memo1 are blanked before the lookup; the other shared fields
        ' passed in keep their previous values going in.
        phoneNumber2 = ""
        memo1 = ""

        If SendComMember.GetOldMemberInfoByMemberCode(oldCode, oldType, MemberEditForm.oldMemberName, MemberEditForm.phoneNumber1, _
                                                      MemberEditForm.phoneNumber2, MemberEditForm.birthDay, MemberEditForm.post, _
                                                       MemberEditForm.address1, MemberEditForm.address2, MemberEditForm.sex, _
                                                        MemberEditForm.email, MemberEditForm.pro, MemberEditForm.memo1, _
                                                         MemberEditForm.lastPoint, MemberEditForm.lastEditPointDay) = 0 Then

            With My.Forms.MemberEditForm
                .TextBox1.Text = MemberEditForm.oldMemberName
                ' A number longer than 8 characters that starts with neither "(" nor "0" gets a
                ' leading 0. For example, "312345678" shows as "0312345678", while the 8-character
                ' "12345678" stays as it is.
                If MemberEditForm.phoneNumber1 IsNot Nothing AndAlso _
                   MemberEditForm.phoneNumber1.Length > 8 AndAlso _
                   MemberEditForm.phoneNumber1.Substring(0, 1) <> "(" AndAlso _
                   MemberEditForm.phoneNumber1.Substring(0, 1) <> "0" Then
                    MemberEditForm.phoneNumber1 = "0" & MemberEditForm.phoneNumber1
                End If
                .DigitTextBox1.Value = MemberEditForm.phoneNumber1
                If MemberEditForm.phoneNumber2 IsNot Nothing AndAlso _
                   MemberEditForm.phoneNumber2.Length > 8 AndAlso _
                   MemberEditForm.phoneNumber2.Substring(0, 1) <> "(" AndAlso _
                   MemberEditForm.phoneNumber2.Substring(0, 1) <> "0" Then
                    MemberEditForm.phoneNumber2 = "0" & MemberEditForm.phoneNumber2
                End If
                .DigitTextBox4.Value = MemberEditForm.phoneNumber2
                If MemberEditForm.birthDay <> Nothing Then
                    .DateTimePicker1.Checked = True
                    .DateTimePicker1.Value = MemberEditForm.birthDay
                Else
                    .DateTimePicker1.Checked = False
                    .DateTimePicker1.Value = .DateTimePicker1.MinDate
                End If
                .DigitTextBox2.Value = MemberEditForm.post
                .TextBox2.Text = MemberEditForm.address1
                .TextBox3.Text = MemberEditForm.address2
                ' Unlike ShowForm, a sex value other than 1 or 2 checks RadioButton3 here.
                If MemberEditForm.sex = 1 Then
                    .RadioButton1.Checked = True
                ElseIf MemberEditForm.sex = 2 Then
                    .RadioButton2.Checked = True
                Else
                    .RadioButton3.Checked = True
                End If
                .TextBox4.Text = MemberEditForm.email
                .CheckBox1.Checked = MemberEditForm.pro
                .TextBox5.Text = MemberEditForm.memo1
                ' Derived as in OKButton, except that no digits or an all-zero value gives an
                ' empty string rather than "0". OKButton recomputes both on save, so here they
                ' feed Label3.
                MemberEditForm.searchPhoneNumber1 = ""
                If MemberEditForm.phoneNumber1.Length > 0 Then
                    For i As Integer = 0 To MemberEditForm.phoneNumber1.Length - 1
                        If "1234567890".IndexOf(MemberEditForm.phoneNumber1.Substring(i, 1)) >= 0 Then
                            MemberEditForm.searchPhoneNumber1 += MemberEditForm.phoneNumber1.Substring(i, 1)
                        End If
                    Next
                    Dim temp As Double = 0
                    If Double.TryParse(MemberEditForm.searchPhoneNumber1, temp) AndAlso _
                       temp > 0 Then
                        MemberEditForm.searchPhoneNumber1 = temp.ToString("0")
                    Else
                        MemberEditForm.searchPhoneNumber1 = ""
                    End If
                End If
                MemberEditForm.searchPhoneNumber2 = ""
                If MemberEditForm.phoneNumber2.Length > 0 Then
                    For i As Integer = 0 To MemberEditForm.phoneNumber2.Length - 1
                        If "1234567890".IndexOf(MemberEditForm.phoneNumber2.Substring(i, 1)) >= 0 Then
                            MemberEditForm.searchPhoneNumber2 += MemberEditForm.phoneNumber2.Substring(i, 1)
                        End If
                    Next
                    Dim temp As Double = 0
                    If Double.TryParse(MemberEditForm.searchPhoneNumber2, temp) AndAlso _
                       temp > 0 Then
                        MemberEditForm.searchPhoneNumber2 = temp.ToString("0")
                    Else
                        MemberEditForm.searchPhoneNumber2 = ""
                    End If
                End If
                .Label3.Text = "電話番号                  " & MemberEditForm.searchPhoneNumber1
                ' The last visit date is appended only when the lookup supplied one; otherwise
                ' only the points are shown.
                If MemberEditForm.lastEditPointDay <> Nothing Then
                    .Label8.Text = "旧 情 報 " & MemberEditForm.lastPoint & "ポイント " & _
                                    MemberEditForm.lastEditPointDay.ToString("yyyy年MM月dd日") & "最終来店"
                Else
                    .Label8.Text = "旧 情 報 " & MemberEditForm.lastPoint
                End If
            End With
            My.Forms.MemberEditForm.Label9.Text = "旧情報取得完了"
        Else
            My.Forms.MemberEditForm.Label9.Text = "旧情報取得失敗"
        End If

    End Sub

    ''' <summary>
    ''' Each input control passes its key to InputBox_KeyPress with its position in the focus loop,
    ''' from 1 for TextBox1 up to 14 for InputTextBox.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        InputBox_KeyPress(1, e)
    End Sub

    Private Sub CheckBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox2.KeyPress
        InputBox_KeyPress(2, e)
    End Sub

    ''' <summary>
    ''' Enter in the first phone box refreshes phoneNumber1 and its search form, which is empty when
    ''' no non-zero digits exist. Focus then moves on as position 3.
    ''' </summary>
    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter
        MemberEditForm.phoneNumber1 = Me.DigitTextBox1.Value
        MemberEditForm.searchPhoneNumber1 = ""
        If MemberEditForm.phoneNumber1.Length > 0 Then
            For i As Integer = 0 To MemberEditForm.phoneNumber1.Length - 1
                If "1234567890".IndexOf(MemberEditForm.phoneNumber1.Substring(i, 1)) >= 0 Then
                    MemberEditForm.searchPhoneNumber1 += MemberEditForm.phoneNumber1.Substring(i, 1)
                End If
            Next
            Dim temp As Double = 0
            If Double.TryParse(MemberEditForm.searchPhoneNumber1, temp) AndAlso _
               temp > 0 Then
                MemberEditForm.searchPhoneNumber1 = temp.ToString("0")
            Else
                MemberEditForm.searchPhoneNumber1 = ""
            End If
        End If
        InputBox_KeyPress(3)
    End Sub

    ''' <summary>
    ''' Same as the first phone box, but for phoneNumber2, moving on as position 4.
    ''' </summary>
    Private Sub DigitTextBox4_PressEnter() Handles DigitTextBox4.PressEnter
        MemberEditForm.phoneNumber2 = Me.DigitTextBox4.Value
        MemberEditForm.searchPhoneNumber2 = ""
        If MemberEditForm.phoneNumber2.Length > 0 Then
            For i As Integer = 0 To MemberEditForm.phoneNumber2.Length - 1
                If "1234567890".IndexOf(MemberEditForm.phoneNumber2.Substring(i, 1)) >= 0 Then
                    MemberEditForm.searchPhoneNumber2 += MemberEditForm.phoneNumber2.Substring(i, 1)
                End If
            Next
            Dim temp As Double = 0
            If Double.TryParse(MemberEditForm.searchPhoneNumber2, temp) AndAlso _
               temp > 0 Then
                MemberEditForm.searchPhoneNumber2 = temp.ToString("0")
            Else
                MemberEditForm.searchPhoneNumber2 = ""
            End If
        End If
        InputBox_KeyPress(4)
    End Sub

    Private Sub DateTimePicker1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        InputBox_KeyPress(5, e)
    End Sub

    ''' <summary>
    ''' The digit boxes raise PressEnter rather than KeyPress, so they call the one-argument
    ''' overload directly.
    ''' </summary>
    Private Sub DigitTextBox2_PressEnter() Handles DigitTextBox2.PressEnter
        InputBox_KeyPress(6)
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        InputBox_KeyPress(7, e)
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        InputBox_KeyPress(8, e)
    End Sub

    Private Sub RadioButton_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress, RadioButton2.KeyPress, RadioButton3.KeyPress
        InputBox_KeyPress(9, e)
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        InputBox_KeyPress(10, e)
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        keyCheck = False
    End Sub

    Private Sub TextBox4_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyUp
    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CheckBox1.KeyPress
        InputBox_KeyPress(11, e)
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        InputBox_KeyPress(12, e)
    End Sub


    ''' <summary>
    ''' Enter in the two old-code boxes moves focus as positions 13 and 14, while Tab and period in
    ''' them run the lookups above.
    ''' </summary>
    Private Sub DigitTextBox3_PressEnter() Handles DigitTextBox3.PressEnter
        InputBox_KeyPress(13)
    End Sub

    Private Sub InputTextBox_PressEnter() Handles InputTextBox.PressEnter
        InputBox_KeyPress(14)
    End Sub


    ''' <summary>
    ''' Enter, Escape and Tab are marked handled so the control does not process them itself. Only
    ''' Enter and Tab move focus, so Escape is simply swallowed.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ControlChars.Cr OrElse e.KeyChar = ChrW(27) OrElse e.KeyChar = ControlChars.Tab Then
            e.Handled = True
        End If
        If e.KeyChar = ControlChars.Cr OrElse e.KeyChar = ControlChars.Tab Then
            InputBox_KeyPress(type)
        End If
    End Sub

    ''' <summary>
    ''' Moves focus one step around the loop TextBox1, CheckBox2, DigitTextBox1, DigitTextBox4,
    ''' DateTimePicker1, DigitTextBox2, TextBox2, TextBox3, radio buttons, TextBox4, CheckBox1,
    ''' TextBox5, DigitTextBox3, InputTextBox, then back to TextBox1. It goes forward when shiftFlag
    ''' is False and backward otherwise. For example, type 14 with shiftFlag False goes to TextBox1,
    ''' and type 1 with shiftFlag True goes to InputTextBox. Any other type does nothing.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)
        If type = 1 Then
            If shiftFlag = False Then
                Me.CheckBox2.Select()
                Me.CheckBox2.Focus()
            Else
                Me.InputTextBox.Select()
                Me.InputTextBox.Focus()
            End If
        ElseIf type = 2 Then
            If shiftFlag = False Then
                Me.DigitTextBox1.Select()
                Me.DigitTextBox1.Focus()
            Else
                Me.TextBox1.Select()
                Me.TextBox1.Focus()
            End If
        ElseIf type = 3 Then
            If shiftFlag = False Then
                Me.DigitTextBox4.Select()
                Me.DigitTextBox4.Focus()
            Else
                Me.CheckBox2.Select()
                Me.CheckBox2.Focus()
            End If
        ElseIf type = 4 Then
            If shiftFlag = False Then
                Me.DateTimePicker1.Select()
                Me.DateTimePicker1.Focus()
            Else
                Me.DigitTextBox1.Select()
                Me.DigitTextBox1.Focus()
            End If
        ElseIf type = 5 Then
            If shiftFlag = False Then
                Me.DigitTextBox2.Select()
                Me.DigitTextBox2.Focus()
            Else
                Me.DigitTextBox4.Select()
                Me.DigitTextBox4.Focus()
            End If
        ElseIf type = 6 Then
            If shiftFlag = False Then
                Me.TextBox2.Select()
                Me.TextBox2.Focus()
            Else
                Me.DateTimePicker1.Select()
                Me.DateTimePicker1.Focus()
            End If
        ElseIf type = 7 Then
            If shiftFlag = False Then
                Me.TextBox3.Select()
                Me.TextBox3.Focus()
            Else
                Me.DigitTextBox2.Select()
                Me.DigitTextBox2.Focus()
            End If
        ElseIf type = 8 Then
            ' Entering the radio group targets whichever button is checked, testing RadioButton3
            ' and then RadioButton2, and falls back to RadioButton1 when neither is checked.
            If shiftFlag = False Then
                If Me.RadioButton3.Checked Then
                    Me.RadioButton3.Select()
                    Me.RadioButton3.Focus()
                ElseIf Me.RadioButton2.Checked Then
                    Me.RadioButton2.Select()
                    Me.RadioButton2.Focus()
                Else
                    Me.RadioButton1.Select()
                    Me.RadioButton1.Focus()
                End If
            Else
                Me.TextBox2.Select()
                Me.TextBox2.Focus()
            End If
        ElseIf type = 9 Then
            If shiftFlag = False Then
                Me.TextBox4.Select()
                Me.TextBox4.Focus()
            Else
                Me.TextBox3.Select()
                Me.TextBox3.Focus()
            End If
        ElseIf type = 10 Then
            If shiftFlag = False Then
                Me.CheckBox1.Select()
                Me.CheckBox1.Focus()
            Else
                If Me.RadioButton3.Checked Then
                    Me.RadioButton3.Select()
                    Me.RadioButton3.Focus()
                ElseIf Me.RadioButton2.Checked Then
                    Me.RadioButton2.Select()
                    Me.RadioButton2.Focus()
                Else
                    Me.RadioButton1.Select()
                    Me.RadioButton1.Focus()
                End If
            End If
        ElseIf type = 11 Then
            If shiftFlag = False Then
                Me.TextBox5.Select()
                Me.TextBox5.Focus()
            Else
                Me.TextBox4.Select()
                Me.TextBox4.Focus()
            End If
        ElseIf type = 12 Then
            If shiftFlag = False Then
                Me.DigitTextBox3.Select()
                Me.DigitTextBox3.Focus()
            Else
                Me.CheckBox1.Select()
                Me.CheckBox1.Focus()
            End If
        ElseIf type = 13 Then
            If shiftFlag = False Then
                Me.InputTextBox.Select()
                Me.InputTextBox.Focus()
            Else
                Me.TextBox5.Select()
                Me.TextBox5.Focus()
            End If
        ElseIf type = 14 Then
            If shiftFlag = False Then
                Me.TextBox1.Select()
                Me.TextBox1.Focus()
            Else
                Me.DigitTextBox3.Select()
                Me.DigitTextBox3.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A ja-JP culture whose calendar is switched to the Japanese era calendar on Load; it is used
    ''' only to format the birthday's era year.
    ''' </summary>
    Dim culture As CultureInfo = New CultureInfo("ja-JP")

    Private Sub MemberEditForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Setting the calendar first and then running the handler once makes Label13 match the
        ' picker's initial state.
        Me.culture.DateTimeFormat.Calendar = New JapaneseCalendar()
        DateTimePicker1_ValueChanged(DateTimePicker1, New EventArgs())
    End Sub

    ''' <summary>
    ''' Under the Japanese calendar, "ggy" gives the era name and the year within that era, so a
    ''' date in an era's first year shows as that era's name followed by 1年.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        Me.Label13.Text = ""
        ' Any exception from formatting, such as a date outside the range the Japanese calendar
        ' supports, is caught and leaves Label13 empty. An unchecked picker also leaves it empty.
        Try
            If Me.DateTimePicker1.Checked Then
                Me.Label13.Text = Me.DateTimePicker1.Value.ToString("ggy", Me.culture) & "年"
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
