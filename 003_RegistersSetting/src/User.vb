Imports Microsoft.VisualBasic

Partial Public Class User

    ''' <summary>
    ''' Bit flags: 1 is set when a loaded user has rank 0; 2 is set by the database loader or by a
    ''' user,true line in the file.
    ''' </summary>
    Private Shared _userControl As Integer = 0
    ''' <summary>
    ''' Set together with _userInfo by the loaders. The lookups below loop up to this count rather
    ''' than the array length.
    ''' </summary>
    Private Shared _userCount As Integer = 0
    Private Shared _userInfo As UserInfo() = Nothing
    ''' <summary>
    ''' Starts with a Nothing id, so the current-user getters return Nothing until SetCurrentUser
    ''' finds a match.
    ''' </summary>
    Private Shared _currentUser As New UserInfo

    Public Structure UserInfo
        Public id As String
        Public name As String
        Public password As String
        Public authority As String
        Public registeredDay As DateTime
        Public deletedDay As DateTime
        Public nameKana As String
        Public nameReceipt As String
        Public notes1 As String
    End Structure

    ''' <summary>
    ''' ユーザ管理するかどうか
    ''' </summary>
    Public Shared Function IsUserControl() As Boolean
        ' True only when bit 1 and bit 2 are both set.
        Return _userControl = 3
    End Function

#Region "ログインユーザー"
    ''' <summary>
    ''' ログインIDを取得
    ''' </summary>
    Public Shared Function GetCurrentUserId() As String
        Dim result As String = Nothing
        ' The id field is the only marker of a logged-in user.
        If _currentUser.id IsNot Nothing Then
            result = _currentUser.id
        End If
        Return result
    End Function
    ''' <summary>
    ''' ログインユーザー名を取得
    ''' </summary>
    Public Shared Function GetCurrentUserName() As String
        Dim result As String = Nothing
        If _currentUser.id IsNot Nothing Then
            result = _currentUser.name
        End If
        Return result
    End Function
    ''' <summary>
    ''' ログインユーザーを領収書に表示するユーザー名を取得
    ''' </summary>
    Public Shared Function GetCurrentUserNameForReceipt() As String
        Dim result As String = Nothing
        If _currentUser.id IsNot Nothing Then
            result = _currentUser.nameReceipt
        End If
        Return result
    End Function
#End Region

#Region "ユーザーIDの存在確認"
    ''' <summary>
    ''' ユーザーIDの存在確認
    ''' </summary>
    Public Shared Function IsExistUserId(ByVal id As String) As Boolean
        Dim result As Boolean = False
        Dim idx As Integer = 0
        ' Only the first entry with a matching id is examined; later duplicates are ignored.
        If id <> "" AndAlso _userInfo IsNot Nothing AndAlso _userCount > 0 Then
            For idx = 0 To _userCount - 1
                If id = _userInfo(idx).id Then
                    ' An unset date equals DateTime.MinValue and means no limit on that side. For
                    ' example, registered yesterday and deleted tomorrow is valid now. When only
                    ' the delete date is set, registeredDay is MinValue, so the test reduces to
                    ' Now being before deletedDay.
                    If _userInfo(idx).registeredDay <> Nothing Then
                        If _userInfo(idx).deletedDay <> Nothing Then
                            If _userInfo(idx).registeredDay <= Now AndAlso Now < _userInfo(idx).deletedDay Then
                                result = True
                            End If
                        Else
                            If _userInfo(idx).registeredDay <= Now Then
                                result = True
                            End If
                        End If
                    Else
                        If _userInfo(idx).deletedDay <> Nothing Then
                            If _userInfo(idx).registeredDay <= Now AndAlso Now < _userInfo(idx).deletedDay Then
                                result = True
                            End If
                        Else
                            result = True
                        End If
                    End If
                    Exit For
                End If
            Next
        End If
        Return result
    End Function
#End Region

#Region "指定したユーザーID用のユーザー名,パスワード取得"
    ''' <summary>
    ''' 指定したユーザーIDのユーザー名を取得
    ''' </summary>
    Public Shared Function GetUserName(ByVal id As String) As String
        Dim result As String = Nothing
        Dim idx As Integer = 0
        ' Name lookups ignore registration and deletion dates, so they also answer for users that
        ' IsExistUserId rejects.
        If id <> "" AndAlso _userInfo IsNot Nothing AndAlso _userCount > 0 Then

            For idx = 0 To _userCount - 1
                If id = _userInfo(idx).id Then
                    result = _userInfo(idx).name
                    Exit For
                End If
            Next
        End If
        Return result
    End Function
    ''' <summary>
    ''' 指定したユーザーIDの領収書に表示するユーザー名を取得
    ''' </summary>
    Public Shared Function GetUserNameForReceipt(ByVal id As String) As String
        Dim result As String = Nothing
        Dim idx As Integer = 0
        If id <> "" AndAlso _userInfo IsNot Nothing AndAlso _userCount > 0 Then

            For idx = 0 To _userCount - 1
                If id = _userInfo(idx).id Then
                    result = _userInfo(idx).nameReceipt
                    Exit For
                End If
            Next
        End If
        Return result
    End Function
    ''' <summary>
    ''' 指定したユーザーIDのパスワードを取得
    ''' </summary>
    Public Shared Function GetUserPassword(ByVal id As String) As String
        Dim result As String = Nothing
        Dim idx As Integer = 0
        ' An unknown id, an empty id or an empty cache returns Nothing.
        If id <> "" AndAlso _userInfo IsNot Nothing AndAlso _userCount > 0 Then

            For idx = 0 To _userCount - 1
                If id = _userInfo(idx).id Then
                    result = _userInfo(idx).password
                    Exit For
                End If
            Next
        End If
        Return result
    End Function
#End Region

#Region "現在のログインユーザー指定"
    ''' <summary>
    ''' ログインユーザー設定
    ''' </summary>
    Public Shared Sub SetCurrentUser(ByVal id As String)
        Dim idx As Integer = 0
        ' An id that is not in the list leaves the previous current user unchanged. The structure
        ' is copied on assignment, so a later reload of _userInfo does not alter the current user.
        If Not (_userInfo Is Nothing) And _userCount > 0 Then
            For idx = 0 To _userCount - 1
                If id = _userInfo(idx).id Then
                    _currentUser = _userInfo(idx)
                    Exit For
                End If
            Next
        End If
    End Sub
#End Region

End Class
