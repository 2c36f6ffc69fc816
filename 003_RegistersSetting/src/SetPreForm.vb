' Lets the user view, add and delete a partner's carried-over balance records for one store
' through a single shared modal form, each record being a closing day with a total, received and
' discount amount. ShowForm stores the store and partner in shared fields, fills the list through
' SetListBox and blocks until the form closes. The add and delete handlers pick the customer or
' supplier DB call by partnerCodeType and refresh the list afterwards. Enter moves focus through
' the date box and the three amount boxes, and from the last box it runs the same add path as the
' button. Double-clicking a list line parses it back into the inputs.
Partial Public Class SetPreForm

#Region " シングルトンテクニック "

    '唯一のインスタンス
    Private Shared _instance As New SetPreForm()

#End Region

#Region " メンバー変数"
    ''' <summary>
    ''' Shared so the instance handlers read what ShowForm was last given. partnerCodeType 1 selects
    ''' the customer DB calls and 2 the supplier ones. With any other value the list stays empty and
    ''' every add or delete reports failure.
    ''' </summary>
    Private Shared storeCode As Integer
    Private Shared partnerCodeType As Integer
    Private Shared partnerCode As Double
    ''' <summary>
    ''' Set to 1 by any successful add or delete while the dialog is open. It is not cleared until
    ''' the next ShowForm, so one success followed by failures still returns 0.
    ''' </summary>
    Private Shared okFlag As Integer = 0
#End Region

#Region " 静的メソッド "

    '半初期化 
    Public Shared Function ShowForm(ByVal parent As Form, ByVal storeCode As Integer, ByVal partnerCodeType As Integer, ByVal partnerCode As Double) As Integer

        ' Stays 1 unless okFlag shows that a change succeeded during the dialog.
        Dim ret As Integer = 1

        ' Reset because okFlag is shared and would otherwise carry a success over from an earlier
        ' call.
        okFlag = 0

        SetPreForm.storeCode = storeCode
        SetPreForm.partnerCodeType = partnerCodeType
        SetPreForm.partnerCode = partnerCode

        Dim form As SetPreForm = _instance

        form.Text = "残設定画面"

        ' Placeholder caption. SetListBox replaces it with the partner details only when the
        ' partner lookup succeeds and returns a row; otherwise this text stays.
        form.Label1.Text = "取引先名" + vbCrLf + "コード" + vbCrLf + "締日" + vbCrLf + "残"

        form.SetListBox()

        ' Blocks until the form is closed by F12 or the close label, so okFlag is read only after
        ' every add or delete is done.
        form.ShowDialog(parent)

        form = Nothing

        If okFlag = 1 Then

            ret = 0

        End If

        Return ret

    End Function
#End Region

#Region " 既存メソッドのオーバーロード "
    'Close処理
    Protected Overrides Sub F12Button_Click()

        Me.Close()

    End Sub
#End Region

#Region " イベント処理 "

    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Me.Close()

    End Sub

    Private Sub PeriodDayBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PeriodDayBox.KeyPress
        InputBox_KeyPress(1, e)
    End Sub

    Private Sub DigitTextBox1_PressEnter() Handles DigitTextBox1.PressEnter
        InputBox_KeyPress(2)
    End Sub

    Private Sub DigitTextBox2_PressEnter() Handles DigitTextBox2.PressEnter
        InputBox_KeyPress(3)
    End Sub

    Private Sub DigitTextBox3_PressEnter() Handles DigitTextBox3.PressEnter
        InputBox_KeyPress(4)
    End Sub

    Private Sub AddButton()

        Dim dt As Date = Me.PeriodDayBox.Value.Date

        Dim preTotal As Double = 0
        Dim preIn As Double = 0
        Dim preDiscount As Double = 0

        ' Text that does not parse leaves the amount at 0, because TryParse writes 0 on failure.
        Double.TryParse(DigitTextBox1.Value, preTotal)

        Double.TryParse(DigitTextBox2.Value, preIn)
        Double.TryParse(DigitTextBox3.Value, preDiscount)


        '確認メッセージ 
        Dim result As Integer = _
            MsgBoxForm.ShowBox( _
                Me, "登録確認", "残登録しますか？", _
                "取消", "登録", _
                1, 10 _
            )

        ' Only a result of 2 writes. Any other answer leaves the data and the list unchanged.
        If result = 2 Then

            ' Stays -1 when partnerCodeType is neither 1 nor 2, which leads to the failure
            ' message.
            Dim ret As Integer = -1

            If partnerCodeType = 1 Then

                ret = DB.PutCustomerPreReport(storeCode, partnerCode, dt, preTotal, preIn, preDiscount)

            ElseIf partnerCodeType = 2 Then

                ret = DB.PutSupplierPreReport(storeCode, partnerCode, dt, preTotal, preIn, preDiscount)

            End If

            ' Refreshed before the message whether or not the write succeeded, so the list
            ' reflects what is stored.
            Me.SetListBox()

            If ret = 0 Then

                okFlag = 1

                MsgBoxForm.ShowBox(Me, "登録", "登録完了しました！", "了解", 0, 0)

            Else

                MsgBoxForm.ShowBox(Me, "登録", "登録失敗しました！", "了解", 1, 0)

            End If

        End If

    End Sub

    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter and Escape are both marked handled so the control does not process them further.
        ' Only Enter moves on.
        If e.KeyChar = Chr(Keys.Return) OrElse _
            e.KeyChar = Chr(Keys.Escape) Then

            e.Handled = True

            If e.KeyChar = Chr(Keys.Return) Then
                InputBox_KeyPress(type)
            End If

        End If
    End Sub
    ''' <summary>
    ''' type is the box Enter came from: 1 is the date box and 2 to 4 are the three amount boxes.
    ''' When shiftFlag is False, focus moves to the next box, and from the last box the record is
    ''' added. Otherwise focus moves back one box, and from the date box nothing happens.
    ''' </summary>
    Private Sub InputBox_KeyPress(ByVal type As Integer)

        If type = 1 Then

            If shiftFlag = False Then

                DigitTextBox1.Select()
                DigitTextBox1.Focus()

            End If

        ElseIf type = 2 Then

            If shiftFlag = False Then

                DigitTextBox2.Select()
                DigitTextBox2.Focus()

            Else

                PeriodDayBox.Select()
                PeriodDayBox.Focus()

            End If

        ElseIf type = 3 Then

            If shiftFlag = False Then

                DigitTextBox3.Select()
                DigitTextBox3.Focus()

            Else

                DigitTextBox1.Select()
                DigitTextBox1.Focus()

            End If

        ElseIf type = 4 Then

            If shiftFlag = False Then

                AddButton()

            Else

                DigitTextBox2.Select()
                DigitTextBox2.Focus()

            End If

        End If

    End Sub
