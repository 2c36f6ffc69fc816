Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Master jobs of a new install (store and terminal 1), through their own dialogs: a timer answers
''' each message box with its second button ("登録") where it has one and runs the queued step on any other dialog.
''' </summary>
Public Class MasterReportJobsTest
    Implements IDisposable

    Private ReadOnly workingFolder As String = Environment.CurrentDirectory
    Private ReadOnly run As String = Path.Combine(Path.GetTempPath(), "run" & Guid.NewGuid().ToString("N"))
    Private ReadOnly timer As New Windows.Forms.Timer With {.Interval = 50}
    Private ReadOnly steps As New Queue(Of Action(Of Form))

    Public Sub New()
        NewInstall.Open(run)
        AddHandler timer.Tick, AddressOf Answer
        timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        Leave(run, workingFolder)
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not f.Visible Then Continue For
            If TypeOf f Is IMEComp.MsgBoxForm Then
                Dim second = f.Controls.Find("Button2", True)(0)
                DirectCast(If(second.Visible, second, f.Controls.Find("Button1", True)(0)), Button).PerformClick()
            ElseIf f.Modal AndAlso steps.Count > 0 Then
                steps.Dequeue()(f)
            End If
        Next
    End Sub

    <Fact>
    Public Sub SupplierOpeningBalanceIsSavedAndItsDialogHandsTheMasterBack()
        Dim master As New Form()
        master.Show()
        steps.Enqueue(Sub(f)
                          CallByName(f.Controls.Find("DigitTextBox1", True)(0), "Value", CallType.Let, "50000")
                          ' Run outside the timer's tick, so the timer answers the confirmation.
                          f.BeginInvoke(Sub()
                                            f.GetType().GetMethod("AddButton", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
                                            f.Close()
                                        End Sub)
                      End Sub)
        SetPreForm.ShowForm(master, 1, 2, 7)

        Dim pre As Data.DataRow() = Nothing
        Assert.Equal(0, DB.GetSupplierPreReport(1, 7, pre))
        Assert.Equal(50000.0, pre.Single()("PreTotal"))
        Assert.True(master.Enabled)
        master.Close()
    End Sub

End Class
