''' <summary>
''' The quotes bar, with ParseStock on up and down pages and the min/max rules of
''' CheckKeywords.
''' </summary>
Public Class QuotesTests
    Inherits BarFixture

    Private Function QuotesBar(ByVal ParamArray Limits() As Double) As CBar
        Serve(".", "quotes.txt", Encoding.ASCII.GetBytes("ACME 12.34 0.52" & vbLf & "GLOBEX 45.10 -1.25" & vbLf))
        Dim Bar As CBar = AddBar(CBar.TYPE_QUOTES, Nothing)
        With Bar.Stocks.Add("ACME", "Acme")
            .Min = Limits(0)
            .Max = Limits(1)
        End With
        With Bar.Stocks.Add("GLOBEX", "Globex")
            .Min = Limits(2)
            .Max = Limits(3)
        End With
        Refresh(Bar)
        Return Bar
    End Function

    <Fact>
    Public Sub QuotesShowPriceAndChangeUpOrDown()
        Dim Bar As CBar = QuotesBar(0, 0, 0, 0)

        Assert.Equal(New String() {"Acme(ACME): 12.34", "Globex(GLOBEX): 45.10"}, Titles(Bar))
        Assert.EndsWith("Change: 0.52(4.40%)", Bar.Items(1).Description)
        Assert.EndsWith("Change: - 1.25(2.70%)", Bar.Items(2).Description)
        Assert.Equal(0, Labels(Bar)(1).Links.Count + Labels(Bar)(2).Links.Count)
    End Sub

    ''' <summary>
    ''' ACME (12.34) is marked from the price on, over a max of 10 or under a min of 13. GLOBEX
    ''' (45.10) is marked under a min of 50, and not over a max of 40 that is not above its min.
    ''' </summary>
    <Theory>
    <InlineData(0, 10, 50, 0, True)>
    <InlineData(13, 13, 40, 40, False)>
    Public Sub PriceOutsideMinOrMaxIsMarked(ByVal AcmeMin As Double, ByVal AcmeMax As Double, ByVal GlobexMin As Double, ByVal GlobexMax As Double, ByVal GlobexMarked As Boolean)
        Dim Bar As CBar = QuotesBar(AcmeMin, AcmeMax, GlobexMin, GlobexMax)

        Assert.Equal(1, Labels(Bar)(1).Links.Count)
        Assert.Equal("Acme(ACME): ".Length, Labels(Bar)(1).Links(0).Start)
        Assert.Equal(GlobexMarked, Labels(Bar)(2).Links.Count = 1)
    End Sub

    <Fact>
    Public Sub SymbolWithoutAPageStaysUnpriced()
        Serve(".", "quotes.txt", Encoding.ASCII.GetBytes("ACME 12.34 0.52" & vbLf))
        Dim Bar As CBar = AddBar(CBar.TYPE_QUOTES, Nothing)
        Bar.Stocks.Add("ACME", "Acme")
        Bar.Stocks.Add("NOPE", "Nope")

        Refresh(Bar)

        Assert.Equal(New String() {"Acme(ACME): 12.34", "Nope(NOPE): 0"}, Titles(Bar))
    End Sub
End Class
