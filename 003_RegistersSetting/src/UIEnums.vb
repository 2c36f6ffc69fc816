''' <summary>
''' Values the touch screens hand to ButtonLabel.ButtonBackColor and ButtonLabel.ButtonBorderStyle.
''' A stored Color of DEFAULT_COLOR (0) leaves the button in its own colour.
''' </summary>
Public Class UIEnums

    Public Enum EnumButtonBackColor
        DEFAULT_COLOR = 0
    End Enum

    ''' <summary>
    ''' ButtonBorderStyle 0 is the raised key; any other value draws it pushed.
    ''' </summary>
    Public Enum EnumButtonBorderStyle
        Normal = 0
        Pushed = 1
    End Enum

End Class
