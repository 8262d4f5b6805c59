' Searches a video feed over HTTP for a keyword and turns each "entry" element of the returned XML
' into a YouTubeItems object holding its id, title and publish time. Callers set keyword and
' optionally startIndex, then call createRequest, which downloads the response body and passes it
' to XmlData. XmlData appends items to the shared Collec field, which createRequest replaces on
' each call and then returns.
Imports System
Imports System.Collections.ObjectModel
Imports System.Xml
Imports System.Net.WebRequest
Imports System.Net.HttpWebRequest
Imports System.Net
Imports System.IO

Public Class YouTubeData

    ''' <summary>
    ''' These three fields only mirror the last values parsed, so each entry overwrites them.
    ''' </summary>
    Private _vid As String = ""
    Private _title As String = ""
    Private _keyword As String = ""
    Private _published As String = ""
    Private _index As Integer = 0
    Private Collec As New Collection(Of YouTubeItems)

    Public Property keyword() As String
        Get
            Return _keyword
        End Get
        Set(ByVal value As String)
            _keyword = value
        End Set
    End Property

    Public Property startIndex() As Integer
        Get
            ' An unset index of 0 reads as 1, so a first request starts at the first result;
            ' negative values pass through unchanged.
            If _index = 0 Then Return 1
            Return _index
        End Get
        Set(ByVal value As Integer)
            _index = value
        End Set
    End Property

    Public Function createRequest() As Collection(Of YouTubeItems)
        ' A keyword of three characters or fewer skips the request, and the function then returns
        ' Nothing.
        If Len(keyword) > 3 Then
            ' Each request fills a collection of its own, so earlier results are not returned again.
            Collec = New Collection(Of YouTubeItems)
            ' The keyword is escaped so spaces or ampersands stay inside the q parameter.
            Dim request As System.Net.HttpWebRequest = HttpWebRequest.Create("http://gdata.youtube.com/feeds/api/videos?q=" & Uri.EscapeDataString(keyword) & "&orderby=relevance&start-index=" & startIndex)
            Using response As System.Net.HttpWebResponse = request.GetResponse()
                Using sr As StreamReader = New StreamReader(response.GetResponseStream())
                    XmlData(sr.ReadToEnd())
                End Using
            End Using

            Return Collec
        Else

        End If

    End Function
    Private Sub XmlData(ByVal xml As String)
        Dim xml1 As New XmlDocument()
        ' With no resolver, external DTDs or entities referenced by the feed are not fetched while
        ' loading.
        xml1.XmlResolver = Nothing
        xml1.LoadXml(xml)
        Dim videos As XmlNodeList = xml1.GetElementsByTagName("entry")
        Dim cn As XmlNode
        Dim ccn As XmlNode
        Dim item As YouTubeItems
        For Each cn In videos
            item = New YouTubeItems
            For Each ccn In cn
                If ccn.Name = "id" Then
                    ' Keeps the text after the last slash, so "a/b/xyz" gives "xyz"; with no slash
                    ' InStrRev returns 0 and the whole text is kept.
                    _vid = Mid(ccn.InnerText, InStrRev(ccn.InnerText, "/") + 1, ccn.InnerText.Length)
                    item.VideoID = _vid
                End If
                If ccn.Name = "title" Then
                    _title = ccn.InnerText
                    item.VideoTitle = _title
                End If
                If ccn.Name = "published" Then
                    _published = ccn.InnerText
                    item.published = _published
                    ' An entry is added only when a published child appears; fields read
                    ' afterwards still reach the added item, since it is the same object.
                    Collec.Add(item)
                End If
            Next
        Next
    End Sub


End Class

''' <summary>
''' Plain holder for one search result, filled by XmlData.
''' </summary>
Public Class YouTubeItems
    Private _videoid As String = ""
    Private _videoTitle As String = ""
    Private _published As String = ""

    Public Property VideoID() As String
        Get
            Return _videoid
        End Get
        Set(ByVal value As String)
            _videoid = value
        End Set
    End Property

    Public Property VideoTitle() As String
        Get
            Return _videoTitle
        End Get
        Set(ByVal value As String)
            _videoTitle = value
        End Set
    End Property

    Public Property published() As String
        Get
            Return _published
        End Get
        Set(ByVal value As String)
            _published = value
        End Set
    End Property
End Class
