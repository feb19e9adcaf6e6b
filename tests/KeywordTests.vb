''' <summary>
''' Keywords in item titles, and the matching rule of CheckKeywords.
''' </summary>
Public Class KeywordTests
    Inherits BarFixture

    <Fact>
    Public Sub ActiveKeywordIsMarkedOverItsWordAndInactiveIsNot()
        Serve("www.news.example", "top.xml", Rss("Storm reaches the coast", "Calm seas"))
        ' coast is active and calm is not, so only the first title gets a link, and that link
        ' takes g_KeywordColor.
        g_Keywords.Add("coast", True)
        g_Keywords.Add("calm", False)
        g_KeywordColor = Color.Gold
        Dim Bar As CBar = AddBar(CBar.TYPE_HEADLINES, "http://www.news.example/top.xml")

        Refresh(Bar)

        With Labels(Bar)(1)
            Assert.Equal(1, .Links.Count)
            Assert.Equal("Storm reaches the ".Length, .Links(0).Start)
            Assert.Equal("coast".Length, .Links(0).Length)
            Assert.Equal(Color.Gold, .LinkColor)
        End With
        Assert.Equal(0, Labels(Bar)(2).Links.Count)
    End Sub

    <Fact>
    Public Sub OnlyTheFirstMatchOfAKeywordIsMarkedInAnyCase()
        Serve("www.news.example", "top.xml", Rss("Rain, more RAIN"))
        Dim Bar As CBar = AddBar(CBar.TYPE_HEADLINES, "http://www.news.example/top.xml")
        Refresh(Bar)
        ' The keyword is added after the refresh, so the mark can come only from the explicit
        ' CheckKeywords call below.
        g_Keywords.Add("rain", True)

        Bar.CheckKeywords(True)

        ' "Rain" at offset 0 matches regardless of case. The later "RAIN" gets no second link.
        Assert.Equal(1, Labels(Bar)(1).Links.Count)
        Assert.Equal(0, Labels(Bar)(1).Links(0).Start)
    End Sub
End Class
