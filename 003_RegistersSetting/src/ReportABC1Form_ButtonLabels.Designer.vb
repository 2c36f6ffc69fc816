Partial Class ReportABC1Form
    Inherits BaseFButtonForm1

    Private WithEvents CloseButtonLabel As ButtonLabel
    Private WithEvents ButtonLabel2 As ButtonLabel
    Private WithEvents ButtonLabel1 As ButtonLabel
    Private WithEvents ButtonLabel4 As ButtonLabel
    Private WithEvents ButtonLabel3 As ButtonLabel
    Private WithEvents ButtonLabel5 As ButtonLabel
    Private WithEvents ButtonLabel12 As ButtonLabel
    Private WithEvents ButtonLabel13 As ButtonLabel
    Private WithEvents ButtonLabel14 As ButtonLabel
    Private WithEvents ButtonLabel6 As ButtonLabel
    Private WithEvents ButtonLabel7 As ButtonLabel
    Private WithEvents ButtonLabel9 As ButtonLabel
    Private WithEvents ButtonLabel10 As ButtonLabel
    Private WithEvents ButtonLabel11 As ButtonLabel
    Private WithEvents ButtonLabel8 As ButtonLabel
    Private WithEvents ButtonLabel15 As ButtonLabel
End Class
