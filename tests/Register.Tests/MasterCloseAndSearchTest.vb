Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The goods search of the masters and the register (SearchGoodsForm) on a new install, searched by
''' a name typed in, as the clerk's Enter in the capacity box runs it.
''' </summary>
Public Class MasterCloseAndSearchTest
    Implements IDisposable

    Private ReadOnly workingFolder As String = Environment.CurrentDirectory
    Private ReadOnly run As String = Path.Combine(Path.GetTempPath(), "run" & Guid.NewGuid().ToString("N"))
    Private ReadOnly timer As New Windows.Forms.Timer With {.Interval = 50}
    Private ReadOnly steps As New Queue(Of Action(Of Form))

    Public Sub New()
        NewInstall.Open(run)
        AddBeerSection()
        Dim clash As Double
        Assert.Equal(0, DB.AddGoodsInfo(1001, "wine b", "", 1000, 0, 0, 0, 0, 0, 4901234567894.0, 0, 0, 3, 1, 2, 0, 0, 0, 0, 0, 0, 0, 0, 0, 1, 0, 0, "", "", 0, 0, 0, clash))
        Assert.Equal(0, DB.AddGoodsInfo(1002, "beer a", "", 200, 0, 0, 0, 0, 0, 4901234567900.0, 0, 0, 3, 1, 2, 0, 0, 0, 0, 0, 0, 0, 0, 0, 1, 0, 0, "", "", 0, 0, 0, clash))
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.Visible AndAlso TypeOf f Is SearchGoodsForm AndAlso steps.Count > 0 Then steps.Dequeue()(f)
                                   Next
                               End Sub
        timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Stop()
        Leave(run, workingFolder)
    End Sub

    <Fact>
    Public Sub GoodsOfATwoWordNameAreFoundByThatName()
        Dim found As New List(Of String)
        steps.Enqueue(Sub(f)
                          f.Controls.Find("GoodsNameBox", True)(0).Text = "wine b"
                          f.GetType().GetMethod("CapacityBox_PressEnter", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
                          found.AddRange(DirectCast(f.Controls.Find("ListBox1", True)(0), ListBox).Items.Cast(Of Object).Select(Function(item) item.ToString()))
                          f.Close()
                      End Sub)
        Dim goodsCode As Double
        SearchGoodsForm.ShowForm(Nothing, goodsCode)
        Assert.Contains("wine b", found.Single())
    End Sub

End Class
