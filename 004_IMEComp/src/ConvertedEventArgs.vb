''' <summary>
''' Event data holding two read-only strings fixed at construction: the constructor's first argument
''' comes back from FuriganaString and the second from ResultString.
''' </summary>
Public Class ConvertedEventArgs
    Inherits EventArgs
    Public Sub New(ByVal f As String, ByVal r As String)
        MyBase.New()
        m_Furigana = f
        m_Result = r
    End Sub
    Public ReadOnly Property ResultString() As String
        Get
            Return m_Result
        End Get
    End Property
    Public ReadOnly Property FuriganaString() As String
        Get
            Return m_Furigana
        End Get
    End Property
    Private m_Furigana As String
    Private m_Result As String
End Class
