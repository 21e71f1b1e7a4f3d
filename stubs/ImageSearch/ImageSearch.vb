' Stand-in for the web image search that FavPicsArtWork fetches; not the search service itself.
' It listens on 127.0.0.1 only and is reached through http_proxy. /images?...&q=words answers an
' EUC-JP page that links each .jpg of its folder whose name holds a word of the query (case
' ignored), as http://<host>/<name>.jpg; /<name>.jpg serves that file; anything else is 404.
' Run: mono ImageSearch.exe <picture folder> <port>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Class ImageSearch
    Private ReadOnly folder As String
    Private ReadOnly listener As TcpListener

    Public Sub New(folder As String, port As Integer)
        Me.folder = folder
        listener = New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim thread As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        thread.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Shared Sub Main(args As String())
        Dim server As New ImageSearch(args(0), CInt(args(1)))
        Console.WriteLine("image search stand-in on 127.0.0.1:" & server.Port)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Private Sub Serve()
        Do
            Using client = listener.AcceptTcpClient(), stream = client.GetStream()
                Answer(stream)
            End Using
        Loop
    End Sub

    ''' <summary>Reads one request, whose target may be a path or, through a proxy, a whole URL.</summary>
    Private Sub Answer(stream As NetworkStream)
        Dim reader As New StreamReader(stream, Encoding.ASCII)
        Dim target As String = reader.ReadLine().Split(" "c)(1)
        Dim host As String = ""
        Dim line As String = reader.ReadLine()
        Do While line <> ""
            If line.StartsWith("Host:", StringComparison.OrdinalIgnoreCase) Then host = line.Substring(5).Trim()
            line = reader.ReadLine()
        Loop
        Dim url As New Uri(New Uri("http://" & host), target)
        Dim file As String = Path.Combine(folder, Path.GetFileName(Uri.UnescapeDataString(url.AbsolutePath)))
        Dim status As String = "200 OK"
        Dim type As String
        Dim body As Byte()
        If url.AbsolutePath = "/images" Then
            type = "text/html; charset=EUC-JP"
            body = Page(url)
        ElseIf url.AbsolutePath.EndsWith(".jpg") AndAlso IO.File.Exists(file) Then
            type = "image/jpeg"
            body = IO.File.ReadAllBytes(file)
        Else
            status = "404 Not Found"
            type = "text/plain"
            body = Encoding.ASCII.GetBytes("not found")
        End If
        Dim head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: " & type & vbCrLf &
            "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        stream.Write(head, 0, head.Length)
        stream.Write(body, 0, body.Length)
    End Sub

    Private Function Page(url As Uri) As Byte()
        Dim query As String = ""
        For Each pair As String In url.Query.TrimStart("?"c).Split("&"c)
            If pair.StartsWith("q=") Then query = Uri.UnescapeDataString(pair.Substring(2).Replace("+", " "))
        Next
        Dim words As String() = query.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim html As New StringBuilder("<html><head><meta charset=""EUC-JP""><title>" & WebUtility.HtmlEncode(query) & "</title></head><body>")
        Dim names As String() = Directory.GetFiles(folder, "*.jpg").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray()
        For Each name As String In names
            If words.Any(Function(w) name.IndexOf(w, StringComparison.OrdinalIgnoreCase) >= 0) Then
                html.Append("<p><a href=""http://" & url.Authority & "/" & name & """>" & WebUtility.HtmlEncode(name) & "</a></p>")
            End If
        Next
        Return Encoding.GetEncoding(51932).GetBytes(html.Append("</body></html>").ToString())
    End Function
End Class
