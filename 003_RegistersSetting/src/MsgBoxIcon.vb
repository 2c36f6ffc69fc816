''' <summary>
''' The picType argument of MsgBoxForm.ShowBox: 0 no picture, 1 the information picture.
''' </summary>
Public Enum MsgBoxIcon
    None = 0
    Information = 1
End Enum

''' <summary>
''' Passed as the sec argument of MsgBoxForm.ShowBox: 0 keeps the box open, focus on the first button.
''' </summary>
Public Enum MsgBoxDefaultButton
    Button1 = 0
End Enum

''' <summary>
''' What MsgBoxForm.ShowBox returns: the number of the button pressed. Ok and Yes are the first
''' button, Cancel and No the second.
''' </summary>
Public Enum MsgBoxResult
    Ok = 1
    Cancel = 2
    Yes = 1
    No = 2
End Enum