#End Region

    Private Sub AddButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButtonLabel.Click
        AddButton()

    End Sub

    Private Sub DeleteButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButtonLabel.Click

        Dim dt As Date = Me.PeriodDayBox.Value.Date

        '確認メッセージ 
        Dim result As Integer = _
            MsgBoxForm.ShowBox( _
                Me, "残削除確認", dt.ToString("yyyy/MM/dd") + "の残を取り消しますか？", _
                "取消", "削除", _
                1, 20 _
            )

        If result = 2 Then

            ' Stays -1 for an unknown partnerCodeType, which shows the failure message.
            Dim ret As Integer = -1

            If partnerCodeType = 1 Then

                ' Removes the record keyed by store, partner and closing day only; no amounts are
                ' needed.
                ret = DB.DeleteCustomerPreReport(storeCode, partnerCode, dt)

            ElseIf partnerCodeType = 2 Then

                ret = DB.DeleteSupplierPreReport(storeCode, partnerCode, dt)

            End If

            ' Refreshed before the result message, as in AddButton.
            Me.SetListBox()

            If ret = 0 Then

                okFlag = 1

                MsgBoxForm.ShowBox(Me, "削除", "削除完了しました！", "了解", 0, 0)

            Else

                MsgBoxForm.ShowBox(Me, "削除", "削除失敗しました！", "了解", 1, 0)

            End If

        End If

    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick

        If ListBox1.SelectedIndex > -1 Then

            Dim str As String = ListBox1.Items(ListBox1.SelectedIndex).ToString()

            ' SetListBox's layout puts the date in characters 0-9 followed by "締[". Each amount
            ' field is read as 11 characters and starts 14 characters after the previous one, at
            ' 12, 26 and 40, so these offsets assume every padded amount is exactly 11 characters
            ' wide.
            Me.PeriodDayBox.Value = CDate(str.Substring(0, 10))

            Me.DigitTextBox1.Value = str.Substring(12, 11)
            Me.DigitTextBox2.Value = str.Substring(26, 11)
            Me.DigitTextBox3.Value = str.Substring(40, 11)

            Me.DigitTextBox1.Focus()
            Me.DigitTextBox1.Select()

        End If

    End Sub

    Private Sub SetListBox()

        Me.ListBox1.Items.Clear()

        Dim rowPartner As DataRow = Nothing
        Dim rowPre() As DataRow = Nothing


        ' The customer lookup is scoped to the store, but the supplier lookup uses only the
        ' partner code. AndAlso ensures only the lookup matching partnerCodeType runs.
        If (partnerCodeType = 1 AndAlso DB.GetCustomerInfo(storeCode, partnerCode, rowPartner) = 0) OrElse _
            (partnerCodeType = 2 AndAlso DB.GetSupplierInfo(partnerCode, rowPartner) = 0) Then

            If Not rowPartner Is Nothing Then

                If partnerCodeType = 1 Then

                    Me.Label1.Text = "得意先名："

                    ' The return code is not checked; only rowPre's contents decide what gets
                    ' listed.
                    DB.GetCustomerPreReport(storeCode, partnerCode, rowPre)


                ElseIf partnerCodeType = 2 Then

                    Me.Label1.Text = "仕入先名："

                    DB.GetSupplierPreReport(storeCode, partnerCode, rowPre)

                End If

                Me.Label1.Text += rowPartner.Item("Name").ToString & vbCrLf & _
                    "コード：" & CStr(partnerCode) & vbCrLf & _
                    "締日：" & rowPartner.Item("PayDay1").ToString & vbCrLf & _
                    "残"

                If Not rowPre Is Nothing AndAlso rowPre.Length > 0 Then

                    Dim dt As Date
                    Dim preTotal As Double
                    Dim preIn As Double
                    Dim preDiscount As Double


                    For i As Integer = 0 To rowPre.Length - 1

                        ' Rows without a closing day are skipped because the date leads every
                        ' line. A missing amount is shown as 0.
                        If Not rowPre(i).Item("FixedDay") Is System.DBNull.Value Then

                            dt = CDate(rowPre(i).Item("FixedDay"))

                            If Not rowPre(i).Item("PreTotal") Is System.DBNull.Value Then

                                Double.TryParse(rowPre(i).Item("PreTotal").ToString(), preTotal)

                            Else

                                preTotal = 0

                            End If

                            If Not rowPre(i).Item("PreIn") Is System.DBNull.Value Then

                                Double.TryParse(rowPre(i).Item("PreIn").ToString(), preIn)

                            Else

                                preIn = 0

                            End If

                            If Not rowPre(i).Item("PreDiscount") Is System.DBNull.Value Then

                                Double.TryParse(rowPre(i).Item("PreDiscount").ToString(), preDiscount)

                            Else

                                preDiscount = 0

                            End If

                            ' Builds the fixed-width line that ListBox1_DoubleClick parses back by
                            ' character position, so changing this format means changing those
                            ' offsets. For example, 1234567 formats as "1,234,567", 9 characters,
                            ' and is padded to 11.
                            Me.ListBox1.Items.Add(dt.ToString("yyyy/MM/dd締") + "[" + MyString.PadLeft(preTotal.ToString("#,0"), 11) + "残][" + MyString.PadLeft(preIn.ToString("#,0"), 11) + "入][" + MyString.PadLeft(preDiscount.ToString("#,0"), 11) + "引]")

                        End If

                    Next

                End If

            End If

        End If


    End Sub

End Class
