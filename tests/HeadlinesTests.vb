''' <summary>
''' Headlines bars and the ad feed, and the rules they rest on.
''' </summary>
Public Class HeadlinesTests
    Inherits BarFixture

    <Fact>
    Public Sub FeedItemsScrollInAlternatingShades()
        ' Three items are served so that item 1 can be checked for the bar's own colour and item 2
        ' for the darker shade.
        Serve("www.news.example", "top.xml", Rss("First", "Second", "Third"))
        Dim Bar As CBar = AddBar(CBar.TYPE_HEADLINES, "http://www.news.example/top.xml")

        Refresh(Bar)

        Assert.Equal(New String() {"First", "Second", "Third"}, Titles(Bar))
        ' Items is indexed from 1, so index 2 holds the second title, and its description comes
        ' from the served feed.
        Assert.Equal("About Second", Bar.Items(2).Description)
        Assert.Equal(Bar.BackColor, Labels(Bar)(1).BackColor)
        Assert.Equal(Darker(Bar.BackColor, 30), Labels(Bar)(2).BackColor)
        ' Before any message is pumped, the first label sits at the bar's right edge, just outside
        ' the visible area.
        Assert.Equal(Bar.Width, Labels(Bar)(1).Left)
        ' The loop pumps messages with DoEvents every 10 ms until the first label has moved left
        ' of its start. It gives up after five seconds, so a stalled scroll fails the assertion
        ' below instead of hanging the run.
        Dim Deadline As Date = Now.AddSeconds(5)
        Do Until Labels(Bar)(1).Left < Bar.Width OrElse Now > Deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Assert.True(Labels(Bar)(1).Left < Bar.Width, "the labels do not scroll")
    End Sub

    <Fact>
    Public Sub FirstHeadlinesBarAlsoShowsTheAdFeed()
        Serve("www.news.example", "top.xml", Rss("Own"))
        Serve("www.feeds.example", "rss.xml", Rss("Ad item"))
        Dim First As CBar = AddBar(CBar.TYPE_HEADLINES, "http://www.news.example/top.xml")
        Dim Second As CBar = AddBar(CBar.TYPE_HEADLINES, "http://www.news.example/top.xml")

        ' FindAdTarget runs before both refreshes. The assertions show that only the first
        ' headlines bar gets the ad item, although both bars read the same URL.
        FindAdTarget()
        Refresh(First)
        Refresh(Second)

        Assert.Equal(New String() {"Own", "Ad item"}, Titles(First))
        Assert.Equal(New String() {"Own"}, Titles(Second))
    End Sub

    <Theory>
    <InlineData("<?xml version=""1.0""?><rss><channel><title>Empty</title></channel></rss>", "No items to display")>
    <InlineData("<rss><channel><item>", "Error: incorrect data")>
    <InlineData("<?xml version=""1.0"" encoding=""x-unknown""?><rss />", "Error: download failed")>
    <InlineData(Nothing, "Error: download failed")>
    Public Sub PlaceholdersForEmptyMalformedAndFailedFeeds(ByVal Feed As String, ByVal Shown As String)
        ' With Nothing, no feed is served, so the download fails and the item's description
        ' carries the 404 status checked below.
        If Feed IsNot Nothing Then Serve("www.news.example", "top.xml", Encoding.UTF8.GetBytes(Feed))
        Dim Bar As CBar = AddBar(CBar.TYPE_HEADLINES, "http://www.news.example/top.xml")

        Refresh(Bar)

        Assert.Equal(New String() {Shown}, Titles(Bar))
        If Feed Is Nothing Then Assert.Contains("404", Bar.Items(1).Description)
    End Sub

    ''' <summary>
    ''' A prolog without an encoding means UTF-8.
    ''' </summary>
    <Theory>
    <InlineData("<?xml version=""1.0"" encoding=""ISO-8859-1""?>", "ISO-8859-1")>
    <InlineData("<?xml version='1.0' encoding='ISO-8859-1'?>", "ISO-8859-1")>
    <InlineData("<?xml version=""1.0""?>", "UTF-8")>
    Public Sub EncodingComesFromTheXmlProlog(ByVal Prolog As String, ByVal Written As String)
        ' The title holds é and è, written in the charset the prolog names, in double or single
        ' quotes, or in UTF-8 when the prolog names none. It reads back intact only if the decoder
        ' follows the prolog.
        Serve("www.news.example", "top.xml", Encoding.GetEncoding(Written).GetBytes(Prolog & "<rss><channel><item><title>Caf" & ChrW(233) & " cr" & ChrW(232) & "me</title></item></channel></rss>"))
        Dim Bar As CBar = AddBar(CBar.TYPE_HEADLINES, "http://www.news.example/top.xml")

        Refresh(Bar)

        Assert.Equal("Caf" & ChrW(233) & " cr" & ChrW(232) & "me", Titles(Bar)(0))
    End Sub
End Class
