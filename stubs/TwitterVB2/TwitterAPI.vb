' Stand-in for the TwitterVB2 client library and Twitter's web service, neither of which can be had here.
' It keeps the service's accounts, statuses, direct messages and access tokens in one XML file, the store,
' and does the real work on it. Path: the environment variable TWITTERVB2_STORE, else twitter-store.xml in
' the program's folder. Every call reads the store, and every call writes it back.
Imports System.Globalization
Imports System.IO

Namespace TwitterVB2
    Public Class TwitterAPI
        Private Const HourlyLimit As Integer = 350
        Private Shared ReadOnly StoreLock As New Object()
        Private m_RequestToken As String
        Private m_RequestConsumerKey As String
        Private m_ConsumerKey As String
        Private m_Token As String
        Private m_TokenSecret As String

        Public ReadOnly Property OAuth_Token As String
        Public ReadOnly Property OAuth_TokenSecret As String

        ''' <summary>Starts a sign-in and returns the address a browser would open to approve it.</summary>
        Public Function GetAuthorizationLink(ByVal consumerKey As String, ByVal consumerSecret As String) As String
            ' The consumerSecret argument is ignored, and no request goes to any service. Real
            ' OAuth sign-in has the library fetch a request token signed with the consumer secret.
            ' The link here points at localhost, so opening it in a browser shows no approval
            ' page.
            m_RequestConsumerKey = consumerKey
            m_RequestToken = Guid.NewGuid().ToString("N")
            Return "http://localhost/oauth/authorize?oauth_token=" & m_RequestToken
        End Function

        ''' <summary>Issues a new token pair to the account whose PIN this is.</summary>
        Public Function ValidatePIN(ByVal pin As String) As Boolean
            If m_RequestToken Is Nothing OrElse String.IsNullOrEmpty(pin) Then Return False
            SyncLock StoreLock
                Dim store As XElement = XElement.Load(StorePath())
                ' Any account's PIN is accepted and decides which account gets the new token pair,
                ' whatever request token was issued. In OAuth the verifier is bound to the one
                ' request token the user approved.
                Dim account As XElement = store.<account>.FirstOrDefault(Function(a) a.@pin = pin)
                If account Is Nothing Then Return False
                _OAuth_Token = Guid.NewGuid().ToString("N")
                _OAuth_TokenSecret = Guid.NewGuid().ToString("N")
                store.Add(<token token=<%= OAuth_Token %> secret=<%= OAuth_TokenSecret %>
                              account=<%= account.@id %> consumerKey=<%= m_RequestConsumerKey %>/>)
                store.Save(StorePath())
            End SyncLock
            Return True
        End Function

        ''' <summary>
        ''' The consumerSecret argument is ignored here and in Perform, which matches only the
        ''' token, its secret and the consumer key. Twitter refuses any request signed with a wrong
        ''' consumer secret.
        ''' </summary>
        Public Sub AuthenticateWith(ByVal consumerKey As String, ByVal consumerSecret As String, ByVal token As String, ByVal tokenSecret As String)
            m_ConsumerKey = consumerKey
            m_Token = token
            m_TokenSecret = tokenSecret
        End Sub

        Public Function AccountInformation() As TwitterUser
            Return Perform(Function(store, account) ToUser(store, account))
        End Function

        Public ReadOnly Property RateLimit_RemainingHits As Integer
            Get
                ' Reading this property goes through Perform, so it uses up one hit itself.
                ' Twitter's rate-limit status call does not count against the limit.
                Return Perform(Function(store, account) HourlyLimit - CInt(account.@hits))
            End Get
        End Property

        Public Function HomeTimeline(Optional ByVal parameters As TwitterParameters = Nothing) As List(Of TwitterStatus)
            Return Perform(Function(store, account)
                               Dim authors As List(Of String) = IdList(account.@follows)
                               authors.Add(account.@id)
                               Return Statuses(store, store.<status>.Where(Function(s) authors.Contains(s.@author)), parameters)
                           End Function)
        End Function

        ''' <summary>
        ''' The text gets no length check here. Twitter refuses a status longer than its character
        ''' limit.
        ''' </summary>
        Public Function Update(ByVal text As String) As TwitterStatus
            Return Perform(Function(store, account) AddStatus(store, account, text, Nothing, Nothing))
        End Function

        Public Function ReplyToUpdate(ByVal text As String, ByVal inReplyToId As Int64) As TwitterStatus
            Return Perform(Function(store, account)
                               FindStatus(store, inReplyToId)
                               Return AddStatus(store, account, text, inReplyToId, Nothing)
                           End Function)
        End Function

        Public Function DeleteUpdate(ByVal id As Int64) As TwitterStatus
            Return Perform(Function(store, account)
                               Dim status As XElement = FindStatus(store, id)
                               If status.@author <> account.@id Then Throw New InvalidOperationException("Not your status.")
                               status.Remove()
                               Return ToStatus(store, status)
                           End Function)
        End Function

        Public Function Retweet(ByVal id As Int64) As TwitterStatus
            Return Perform(Function(store, account)
                               Dim original As XElement = FindStatus(store, id)
                               If original.@author = account.@id Then Throw New InvalidOperationException("You can't retweet your own status.")
                               If store.<status>.Any(Function(s) s.@author = account.@id AndAlso s.@retweetOf = original.@id) Then
                                   Throw New InvalidOperationException("Already retweeted.")
                               End If
                               Dim text As String = "RT @" & FindAccount(store, original.@author).@screenName & ": " & original.Value
                               Return AddStatus(store, account, text, Nothing, id)
                           End Function)
        End Function

        Public Function RetweetedByMe(Optional ByVal parameters As TwitterParameters = Nothing) As List(Of TwitterStatus)
            Return Perform(Function(store, account) Statuses(store, store.<status>.Where(Function(s) s.@retweetOf <> "" AndAlso s.@author = account.@id), parameters))
        End Function

        Public Function RetweetedToMe(Optional ByVal parameters As TwitterParameters = Nothing) As List(Of TwitterStatus)
            Return Perform(Function(store, account)
                               Dim friends As List(Of String) = IdList(account.@follows)
                               Return Statuses(store, store.<status>.Where(Function(s) s.@retweetOf <> "" AndAlso friends.Contains(s.@author)), parameters)
                           End Function)
        End Function

        Public Function Favorites(Optional ByVal parameters As TwitterParameters = Nothing) As List(Of TwitterStatus)
            Return Perform(Function(store, account)
                               Dim marked As List(Of String) = IdList(account.@favorites)
                               Return Statuses(store, store.<status>.Where(Function(s) marked.Contains(s.@id)), parameters)
                           End Function)
        End Function

        Public Function AddFavorite(ByVal id As Int64) As TwitterStatus
            Return Perform(Function(store, account)
                               Dim status As XElement = FindStatus(store, id)
                               AddToIdList(account, "favorites", status.@id)
                               Return ToStatus(store, status)
                           End Function)
        End Function

        Public Function DeleteFavorite(ByVal id As Int64) As TwitterStatus
            Return Perform(Function(store, account)
                               Dim marked As List(Of String) = IdList(account.@favorites)
                               If Not marked.Remove(id.ToString()) Then Throw New InvalidOperationException("Not a favorite.")
                               account.@favorites = String.Join(" ", marked)
                               Return ToStatus(store, FindStatus(store, id))
                           End Function)
        End Function

        Public Function DirectMessages(Optional ByVal parameters As TwitterParameters = Nothing) As List(Of TwitterDirectMessage)
            Return Perform(Function(store, account)
                               Return Newest(store.<message>.Where(Function(m) m.@recipient = account.@id), Count(parameters)) _
                                   .Select(Function(m) ToMessage(store, m)).ToList()
                           End Function)
        End Function

        ''' <summary>
        ''' Here the recipient need not follow the sender. Twitter refuses a direct message to a
        ''' user who does not follow the sender.
        ''' </summary>
        Public Function SendDirectMessage(ByVal screenName As String, ByVal text As String) As TwitterDirectMessage
            Return Perform(Function(store, account)
                               Dim recipient As XElement = FindUser(store, screenName)
                               Dim message As XElement = <message id=<%= NextId(store.<message>) %> sender=<%= account.@id %>
                                                             recipient=<%= recipient.@id %> created=<%= Stamp() %>><%= text %></message>
                               store.Add(message)
                               Return ToMessage(store, message)
                           End Function)
        End Function

        Public Function DeleteDirectMessage(ByVal id As Int64) As TwitterDirectMessage
            Return Perform(Function(store, account)
                               Dim message As XElement = store.<message>.FirstOrDefault(Function(m) m.@id = id.ToString() AndAlso m.@recipient = account.@id)
                               If message Is Nothing Then Throw New InvalidOperationException("No such message.")
                               message.Remove()
                               Return ToMessage(store, message)
                           End Function)
        End Function

        Public Function Followers() As List(Of TwitterUser)
            Return Perform(Function(store, account)
                               Return store.<account>.Where(Function(a) IdList(a.@follows).Contains(account.@id)) _
                                   .Select(Function(a) ToUser(store, a)).ToList()
                           End Function)
        End Function

        Public Function Friends() As List(Of TwitterUser)
            Return Perform(Function(store, account)
                               Return IdList(account.@follows).Select(Function(id) ToUser(store, FindAccount(store, id))).ToList()
                           End Function)
        End Function

        ''' <summary>
        ''' Here an account may follow itself, which adds its own id to its follows. Twitter refuses
        ''' a request to follow oneself.
        ''' </summary>
        Public Function Follow(ByVal id As Int64) As TwitterUser
            Return Perform(Function(store, account)
                               Dim followed As XElement = FindAccount(store, id.ToString())
                               AddToIdList(account, "follows", followed.@id)
                               Return ToUser(store, followed)
                           End Function)
        End Function

        Public Function ShowUser(ByVal screenName As String) As TwitterUser
            Return Perform(Function(store, account) ToUser(store, FindUser(store, screenName)))
        End Function

        Public Function Search(ByVal parameters As TwitterSearchParameters) As List(Of TwitterSearchResult)
            Return Perform(Function(store, account)
                               Dim query As String = CStr(parameters.Values(TwitterSearchParameterNames.Query))
                               Dim count As Integer = 15
                               For Each name As TwitterSearchParameterNames In {TwitterSearchParameterNames.ResultsPerPage, TwitterSearchParameterNames.RecordsPerPage}
                                   If parameters.Values.ContainsKey(name) Then count = CInt(parameters.Values(name))
                               Next
                               Dim found = store.<status>.Where(Function(s) s.Value.IndexOf(query, StringComparison.OrdinalIgnoreCase) >= 0)
                               Return Newest(found, count).Select(Function(s) New TwitterSearchResult With {
                                   .ID = CLng(s.@id), .AuthorName = FindAccount(store, s.@author).@screenName,
                                   .Content = s.Value, .CreatedAtLocalTime = CreatedAt(s)}).ToList()
                           End Function)
        End Function

        ''' <summary>
        ''' Runs one call for the account of the token pair given to AuthenticateWith: loads the store,
        ''' counts a hit against the account's hourly limit, does the work and writes the store back.
        ''' </summary>
        Private Function Perform(Of T)(ByVal work As Func(Of XElement, XElement, T)) As T
            SyncLock StoreLock
                Dim store As XElement = XElement.Load(StorePath())
                Dim grant As XElement = store.<token>.FirstOrDefault(Function(g) g.@token = m_Token AndAlso g.@secret = m_TokenSecret AndAlso g.@consumerKey = m_ConsumerKey)
                If m_Token Is Nothing OrElse grant Is Nothing Then Throw New UnauthorizedAccessException("Not authorized.")
                Dim account As XElement = FindAccount(store, grant.@account)
                Dim hour As String = DateTime.Now.ToString("yyyy-MM-dd HH", CultureInfo.InvariantCulture)
                Dim hits As Integer = If(account.@hitsHour = hour, CInt(account.@hits), 0)
                If hits >= HourlyLimit Then Throw New InvalidOperationException("Rate limit exceeded.")
                account.@hitsHour = hour
                account.@hits = (hits + 1).ToString()
                Dim result As T = work(store, account)
                store.Save(StorePath())
                Return result
            End SyncLock
        End Function

        Private Shared Function StorePath() As String
            Dim path As String = Environment.GetEnvironmentVariable("TWITTERVB2_STORE")
            If String.IsNullOrEmpty(path) Then path = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "twitter-store.xml")
            Return IO.Path.GetFullPath(path)
        End Function

        Private Shared Function IdList(ByVal ids As String) As List(Of String)
            Return If(ids, "").Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries).ToList()
        End Function

        Private Shared Sub AddToIdList(ByVal account As XElement, ByVal attribute As String, ByVal id As String)
            Dim ids As List(Of String) = IdList(account.Attribute(attribute)?.Value)
            If Not ids.Contains(id) Then ids.Add(id)
            account.SetAttributeValue(attribute, String.Join(" ", ids))
        End Sub

        Private Shared Function NextId(ByVal elements As IEnumerable(Of XElement)) As Int64
            Return elements.Select(Function(e) CLng(e.@id)).DefaultIfEmpty(0).Max() + 1
        End Function

        Private Shared Function FindAccount(ByVal store As XElement, ByVal id As String) As XElement
            Dim account As XElement = store.<account>.FirstOrDefault(Function(a) a.@id = id)
            If account Is Nothing Then Throw New InvalidOperationException("No such account.")
            Return account
        End Function

        Private Shared Function FindUser(ByVal store As XElement, ByVal screenName As String) As XElement
            Dim account As XElement = store.<account>.FirstOrDefault(Function(a) String.Equals(a.@screenName, screenName, StringComparison.OrdinalIgnoreCase))
            If account Is Nothing Then Throw New InvalidOperationException("No such user.")
            Return account
        End Function

        Private Shared Function FindStatus(ByVal store As XElement, ByVal id As Int64) As XElement
            Dim status As XElement = store.<status>.FirstOrDefault(Function(s) s.@id = id.ToString())
            If status Is Nothing Then Throw New InvalidOperationException("No such status.")
            Return status
        End Function

        Private Shared Function AddStatus(ByVal store As XElement, ByVal account As XElement, ByVal text As String, ByVal replyTo As Int64?, ByVal retweetOf As Int64?) As TwitterStatus
            Dim status As XElement = <status id=<%= NextId(store.<status>) %> author=<%= account.@id %> created=<%= Stamp() %>
                                         replyTo=<%= replyTo %> retweetOf=<%= retweetOf %>><%= text %></status>
            store.Add(status)
            Return ToStatus(store, status)
        End Function

        Private Shared Function Stamp() As String
            Return DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ssZ", CultureInfo.InvariantCulture)
        End Function

        Private Shared Function CreatedAt(ByVal element As XElement) As DateTime
            Return DateTime.Parse(element.@created, CultureInfo.InvariantCulture, DateTimeStyles.AdjustToUniversal Or DateTimeStyles.AssumeUniversal).ToLocalTime()
        End Function

        Private Shared Function Count(ByVal parameters As TwitterParameters) As Integer
            If parameters Is Nothing OrElse Not parameters.Values.ContainsKey(TwitterParameterNames.Count) Then Return 20
            Return CInt(parameters.Values(TwitterParameterNames.Count))
        End Function

        Private Shared Function Newest(ByVal elements As IEnumerable(Of XElement), ByVal count As Integer) As IEnumerable(Of XElement)
            Return elements.OrderByDescending(Function(e) CreatedAt(e)).ThenByDescending(Function(e) CLng(e.@id)).Take(count)
        End Function

        Private Shared Function Statuses(ByVal store As XElement, ByVal found As IEnumerable(Of XElement), ByVal parameters As TwitterParameters) As List(Of TwitterStatus)
            Return Newest(found, Count(parameters)).Select(Function(s) ToStatus(store, s)).ToList()
        End Function

        Private Shared Function ToStatus(ByVal store As XElement, ByVal status As XElement) As TwitterStatus
            Return New TwitterStatus With {.ID = CLng(status.@id), .Text = status.Value, .CreatedAtLocalTime = CreatedAt(status),
                                           .User = ToUser(store, FindAccount(store, status.@author))}
        End Function

        Private Shared Function ToMessage(ByVal store As XElement, ByVal message As XElement) As TwitterDirectMessage
            Return New TwitterDirectMessage With {.ID = CLng(message.@id), .Text = message.Value, .CreatedAtLocalTime = CreatedAt(message),
                                                  .SenderScreenName = FindAccount(store, message.@sender).@screenName}
        End Function

        Private Shared Function ToUser(ByVal store As XElement, ByVal account As XElement) As TwitterUser
            Return New TwitterUser With {
                .ScreenName = account.@screenName,
                .FollowersCount = store.<account>.Count(Function(a) IdList(a.@follows).Contains(account.@id)),
                .FriendsCount = IdList(account.@follows).Count,
                .StatusesCount = store.<status>.Count(Function(s) s.@author = account.@id),
                .ProfileImageUrl = ImageUrl(account.@image),
                .ProfileBackgroundImageUrl = ImageUrl(account.@background),
                .ProfileBackgroundColor = account.@backgroundColor,
                .ProfileLinkColor = account.@linkColor}
        End Function

        ''' <summary>An image address relative to the store's folder becomes an absolute file: URI.</summary>
        Private Shared Function ImageUrl(ByVal address As String) As String
            ' Twitter gives profile images as web addresses. Here an address containing "://"
            ' comes back unchanged, and any other address becomes a file on the local disk.
            If String.IsNullOrEmpty(address) OrElse address.Contains("://") Then Return address
            Return New Uri(Path.Combine(Path.GetDirectoryName(StorePath()), address)).AbsoluteUri
        End Function
    End Class
End Namespace
