Partial Public NotInheritable Class TouchForm
    Inherits BaseSmallForm2

#Region "Windows 窗体设计器生成的代码 "
    Friend WithEvents ButtonLabelRad3 As ButtonLabel
    Friend WithEvents ButtonLabelRad4 As ButtonLabel
    Friend WithEvents ButtonLabelRad5 As ButtonLabel
    Friend WithEvents ButtonLabelRad6 As ButtonLabel
    Friend WithEvents ButtonLabelRad7 As ButtonLabel
    Friend WithEvents ButtonLabelRad8 As ButtonLabel
    Friend WithEvents ButtonLabelRad9 As ButtonLabel
    Friend WithEvents ButtonLabelRad10 As ButtonLabel
    Friend WithEvents ButtonLabelBtn7 As ButtonLabel
    Friend WithEvents ButtonLabelBtn6 As ButtonLabel
    Friend WithEvents ButtonLabelBtn5 As ButtonLabel
    Friend WithEvents ButtonLabelBtn4 As ButtonLabel
    Friend WithEvents ButtonLabelBtn3 As ButtonLabel
    Friend WithEvents ButtonLabelBtn2 As ButtonLabel
    Friend WithEvents ButtonLabelBtn1 As ButtonLabel
    Friend WithEvents ButtonLabelBtn8 As ButtonLabel
    Friend WithEvents ButtonLabel11 As ButtonLabel
    Friend WithEvents ButtonLabel21 As ButtonLabel
    Friend WithEvents ButtonLabel27 As ButtonLabel
    Friend WithEvents ButtonLabel26 As ButtonLabel
    Friend WithEvents ButtonLabel25 As ButtonLabel
    Friend WithEvents ButtonLabel24 As ButtonLabel
    Friend WithEvents ButtonLabel23 As ButtonLabel
    Friend WithEvents ButtonLabel22 As ButtonLabel
    Friend WithEvents ButtonLabel28 As ButtonLabel
    Friend WithEvents ButtonLabel31 As ButtonLabel
    Friend WithEvents ButtonLabel37 As ButtonLabel
    Friend WithEvents ButtonLabel36 As ButtonLabel
    Friend WithEvents ButtonLabel35 As ButtonLabel
    Friend WithEvents ButtonLabel34 As ButtonLabel
    Friend WithEvents ButtonLabel33 As ButtonLabel
    Friend WithEvents ButtonLabel32 As ButtonLabel
    Friend WithEvents ButtonLabel38 As ButtonLabel
    Friend WithEvents ButtonLabel41 As ButtonLabel
    Friend WithEvents ButtonLabel47 As ButtonLabel
    Friend WithEvents ButtonLabel46 As ButtonLabel
    Friend WithEvents ButtonLabel45 As ButtonLabel
    Friend WithEvents ButtonLabel44 As ButtonLabel
    Friend WithEvents ButtonLabel43 As ButtonLabel
    Friend WithEvents ButtonLabel42 As ButtonLabel
    Friend WithEvents ButtonLabel48 As ButtonLabel
    Friend WithEvents ButtonLabel51 As ButtonLabel
    Friend WithEvents ButtonLabel57 As ButtonLabel
    Friend WithEvents ButtonLabel56 As ButtonLabel
    Friend WithEvents ButtonLabel55 As ButtonLabel
    Friend WithEvents ButtonLabel54 As ButtonLabel
    Friend WithEvents ButtonLabel53 As ButtonLabel
    Friend WithEvents ButtonLabel52 As ButtonLabel
#End Region
End Class
