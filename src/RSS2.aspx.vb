' Builds an RSS 2.0 feed from at most five rows of the food table and writes it straight to the
' HTTP response. Page_Load reads the rows through OleDb, turns each row into a syndication item
' with the three private helpers, then serialises the feed with Rss20FeedFormatter. The Finally
' block closes the reader and the connection before any XML is written.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.ServiceModel.Syndication
Imports System.Configuration
Imports System.Collections.Generic
Imports System.Xml


Public Class RSS
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.ContentType = "application/rss+xml"

        Dim syndicationFeed1 As New SyndicationFeed()
        syndicationFeed1.Title = SyndicationContent.CreatePlaintextContent("default Food")
        syndicationFeed1.Description = SyndicationContent.CreatePlaintextContent("The five most recent articles added to the Halal Dining in London Town website")
        syndicationFeed1.Language = "en-us"

        'Database
        Dim connDB As OleDbConnection
        connDB = New OleDbConnection(ConfigurationManager.ConnectionStrings("Chickendb").ConnectionString)
        connDB.Open()

        Dim strSQL As String
        strSQL = "SELECT TOP 5 * from food"
        Dim cmd As OleDbCommand
        cmd = New OleDbCommand(strSQL, connDB)

        Dim reader As OleDbDataReader
        reader = cmd.ExecuteReader()

        Dim items1 As New List(Of SyndicationItem)
        Try
            ' Each row becomes one item. The title and description columns become plain-text
            ' content, so any markup in them is escaped rather than rendered.
            Do While (reader.Read())
                Dim syndicationItem1 As New SyndicationItem()
                syndicationItem1.Title = makeRssTxt(reader("title"))
                syndicationItem1.Summary = makeRssTxt(reader("description"))
                ' A link is added only for an absolute, well-formed URL, because the Uri
                ' constructor in mkRssLink would throw on relative or malformed text. Rows without
                ' such a URL still appear, just without a link.
                If okURL(reader("link").ToString()) Then
                    syndicationItem1.Links.Add(mkRssLink(reader("link")))
                End If

                items1.Add(syndicationItem1)
            Loop
        Finally
            reader.Close()
            connDB.Close()
        End Try
        syndicationFeed1.Items = items1

        Dim writer As XmlWriter
        writer = XmlWriter.Create(Response.OutputStream)

        Dim rssFormatter As New Rss20FeedFormatter(syndicationFeed1)

        rssFormatter.WriteTo(writer)
        ' Closing the writer flushes its buffered XML into the response stream; without this the
        ' feed could be cut off.
        writer.Close()
    End Sub
    Private Function mkRssLink(ByVal someLocation As String) As SyndicationLink
        Return SyndicationLink.CreateAlternateLink(New Uri(someLocation))
    End Function
    Private Function makeRssTxt(ByVal someString As String) As TextSyndicationContent
        Return SyndicationContent.CreatePlaintextContent(someString)
    End Function
    Private Function okURL(ByVal urlStr As String) As Boolean
        Return Uri.IsWellFormedUriString(urlStr, UriKind.Absolute)
    End Function

End Class
