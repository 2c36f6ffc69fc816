''' <summary>
''' Lets the user pick one of the installed printers and writes the choice back to the caller.
''' ShowForm refills the combo box from PrinterSettings.InstalledPrinters on each call. If the
''' incoming name exactly matches an installed printer, it is preselected. After the modal dialog
''' closes, the combo text is copied into the ByRef printerName only when okFlag was set by F1, the
''' OK label or Enter. The return value is 0 on confirmation and 1 otherwise. On a cancelled dialog,
''' printerName keeps its incoming value.
''' </summary>
Public Class SelectPrinterForm

#Region "Singleton"
    Private Shared _instance As New SelectPrinterForm

    Private Shared okFlag As Integer = 0

    Public Shared Function ShowForm(ByVal parent As Form, ByRef printerName As String) As Integer
        Dim ret As Integer = 1

        okFlag = 0

        With _instance
            Dim str As String
            Dim ret2 As String
            .ComboBox1.Items.Clear()
            For Each str In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                .ComboBox1.Items.Add(str)
                ' A Nothing or empty name skips matching, so no printer is preselected.
                If Not printerName Is Nothing AndAlso printerName.Length > 0 Then
                    If printerName = str Then
                        .ComboBox1.Text = printerName
                    End If
                End If
            Next
            ' Focusing the combo box lets Enter and Escape reach ComboBox1_KeyPress straight away.
            .ActiveControl = .ComboBox1
            .ShowDialog(parent)
            If okFlag = 1 Then
                ret2 = _instance.ComboBox1.Text
                ' An empty selection is returned as "" instead of Nothing, so callers on the
                ' confirmed path always receive a string.
                If Not ret2 Is Nothing AndAlso ret2.Length > 0 Then
                    printerName = ret2
                Else
                    printerName = ""
                End If
                ret = 0
            End If
        End With

        Return ret
    End Function

#End Region

    Protected Overrides Sub F1Button_Click()
        OKButton()
    End Sub

    Protected Overrides Sub F12Button_Click()
        Me.Close()
    End Sub

    Private Sub OKButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButtonLabel.Click
        OKButton()
    End Sub

    Private Sub CloseButtonLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButtonLabel.Click
        Me.Close()
    End Sub

    Private Sub OKButton()
        okFlag = 1
        Me.Close()
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        InputBox_KeyPress(1, e)
    End Sub


    Private Sub InputBox_KeyPress(ByVal type As Integer, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Enter goes through the type-specific handler, which may confirm, while Escape closes
        ' without setting okFlag, so ShowForm returns 1.
        If e.KeyChar = ChrW(Keys.Return) OrElse e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
            If e.KeyChar = ChrW(Keys.Return) Then

                InputBox_KeyPress(type)
            Else
                Close()
            End If
        End If
    End Sub
    Private Sub InputBox_KeyPress(ByVal type As Integer)


        If type = 1 Then

            ' Enter confirms only when shiftFlag is False; otherwise the key is consumed with no
            ' effect.
            If shiftFlag = False Then
                OKButton()
            End If
        End If
    End Sub

End Class
