' Gives outside code public entry points to the form's own helpers for the close notice, initial
' state, status bar, digit filtering, closing, title text and color, and the twelve function-key
' captions, each wrapper passing its arguments through unchanged. It also adds two setters for the
' goods table that move the write onto the table's UI thread when called from elsewhere.
Partial Public Class RegisterForm2

    Inherits BaseFButtonForm1
    Private Shared ReadOnly syncObject As New Object()
    Private Shared touchPanelDR As DataRow() = Nothing
    Private Shared touchDR As DataRow = Nothing
    ''' <summary>
    ''' VB sizes arrays by upper bound, so this holds 24 entries, indexes 0 to 23, shared by every
    ''' instance of the form.
    ''' </summary>
    Private Shared buttonLabel(23) As ButtonLabel
    ''' <summary>
    ''' Likewise this holds 10 entries, indexes 0 to 9.
    ''' </summary>
    Private Shared pageLabel(9) As ButtonLabel

#Region " Windows フォーム デザイナで生成されたコード "

    Private WithEvents MemberLabel2 As System.Windows.Forms.Label

#End Region

    ''' <summary>
    ''' The default of True means a call with no argument passes True through.
    ''' </summary>
    Public Sub DoPutCloseNotify(Optional ByVal closeNotify As Boolean = True)
        PutCloseNotify(closeNotify)
    End Sub

    Public Sub DoSetInitial(Optional ByVal buttonEnabled As Boolean = True)
        SetInitial(buttonEnabled)
    End Sub

    Public Sub DoWriteStatusBar(ByVal text As String, ByVal textColor As Color, ByVal index As Integer)
        WriteStatusBar(text, textColor, index)
    End Sub

    Public Function DoGetOnlyDigit(ByVal text As String) As String
        Return GetOnlyDigit(text)
    End Function

    Public Sub DoCloseForm()
        CloseForm()
    End Sub

    Public Sub DoPutTitleLabel(ByVal titleName As String)
        PutTitleLabel(titleName)
    End Sub

    Public Sub DoPutTitleColor(ByVal titleColor As Color)
        PutTitleColor(titleColor)
    End Sub

    Public Sub DoPutF1Text(ByVal text As String)
        PutF1Text(text)
    End Sub

    Public Sub DoPutF2Text(ByVal text As String)
        PutF2Text(text)
    End Sub

    Public Sub DoPutF3Text(ByVal text As String)
        PutF3Text(text)
    End Sub

    Public Sub DoPutF4Text(ByVal text As String)
        PutF4Text(text)
    End Sub

    Public Sub DoPutF5Text(ByVal text As String)
        PutF5Text(text)
    End Sub

    Public Sub DoPutF6Text(ByVal text As String)
        PutF6Text(text)
    End Sub

    Public Sub DoPutF7Text(ByVal text As String)
        PutF7Text(text)
    End Sub

    Public Sub DoPutF8Text(ByVal text As String)
        PutF8Text(text)
    End Sub

    Public Sub DoPutF9Text(ByVal text As String)
        PutF9Text(text)
    End Sub

    Public Sub DoPutF10Text(ByVal text As String)
        PutF10Text(text)
    End Sub

    Public Sub DoPutF11Text(ByVal text As String)
        PutF11Text(text)
    End Sub

    Public Sub DoPutF12Text(ByVal text As String)
        PutF12Text(text)
    End Sub

    Public Sub PutTableRowColor(ByVal c As Color)
        ' On a thread that does not own the table, Invoke runs this same method again on the
        ' owning thread, passing c in the object array, and waits until it returns; that second
        ' call then takes the Else branch.
        If RegisterGoodsTable1.InvokeRequired Then
            RegisterGoodsTable1.Invoke(New PutTableRowColorInvoker(AddressOf PutTableRowColor), New Object() {c})
        Else
            RegisterGoodsTable1.RowForeColor = c
        End If
    End Sub

    Public Sub PutTableRowTitle3(ByVal text As String)
        ' Same marshalling as PutTableRowColor, with text as the single argument.
        If RegisterGoodsTable1.InvokeRequired Then
            RegisterGoodsTable1.Invoke(New PutTableRowTitle3Invoker(AddressOf PutTableRowTitle3), New Object() {text})
        Else
            RegisterGoodsTable1.RowTitleLabel3 = text
        End If
    End Sub

End Class
