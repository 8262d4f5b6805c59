' YouTubeData keeps the feed's URL; the requests reach the feed stand-in through the proxy setting.
Public Class YouTubeDataTests
    Private Shared ReadOnly Port As Integer = Global.FeedServer.FeedServer.Start(0)

    Public Sub New()
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("127.0.0.1", Port)
    End Sub

    <Fact>
    Public Sub SearchReturnsTheMatchingEntriesPageByPage()
        Dim search As New YouTubeData With {.keyword = "piano"}
        Dim firstPage = search.createRequest()
        Assert.Equal(25, firstPage.Count)
        Assert.Equal("jp1vRt-1fjO", firstPage(0).VideoID)
        Assert.Equal("Piano lesson 6: rhythm", firstPage(0).VideoTitle)
        Assert.Equal("2009-07-07T10:00:00.000Z", firstPage(0).published)
        search.startIndex = 26
        Dim nextPage = search.createRequest()
        Assert.Equal({"PtYgjmUhBel", "BKqFYY_kv5Z", "UMFxFkM_R5K"}, nextPage.Select(Function(item) item.VideoID))
        ' The first page still has 25 entries, so the second request returned a new list instead
        ' of refilling it.
        Assert.Equal(25, firstPage.Count)
    End Sub

    <Fact>
    Public Sub KeywordOfThreeCharactersOrFewerReturnsNothing()
        For Each keyword In {Nothing, "", "abc"}
            Assert.Null(New YouTubeData With {.keyword = keyword}.createRequest())
        Next
        Assert.Equal("Jazz piano & guitar duet", New YouTubeData With {.keyword = "jazz"}.createRequest().Single().VideoTitle)
    End Sub
End Class
