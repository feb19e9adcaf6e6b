''' <summary>
''' The rules that settings.xml, src.dat and the trees rest on: SaveConfig then LoadConfig, the
''' clamps and defaults of LoadConfig, the depth of LoadSources and GetSiblingPosition.
''' </summary>
Public Class SettingsTests
    Inherits AppFolder

    ''' <summary>
    ''' Parent control for every row and bar, disposed after the base cleanup.
    ''' </summary>
    Private ReadOnly Owner As New Panel

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        Owner.Dispose()
    End Sub

    <Fact>
    Public Sub SaveThenLoadKeepsRowsBarsStocksAndKeywords()
        g_Rows = New CRows
        g_Keywords.Clear()
        ' The keyword holds a non-ASCII letter and is inactive, so the round trip checks both the
        ' text encoding and the Active flag.
        g_Keywords.Add("temp" & ChrW(234) & "te", False)
        Dim Row As CRow = g_Rows.Add(Owner, 0, 25)
        Row.Title = "Quotes"
        ' The second argument comes back as UpdateSpeed 120000 after the reload.
        Dim Bar As CBar = Row.Bars.Add(Owner, 40, 120000, 0, 0, 10, 25)
        Bar.Type = CBar.TYPE_QUOTES
        Bar.Title = "Stocks"
        Bar.Font = New Font("Arial", 8.25, FontStyle.Bold Or FontStyle.Italic)
        With Bar.Stocks.Add("ACME", "Acme")
            .Min = 1.5
            .Max = 20
        End With
        Dim Mail As CBar = Row.Bars.Add(Owner, 40, 120000, 0, 0, 10, 25, "127.0.0.1")
        Mail.Type = CBar.TYPE_AUTHENTICATED
        Mail.UserName = "reader"
        Mail.Password = "secret"

        Assert.True(SaveConfig())
        ' Rows are disposed and the view reloaded before LoadConfig, so every value read back
        ' comes from settings.xml.
        g_Rows.Dispose()
        LoadView()
        LoadConfig(Owner)

        Assert.Equal("temp" & ChrW(234) & "te", g_Keywords(0).Keyword)
        Assert.False(g_Keywords(0).Active)
        Assert.Equal(25, g_Rows(1).Height)
        With g_Rows(1).Bars(1)
            Assert.Equal("Stocks", .Title)
            Assert.Equal(FontStyle.Bold Or FontStyle.Italic, .Font.Style)
            Assert.Equal(8.25F, .Font.Size)
            Assert.Equal(120000, .UpdateSpeed)
            Assert.Equal(1.5, .Stocks(0).Min)
            Assert.Equal(20, .Stocks(0).Max)
        End With
        Assert.Equal("secret", g_Rows(1).Bars(2).Password)
        g_Keywords.Clear()
    End Sub

    <Fact>
    Public Sub LoadClampsValuesAndDefaultsMissingOnes()
        ' Height 99 comes back as 40, and the second row's missing height as 20, with its Top at
        ' 40 below the first row. Type 7 becomes headlines, the empty font name becomes Arial's,
        ' size 60 becomes 24, scroll speed 1 becomes 10 and the absent update speed becomes 60000.
        File.WriteAllText(AppFile("settings.xml"),
            "<settings><rows><row><height>99</height><bars><bar><type>7</type><fontname /><fontsize>60</fontsize><scrollspeed>1</scrollspeed></bar></bars></row><row /></rows></settings>")
        g_Rows = New CRows

        LoadConfig(Owner)

        Assert.Equal(40, g_Rows(1).Height)
        Assert.Equal(20, g_Rows(2).Height)
        Assert.Equal(40, g_Rows(2).Top)
        With g_Rows(1).Bars(1)
            Assert.Equal(CBar.TYPE_HEADLINES, .Type)
            Assert.Equal(New Font("Arial", 10).Name, .Font.Name)
            Assert.Equal(24, .Font.Size)
            Assert.Equal(10, .ScrollSpeed)
            Assert.Equal(60000, .UpdateSpeed)
        End With

        g_Rows.Dispose()
        ' An empty rows element still yields one default row, titled "New Row (auto)".
        File.WriteAllText(AppFile("settings.xml"), "<settings><rows /></settings>")
        LoadConfig(Owner)
        Assert.Equal("New Row (auto)", g_Rows(1).Title)
    End Sub

    <Fact>
    Public Sub SourceTreeDepthFollowsTabsAndSiblingsCountFromOne()
        ' Each leading tab adds one level, so Paris, two tabs in, is a grandchild of News. A name
        ' followed by a space and a URL makes a feed, and two such lines give the count of 2.
        File.WriteAllText(AppFile("src.dat"), "News" & vbLf & vbTab & "Europe" & vbLf & vbTab & vbTab & "Paris http://p.example/" & vbLf & "Top http://t.example/" & vbLf)
        Using Sources As New frmSources
            Sources.Show()
            Dim Roots As TreeNodeCollection = Sources.tvwSources.Nodes
            Assert.Equal("2 predefined feed(s)", Sources.lblStat1.Text)
            ' Custom feeds is always root 0, and the file's roots follow it. A feed keeps its URL
            ' in Tag, and the News folder shows image 0.
            Assert.Equal(New String() {"Custom feeds", "News", "Top"}, Roots.Cast(Of TreeNode)().Select(Function(N) N.Text).ToArray())
            Assert.Equal("http://p.example/", Roots(1).Nodes(0).Nodes(0).Tag)
            Assert.Equal(0, Roots(1).ImageIndex)
            ' GetSiblingPosition counts from 1: Top is the third root, and Europe is the first
            ' child of News.
            Assert.Equal(3, GetSiblingPosition(Roots(2)))
            Assert.Equal(1, GetSiblingPosition(Roots(1).Nodes(0)))
        End Using
    End Sub
End Class
