' Part of the TwitterVB2 stand-in (see TwitterAPI.vb): the data types that the program reads.
Namespace TwitterVB2
    Public Class TwitterUser
        Public Property ScreenName As String
        Public Property FollowersCount As Integer
        Public Property FriendsCount As Integer
        Public Property StatusesCount As Integer
        Public Property ProfileImageUrl As String
        Public Property ProfileBackgroundImageUrl As String
        Public Property ProfileBackgroundColor As String
        Public Property ProfileLinkColor As String
    End Class

    Public Class TwitterStatus
        Public Property ID As Int64
        Public Property Text As String
        Public Property CreatedAtLocalTime As DateTime
        Public Property User As TwitterUser
    End Class

    Public Class TwitterDirectMessage
        Public Property ID As Int64
        Public Property Text As String
        Public Property CreatedAtLocalTime As DateTime
        Public Property SenderScreenName As String
    End Class

    Public Class TwitterSearchResult
        Public Property ID As Int64
        Public Property AuthorName As String
        Public Property Content As String
        Public Property CreatedAtLocalTime As DateTime
    End Class

    Public Enum TwitterParameterNames
        Count
    End Enum

    Public Enum TwitterSearchParameterNames
        Query
        ResultsPerPage
        RecordsPerPage
    End Enum

    Public Class TwitterParameters
        Friend ReadOnly Values As New Dictionary(Of TwitterParameterNames, Object)

        Public Sub Add(ByVal name As TwitterParameterNames, ByVal value As Object)
            Values(name) = value
        End Sub
    End Class

    Public Class TwitterSearchParameters
        Friend ReadOnly Values As New Dictionary(Of TwitterSearchParameterNames, Object)

        Public Sub Add(ByVal name As TwitterSearchParameterNames, ByVal value As Object)
            Values(name) = value
        End Sub
    End Class
End Namespace
