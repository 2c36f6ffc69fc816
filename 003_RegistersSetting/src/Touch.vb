''' <summary>
''' Keeps per-instance tab and page counters starting at 1, plus class-wide data rows and label
''' arrays of 48 and 10 slots.
''' </summary>
Public Class Touch

    Private pageTab As Integer = 1
    Private page As Integer = 1
    Private Shared touchPanelDR() As DataRow = Nothing
    Private Shared touchDR As DataRow = Nothing
    Private Shared buttonLabel(47) As ButtonLabel
    Private Shared pageLabel(9) As ButtonLabel

End Class
