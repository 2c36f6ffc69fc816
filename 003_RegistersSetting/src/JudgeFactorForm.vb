''' <summary>
''' The operators that SetOperationForm hands back for a bulk price change: 1 add, 2 subtract,
''' 3 multiply, 4 divide, the same numbers CampaignMasterForm.ChangeVal tests.
''' </summary>
Public Class JudgeFactorForm

    Public Const FACTOR_ADD As Integer = 1
    Public Const FACTOR_SUBTRACT As Integer = 2
    Public Const FACTOR_MULTIPLICATION As Integer = 3
    Public Const FACTOR_DIVIDE As Integer = 4

End Class
