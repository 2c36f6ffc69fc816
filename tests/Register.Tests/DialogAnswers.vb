Imports System.Windows.Forms

''' <summary>
''' Answers the program's dialogs on a timer, as the clerk would: each message box with its first
''' button, or with its second where the message starts with one of SecondButton, a print preview
''' by printing it, and any other modal dialog with the next queued step. Every message shown is
''' kept in Prompts.
''' </summary>
Friend Class DialogAnswers
    Implements IDisposable

    Friend ReadOnly Prompts As New List(Of String)
    Friend ReadOnly SecondButton As New List(Of String)
    Friend ReadOnly Steps As New Queue(Of Action(Of Form))
    Private ReadOnly timer As New Timer With {.Interval = 50}

    Friend Sub New()
        AddHandler timer.Tick, AddressOf Answer
        timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not f.Visible Then Continue For
            If TypeOf f Is IMEComp.MsgBoxForm Then
                Dim message As String = DirectCast(f, IMEComp.MsgBoxForm).Message
                Prompts.Add(message)
                Dim second As Boolean = SecondButton.Any(Function(m) message.StartsWith(m))
                DirectCast(f.Controls.Find(If(second, "Button2", "Button1"), True)(0), Button).PerformClick()
            ElseIf TypeOf f Is PrintPreviewDialog Then
                ' Printed, as its print button does; Mono's preview leaves its own controller on
                ' the document, so the printer's goes back first.
                Dim document = DirectCast(f, PrintPreviewDialog).Document
                document.PrintController = New Drawing.Printing.StandardPrintController()
                document.Print()
                f.Close()
            ElseIf f.Modal AndAlso Steps.Count > 0 Then
                Steps.Dequeue()(f)
            End If
        Next
    End Sub
End Class
