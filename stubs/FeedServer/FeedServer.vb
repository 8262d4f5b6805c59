' Stand-in for the retired video feed server that YouTubeData asks. It listens on 127.0.0.1 and
' answers as an HTTP proxy, so callers keep the feed's own URL and reach it through their proxy
' setting. GET /feeds/api/videos?q=WORDS&start-index=N returns an Atom feed of the videos in
' catalogue.tsv (id, title and published, tab-separated, one a line) whose title holds every word
' of q, in the catalogue's order, from the N-th match on (1-based), 25 at most.
Public Module FeedServer
    Private Const PageSize As Integer = 25
    Private ReadOnly Atom As XNamespace = "http://www.w3.org/2005/Atom"

    ' FeedServer PORT
    Public Sub Main(args As String())
        Console.WriteLine("Feed stand-in listening on 127.0.0.1:" & Start(CInt(args(0))))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ' Starts listening on the port (0 picks a free one) and returns the port.
    Public Function Start(port As Integer) As Integer
        Dim catalogue = IO.File.ReadAllLines(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "catalogue.tsv")).
            Where(Function(line) line <> "").Select(Function(line) line.Split(ControlChars.Tab)).ToArray()
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim serving As New Threading.Thread(
            Sub()
                Do
                    Using client = listener.AcceptTcpClient()
                        Answer(client.GetStream(), catalogue)
                    End Using
                Loop
            End Sub) With {.IsBackground = True}
        serving.Start()
        Return CType(listener.LocalEndpoint, IPEndPoint).Port
    End Function

    Private Sub Answer(stream As IO.Stream, catalogue As String()())
        Dim reader As New IO.StreamReader(stream)
        Dim target As New Uri(New Uri("http://localhost/"), reader.ReadLine().Split(" "c)(1))
        Do While reader.ReadLine() <> ""
        Loop
        Dim status = "404 Not Found", body = ""
        If target.AbsolutePath = "/feeds/api/videos" Then
            Dim query = target.Query.TrimStart("?"c).Split("&"c).Select(Function(pair) pair.Split({"="c}, 2)).
                Where(Function(pair) pair.Length = 2).ToDictionary(Function(pair) pair(0), Function(pair) Uri.UnescapeDataString(pair(1).Replace("+", " ")))
            Dim words = If(query.ContainsKey("q"), query("q"), "").Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim first = If(query.ContainsKey("start-index"), CInt(query("start-index")), 1)
            Dim entries = catalogue.Where(Function(video) words.All(Function(word) video(1).IndexOf(word, StringComparison.OrdinalIgnoreCase) >= 0)).
                Skip(first - 1).Take(PageSize).Select(Function(video) New XElement(Atom + "entry",
                    New XElement(Atom + "id", "http://gdata.youtube.com/feeds/api/videos/" & video(0)),
                    New XElement(Atom + "title", video(1)),
                    New XElement(Atom + "published", video(2))))
            status = "200 OK"
            body = New XDocument(New XElement(Atom + "feed", entries)).ToString()
        End If
        Dim bytes = Text.Encoding.UTF8.GetBytes(body)
        Dim head = Text.Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: application/atom+xml; charset=utf-8" & vbCrLf &
            "Content-Length: " & bytes.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        stream.Write(head, 0, head.Length)
        stream.Write(bytes, 0, bytes.Length)
    End Sub
End Module
