' Searches the video feed: YouTubeApi.Example KEYWORD [STARTINDEX]
Module Program
    Sub Main(args As String())
        If args.Length = 0 Then
            Console.WriteLine("Usage: YouTubeApi.Example KEYWORD [STARTINDEX]")
            Return
        End If
        Dim search As New YouTubeData With {.keyword = args(0)}
        ' CInt throws on a second argument that is not a number.
        If args.Length > 1 Then search.startIndex = CInt(args(1))
        Dim items = search.createRequest()
        ' createRequest gives Nothing rather than an empty list, for example for a keyword of
        ' three characters or fewer.
        If items Is Nothing Then
            Console.WriteLine("Nothing came back for """ & search.keyword & """")
            Return
        End If
        For Each item In items
            Console.WriteLine(item.VideoID & "  " & item.published & "  " & item.VideoTitle)
        Next
    End Sub
End Module
