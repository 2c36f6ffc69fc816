' Shows a modal list of point-history entries for one member, limited to a date range that
' defaults to the whole of today. ShowForm stores the member code in a shared field, resets the
' default form instance and runs SearchPointLog before showing the dialog. SearchPointLog reads
' the log rows and, for each row, looks up the member name, the current point balance and a store
' name. It then adds one pipe-separated line per row to the list. F1 (button or label) runs the
' search again with the chosen dates, and F12 or Escape closes the form.
Imports Utility

Public Class MemberPointLogForm

   ''' <summary>
   ''' SearchPointLog is Shared and works on My.Forms.MemberPointLogForm, so the member to search
   ''' for is passed through this shared field, which ShowForm sets before the first search.
   ''' </summary>
   Private Shared memberCode As Double = 0
   Public Shared Function ShowForm( _
    ByVal owner As Form, _
    ByVal memberCode As Double) As Integer

      Dim functionReturnValue As Integer = 1

      MemberPointLogForm.memberCode = memberCode
      With My.Forms.MemberPointLogForm
         .ListBox1.Items.Clear()
         .ListBox1.SelectionMode = SelectionMode.One
         .DateTimePickerC3.Value = Today.Date
         ' The end of the range is one minute before tomorrow's midnight, which is 23:59 today.
         .DateTimePickerC4.Value = Today.Date.AddDays(1).AddMinutes(-1)
         .Label2.Text = ""

         'データ検索・表示
         SearchPointLog()

         .ListBox1.Select()
         .ListBox1.Focus()
         .ShowDialog(owner)
      End With
      ' The method gives 0 once the modal dialog has closed, so the starting value of 1 is
      ' overwritten on this path.
      functionReturnValue = 0
      Return functionReturnValue
   End Function

   Protected Overrides Sub F12Button_Click()
      Me.Close()
   End Sub

   Protected Overrides Sub EscapeKeyPress()
      Me.Close()
   End Sub

   Protected Overrides Sub F1Button_Click()
      'データ検索・表示
      SearchPointLog()
   End Sub

   Private Sub F1Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F1ButtonLabel.Click
      'F1ボタンラベル押下
      'データ検索・表示
      SearchPointLog()
   End Sub

   Private Shared Sub SearchPointLog()
      With My.Forms.MemberPointLogForm
         'ListBoxをクリア
         .ListBox1.Items.Clear()
         .Label2.Text = ""
         ' Repainting here shows the emptied list and label before the database query runs.
         .Refresh()

         'ListBoxを非表示にする
         .ListBox1.Visible = False
         .Label2.Visible = False

         'データ検索
         Dim dr() As DataRow = Nothing
         ' A nonzero result from the log query skips the loop and sets the label to the failure
         ' text.
         If DB.GetMemberAccessLog(MemberPointLogForm.memberCode, .DateTimePickerC3.Value, .DateTimePickerC4.Value, dr) = 0 Then
            ' No matching rows leaves dr Nothing, which is zero records.
            If dr Is Nothing Then dr = New DataRow() {}

            '変数の初期化
            Dim memberCurr As Double = 0
            Dim drMember As DataRow = Nothing
            Dim memberName As String = ""
            Dim accessDateTime As DateTime = CType(Nothing, DateTime)
            Dim point As Double = 0
            Dim moveFlag As Integer = 0
            Dim moveFlagStr As String = ""
            Dim memberPoint As Double = 0
            Dim nConnectCode As Integer = 0
            Dim storecode As String = ""

            'データをListBoxに追加
            For i As Integer = 0 To dr.Length - 1
               'MemberCode
               If dr(i).Item("MemberCode") IsNot System.DBNull.Value Then
                  ' If TryParse fails, memberCurr becomes 0, so the row is later left out of the
                  ' list.
                  Double.TryParse(dr(i).Item("MemberCode").ToString, memberCurr)
               Else
                  memberCurr = 0
               End If

               If DB.GetMemberInfoByMemberCode(memberCurr, drMember) = 0 _
                AndAlso drMember IsNot Nothing Then
                  If drMember.Item("MemberName") IsNot System.DBNull.Value Then
                     memberName = drMember.Item("MemberName").ToString
                  Else
                     memberName = ""
                  End If
               Else
                  memberName = ""
               End If

               'AccessDateTime
               If dr(i).Item("AccessDateTime") IsNot System.DBNull.Value Then
                  ' A missing time leaves accessDateTime as Nothing, which is DateTime.MinValue,
                  ' and that value is still formatted into the line.
                  accessDateTime = CDate(dr(i).Item("AccessDateTime").ToString)
               Else
                  accessDateTime = Nothing
               End If

               'EditPoint
               If dr(i).Item("EditPoint") IsNot System.DBNull.Value Then
                  Double.TryParse(dr(i).Item("EditPoint").ToString, point)
               Else
                  point = 0
               End If

               'MoveFlag
               If dr(i).Item("MoveFlag") IsNot System.DBNull.Value Then
                  Integer.TryParse(dr(i).Item("MoveFlag").ToString, moveFlag)
               Else
                  ' -1 matches no case below, so the movement text is blank.
                  moveFlag = -1
               End If

               'MoveFlag
               Select Case moveFlag
                  Case 0
                     moveFlagStr = "買物加算"
                  Case 1
                     moveFlagStr = "ポイント移行"
                  Case 2
                     moveFlagStr = "ポイント値引使用"
                  Case 3
                     moveFlagStr = "金券発行"
                  Case 4
                     moveFlagStr = "ポイント加算"
                  Case 5
                     moveFlagStr = "ポイント減算"
                  Case Else
                     moveFlagStr = ""
               End Select

               ' The balance shown is the member's current total, not the balance at the time of
               ' this entry.
               DB.GetMemberPoint(memberCurr, memberPoint)

               ' The store lookup runs only when ConnectCode is present and parses as an Integer.
               ' Otherwise the store column is empty.
               If dr(i).Item("ConnectCode") IsNot System.DBNull.Value AndAlso Integer.TryParse(dr(i).Item("ConnectCode").ToString, nConnectCode) Then

                  Dim dr1 As DataRow = Nothing
                  If DB.GetStoreNameFromPointConnect(nConnectCode, dr1) = 0 AndAlso dr1 IsNot Nothing Then
                     If dr1.Item("StoreName") IsNot System.DBNull.Value Then
                        storecode = dr1.Item("StoreName").ToString

                     Else
                        storecode = ""
                     End If
                  Else
                     storecode = ""
                  End If
               Else
                  storecode = ""
               End If


               ' Rows whose member code is missing, unparsable or 0 are not listed.
               If memberCurr <> 0 Then

                  ' EditPoint is formatted with "0", so 25.6 shows as 26. The balance uses the
                  ' "現0pt" format, so 1500 shows as 現1500pt.
                  .ListBox1.Items.Add(memberCurr.ToString("0").PadLeft(13) & "|" & MyString.PadRight(memberName.ToString, 20) & "|" & accessDateTime.ToString("yy/MM/dd(ddd) HH:mm") & "|" & MyString.PadLeft(point.ToString("0"), 8) _
                   & "|" & MyString.PadRight(moveFlagStr, 16) & "|" & MyString.PadLeft(memberPoint.ToString("現0pt"), 10) & "|" & storecode)
               End If
            Next

            ' The count covers every row the query returned, including rows skipped because their
            ' member code is 0.
            .Label2.Text = dr.Length.ToString("0") & "件"

         Else
            .Label2.Text = "検索失敗"
         End If

         'ListBoxを表示する
         .ListBox1.Visible = True
         .Label2.Visible = True
         .Refresh()

      End With
   End Sub

End Class
