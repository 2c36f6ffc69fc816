Imports System.Reflection
Imports System.Text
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
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(root, "003_RegistersSetting"))
            root = Path.GetDirectoryName(root)
        Loop
        Dim bin As String = Path.Combine(run, "bin")
        Directory.CreateDirectory(bin)
        Dim schema As String = Path.Combine(root, "003_RegistersSetting", "schema")
        For Each script As String In Directory.GetFiles(schema, "*.mdb.sql", SearchOption.AllDirectories)
            Dim db As String = Path.Combine(run, script.Substring(schema.Length + 1).Replace(".sql", ""))
            Directory.CreateDirectory(Path.GetDirectoryName(db))
            Dim p = Process.Start(New ProcessStartInfo("sqlite3", db) With {.UseShellExecute = False, .RedirectStandardInput = True})
            Dim bytes = Encoding.UTF8.GetBytes(File.ReadAllText(script))
            p.StandardInput.BaseStream.Write(bytes, 0, bytes.Length)
            p.StandardInput.Close()
            p.WaitForExit()
        Next
        Environment.CurrentDirectory = bin
        DB.appPath = bin & "\"
        Assert.Equal(0, Config.GetConfig(DB.appPath, "..\data\config.dat", "KEY_PLACEHOLDER"))
        Config.SetStoreNameNoTerminalNameNo("店", "1", "レジ", "1")
        Assert.Equal(0, DB.reopenDB())
        AddHandler timer.Tick, AddressOf Answer
        timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        Environment.CurrentDirectory = workingFolder
        DB.appPath = ""
        Directory.Delete(run, True)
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
