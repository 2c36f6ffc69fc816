Imports System.Windows.Forms

''' <summary>The goods search of the masters and the register (SearchGoodsForm), in MasterReportJobsTest's install and answers.</summary>
Partial Public Class MasterReportJobsTest

    <Fact>
    Public Sub GoodsOfATwoWordNameAreFoundByThatName()
        AddBeerSection()
        Dim clash As Double
        Assert.Equal(0, DB.AddGoodsInfo(1001, "wine b", "", 1000, 0, 0, 0, 0, 0, 4901234567894.0, 0, 0, 3, 1, 2, 0, 0, 0, 0, 0, 0, 0, 0, 0, 1, 0, 0, "", "", 0, 0, 0, clash))
        Assert.Equal(0, DB.AddGoodsInfo(1002, "beer a", "", 200, 0, 0, 0, 0, 0, 4901234567900.0, 0, 0, 3, 1, 2, 0, 0, 0, 0, 0, 0, 0, 0, 0, 1, 0, 0, "", "", 0, 0, 0, clash))
        Dim found As New List(Of String)
        ' The name typed in, then Enter in the capacity box runs the search.
        answers.Steps.Enqueue(Sub(f)
                                  f.Controls.Find("GoodsNameBox", True)(0).Text = "wine b"
                                  Invoke(f, "CapacityBox_PressEnter")
                                  found.AddRange(DirectCast(f.Controls.Find("ListBox1", True)(0), ListBox).Items.Cast(Of Object).Select(Function(item) item.ToString()))
                                  f.Close()
                              End Sub)
        Dim goodsCode As Double
        SearchGoodsForm.ShowForm(Nothing, goodsCode)
        Assert.Contains("wine b", found.Single())
    End Sub

End Class
