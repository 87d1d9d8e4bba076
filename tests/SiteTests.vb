Imports System.Net
Imports System.Xml.Linq
Imports Xunit

Public Class SiteTests
    ''' <summary>
    ''' Both tests fetch pages over HTTP from this address, so the site must already be serving
    ''' there.
    ''' </summary>
    Private Const Site As String = "http://127.0.0.1:8080/"

    <Fact>
    Public Sub FeedListsTheFirstFiveFoodRows()
        Dim client As New WebClient()
        Dim channel As XElement = XDocument.Parse(client.DownloadString(Site & "RSS2.aspx")).Root.Element("channel")
        ' StartsWith lets a charset parameter follow the media type.
        Assert.StartsWith("application/rss+xml", client.ResponseHeaders("Content-Type"))
        Assert.Equal("default Food", channel.Element("title").Value)
        Dim items = channel.Elements("item").ToList()
        Assert.Equal(5, items.Count)
        Assert.Equal("Grill House", items(0).Element("title").Value)
        Assert.Equal("http://example.com/grill", items(0).Element("link").Value)
        Assert.Equal("Charcoal chicken", items(0).Element("description").Value)
        ' The third item must have no link element at all, not an empty one.
        Assert.Null(items(2).Element("link"))
    End Sub

    <Fact>
    Public Sub DefaultRendersThroughTheMaster()
        Dim page As String = New WebClient().DownloadString(Site & "Default.aspx")
        ' (?s) lets the dots span line breaks, so the feed link must sit in head and the form1
        ' form in body, in that order.
        Assert.Matches("(?s)<head>.*<link rel=""alternate"" type=""application/rss\+xml"" href=""RSS2.aspx"" />.*</head>.*<body>.*<form [^>]*form1"".*</body>", page)
    End Sub
End Class
