''' <summary>
''' Declares StockForm, whose public method a has an empty body.
''' </summary>
Public Class StockForm

    Public Sub a()

    End Sub

    
End Class
