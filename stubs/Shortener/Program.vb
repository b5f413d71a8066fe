' Stand-in for the link-shortening web service that TwitterProject's "Shorten a Link" asks, which can't
' be had here. It listens on the prefix given as the first argument, else http://127.0.0.1:8085/.
' GET /?url=<link> answers, as plain text, the short link <prefix><n>, the same link always the same one;
' GET /<n> redirects to link n; anything else is 404. It keeps its links in memory.
Imports System.Net
Imports System.Text

Module Program
    Sub Main(ByVal args As String())
        Dim prefix As String = If(args.Length > 0, args(0), "http://127.0.0.1:8085/")
        Dim root As String = New Uri(prefix).AbsolutePath
        Dim links As New List(Of String)
        Dim listener As New HttpListener()
        listener.Prefixes.Add(prefix)
        listener.Start()
        Console.WriteLine("Shortener listening on " & prefix)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim request As HttpListenerRequest = context.Request
            Dim response As HttpListenerResponse = context.Response
            Dim path As String = request.Url.AbsolutePath
            Dim link As String = request.QueryString("url")
            Dim n As Integer
            If request.HttpMethod <> "GET" OrElse Not path.StartsWith(root) Then
                response.StatusCode = 404
            ElseIf path = root AndAlso Not String.IsNullOrEmpty(link) Then
                If Not links.Contains(link) Then links.Add(link)
                Dim body As Byte() = Encoding.UTF8.GetBytes(prefix & (links.IndexOf(link) + 1))
                response.ContentType = "text/plain"
                response.OutputStream.Write(body, 0, body.Length)
            ElseIf Integer.TryParse(path.Substring(root.Length), n) AndAlso n >= 1 AndAlso n <= links.Count Then
                response.Redirect(links(n - 1))
            Else
                response.StatusCode = 404
            End If
            response.Close()
        Loop
    End Sub
End Module
