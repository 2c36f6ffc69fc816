''' <summary>
''' Presents a list of sections loaded by DB.GetSectionInfo and returns the chosen section code.
''' ShowForm fills ListBox1 from the shared sectionDR rows and keeps a parallel listIndex array of
''' parsed codes for numeric type-ahead. It then preselects the row matching the caller's code.
''' SelectedIndexChanged copies the selected row's code into the shared sectionCode. ShowForm writes
''' that value to its ByRef argument only when Enter or a double-click set okFlag, returning 0;
''' otherwise it returns 1 and leaves the argument unchanged.
''' </summary>
Public Class SelectSectionForm

#Region "Singleton"
    Private Shared _instance As New SelectSectionForm
    Private Shared okFlag As Integer = 0
    Private Shared sectionDR As DataRow() = Nothing
#End Region

    ''' <summary>
    ''' Holds the code of the currently selected row; it is overwritten on every selection change
    ''' and copied to the caller only on confirmation.
    ''' </summary>
    Private Shared sectionCode As Double
    ''' <summary>
    ''' Parallel to the ListBox1 items: entry n holds the numeric code of row n, used to find a
    ''' typed code.
    ''' </summary>
    Private Shared listIndex As Double() = Nothing
    Private listKey As String = Nothing
    ''' <summary>
    ''' Times the gap between digit keys so that quickly typed digits build one multi-digit code.
    ''' </summary>
    Private sw As System.Diagnostics.Stopwatch = Stopwatch.StartNew

    Public Shared Function ShowForm(ByVal parent As Form, ByRef sectionCode As Double) As Integer
        Dim ret As Integer = 1
        Dim count As Integer

        okFlag = 0
        ' The parameter shadows the shared field, so the class name is needed to reach the field.
        SelectSectionForm.sectionCode = sectionCode

        With _instance
            .Text = "部門選択画面"
            .ListBox1.Items.Clear()
            .ListBox1.Enabled = True

            listIndex = Nothing
            ' Rows are listed only when the call returns 0 and yields at least one row; otherwise
            ' the list stays empty.
            If DB.GetSectionInfo(sectionDR) = 0 Then
                If Not sectionDR Is Nothing AndAlso sectionDR.Length > 0 Then
                    ReDim listIndex(sectionDR.Length - 1)
                    For count = 0 To sectionDR.Length - 1
                        .ListBox1.Items.Add(sectionDR(count)("SectionCode").ToString.PadLeft(10) & " | " & _
                            MyString.PadRight(sectionDR(count)("SectionName").ToString, 20))
                        Double.TryParse(sectionDR(count)("SectionCode").ToString, listIndex(count))
                    Next
                    .ListBox1.Select()
                    If .ListBox1.Items.Count > 0 Then
                        ' This fires SelectedIndexChanged, so the shared code becomes the first
                        ' row's code; if the caller's code is not found below, confirming returns
                        ' that first row.
                        .ListBox1.SelectedIndex = 0
                    End If
                End If
            End If

            ' Here sectionCode is the parameter, so a code of 0 or less keeps the first row
            ' selected.
            If sectionCode > 0 AndAlso Not sectionDR Is Nothing AndAlso sectionDR.Length > 0 Then
                For count = 0 To sectionDR.Length - 1
                    If CInt(sectionDR(count)("SectionCode")) = sectionCode Then
                        .ListBox1.SelectedIndex = count
                        ' Scrolling the match to the top keeps it visible when it lies below the
                        ' visible area.
                        .ListBox1.TopIndex = count
                        Exit For
                    End If
                Next
            End If

            .ShowDialog(parent)
        End With

        If okFlag = 1 Then
            ret = 0
            sectionCode = SelectSectionForm.sectionCode
        End If

        Return ret
    End Function


    Public Sub New()

        '     この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '         InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex >= 0 Then
            sectionCode = CInt(sectionDR(ListBox1.SelectedIndex)("SectionCode"))
        End If
    End Sub

    Private Sub ListBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
        If e.KeyChar = ChrW(Keys.Return) OrElse e.KeyChar = ChrW(Keys.Escape) Then
            If e.KeyChar = ChrW(Keys.Return) Then
                okFlag = 1
                Me.Close()
            Else
                Me.Close()
            End If
        ElseIf e.KeyChar >= Chr(Keys.D0) AndAlso e.KeyChar <= Chr(Keys.D9) Then
            ' Digits typed less than 2000 ms apart accumulate: for example, "1" then "2" becomes
            ' "12" and selects the first row whose code is 12, whereas a pause restarts the key
            ' with the new digit.
            If sw.ElapsedMilliseconds < 2000 Then
                listKey &= e.KeyChar
            Else
                listKey = e.KeyChar
            End If
            Dim idx As Integer = -1
            ' A key that parses to 0, such as "0", or a list with no codes clears the buffer
            ' instead of searching.
            If Integer.TryParse(listKey, idx) AndAlso idx > 0 AndAlso Not listIndex Is Nothing AndAlso listIndex.Length > 0 Then
                For count As Integer = 0 To listIndex.Length - 1
                    If listIndex(count) = idx Then
                        ListBox1.SelectedIndex = count
                        Exit For
                    End If
                Next
            Else
                listKey = ""
            End If
            ' Restarts the timer so that the next digit is measured from this keystroke.
            sw.Reset()
            sw.Start()
        Else
            listKey = ""
        End If

    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        okFlag = 1
        Me.Close()
    End Sub

    Private Sub ListBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Enter
        ' Reset leaves the stopwatch stopped at zero, so the first digit after focus changes
        ' counts as a fast key and appends to the just-cleared buffer.
        sw.Reset()
        listKey = ""
    End Sub

    Private Sub ListBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Leave
        sw.Reset()
        listKey = ""
    End Sub
End Class
