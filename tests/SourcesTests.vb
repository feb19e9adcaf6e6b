''' <summary>
''' The data source dialog on the bar of settings.xml, with custom feeds in repository.xml,
''' the mail fields and stock symbols through frmSymbol.
''' </summary>
Public Class SourcesTests
    Inherits MainFixture

    ''' <summary>
    ''' Opens the dialog for bar 1 of row 1 as frmConfig does, and runs Reply in it.
    ''' </summary>
    Private Sub Edit(ByVal Reply As Action(Of frmSources))
        ' SetValues(1, 1) picks bar 1 of row 1 before the modal dialog opens. ShowDialog is handed
        ' to Answer as the action that opens the form Reply works in.
        Using Sources As New frmSources
            Sources.SetValues(1, 1)
            Answer(Reply, Sub() Sources.ShowDialog())
        End Using
    End Sub

    ''' <summary>
    ''' Fills in frmFeed, opened by Button, and confirms it with OK.
    ''' </summary>
    Private Shared Sub FeedDialog(ByVal Title As String, ByVal URL As String, ByVal Button As Action)
        Answer(Of frmFeed)(
            Sub(Feed)
                Feed.txtRssTitle.Text = Title
                Feed.txtRssUrl.Text = URL
                Feed.cmdOK.PerformClick()
            End Sub, Button)
    End Sub

    ''' <summary>
    ''' The buttons anchored to the bottom of the News and Stocks tabs stay where they can be
    ''' clicked: inside their page, and the symbol buttons above the warning sound row.
    ''' </summary>
    <Fact>
    Public Sub TabButtonsLieInsideTheirPages()
        Edit(Sub(Sources)
                 ' Each News button must lie inside tcpNews's client rectangle. The message names
                 ' any button that does not, with its bounds.
                 For Each Button As Control In {Sources.cmdAdd, Sources.cmdEdit, Sources.cmdDelete, Sources.cmdExpand, Sources.cmdCollapse}
                     Assert.True(Sources.tcpNews.ClientRectangle.Contains(Button.Bounds), Button.Name & " at " & Button.Bounds.ToString())
                 Next
                 ' The tab index matches the bar type constant, so TYPE_QUOTES selects the Stocks
                 ' page before its buttons are measured.
                 Sources.tcSourceType.SelectedIndex = CBar.TYPE_QUOTES
                 For Each Button As Control In {Sources.cmdAddSymbol, Sources.cmdEditSymbol, Sources.cmdDeleteSymbol}
                     Assert.True(Sources.tcpStocks.ClientRectangle.Contains(Button.Bounds) AndAlso Button.Bottom <= Sources.txtWarning.Top, Button.Name & " at " & Button.Bounds.ToString())
                 Next
                 Sources.cmdCancel.PerformClick()
             End Sub)
    End Sub

    <Fact>
    Public Sub CustomFeedsAreAddedEditedDeletedAndChosen()
        Edit(Sub(Sources)
                 ' Four predefined feeds are listed before any custom feed is added.
                 Assert.Equal("4 predefined feed(s)", Sources.lblStat1.Text)
                 FeedDialog("Mine", "http://www.mine.example/a.xml", Sub() Sources.cmdAdd.PerformClick())
                 FeedDialog("Other", "http://www.mine.example/b.xml", Sub() Sources.cmdAdd.PerformClick())
                 ' Node 0 is the Custom feeds folder, and new feeds are added under it.
                 Dim Custom As TreeNodeCollection = Sources.tvwSources.Nodes(0).Nodes
                 Sources.tvwSources.SelectedNode = Custom(0)
                 ' Edit replaces Mine with "Mine too". Deleting Other then leaves one custom feed.
                 FeedDialog("Mine too", "http://www.mine.example/c.xml", Sub() Sources.cmdEdit.PerformClick())
                 Sources.tvwSources.SelectedNode = Custom(1)
                 Sources.cmdDelete.PerformClick()
                 Assert.Equal("1 custom feed(s)", Sources.lblStat2.Text)
                 ' Selecting root 1, a folder rather than a feed, disables OK.
                 Sources.tvwSources.SelectedNode = Sources.tvwSources.Nodes(1)
                 Assert.False(Sources.cmdOK.Enabled)
                 Sources.tvwSources.SelectedNode = Custom(0)
                 ' OK with the custom feed selected sets the bar's URL and the title "Custom
                 ' feeds: Mine too". repository.xml then holds only the edited feed.
                 Sources.cmdOK.PerformClick()
             End Sub)

        Dim Saved As New Xml.XmlDocument
        Saved.Load(AppFile("repository.xml"))
        Assert.Equal("Mine toohttp://www.mine.example/c.xml", Saved.SelectSingleNode("/data/feeds").InnerText)
        Assert.Equal("http://www.mine.example/c.xml", g_Rows(1).Bars(1).URL)
        Assert.Equal("Custom feeds: Mine too", g_Rows(1).Bars(1).Title)
    End Sub

    <Fact>
    Public Sub MailFieldsAllowOkOnlyWhenFilled()
        Edit(Sub(Sources)
                 Sources.tcSourceType.SelectedIndex = CBar.TYPE_AUTHENTICATED
                 Sources.txtServer.Text = "127.0.0.1"
                 Sources.txtUsername.Text = "reader"
                 ' Server and user name alone leave OK disabled. The password is needed as well.
                 Assert.False(Sources.cmdOK.Enabled)
                 Sources.txtPassword.Text = "secret"
                 Sources.txtMailTitle.Text = "Inbox"
                 Sources.cmdOK.PerformClick()
             End Sub)

        With g_Rows(1).Bars(1)
            Assert.Equal(CBar.TYPE_AUTHENTICATED, .Type)
            Assert.Equal("reader", .UserName)
            Assert.Equal("Inbox", .Title)
            ' After a source is chosen, the bar is no longer idle.
            Assert.False(.Idle)
        End With
    End Sub

    ''' <summary>
    ''' A negative min becomes 0 and a max is raised to a cent above the min; a blank symbol adds
    ''' no row. The warning sound file stays as it was set.
    ''' </summary>
    <Fact>
    Public Sub SymbolsKeepTheirMinAndMaxRules()
        ' Finds the open frmSources by name, opens frmSymbol from its add button, and fills in the
        ' code, the name "Code Inc", min and max.
        Dim Symbol As Action(Of String, String, String) =
            Sub(Code, Min, Max)
                Dim Sources As frmSources = CType(Application.OpenForms("frmSources"), frmSources)
                Answer(Of frmSymbol)(
                    Sub(Dialog)
                        Dialog.cmbSymbol.Text = Code
                        Dialog.txtSymbolName.Text = Code & " Inc"
                        Dialog.txtMin.Text = Min
                        Dialog.txtMax.Text = Max
                        Dialog.cmdOK.PerformClick()
                    End Sub, Sub() Sources.cmdAddSymbol.PerformClick())
            End Sub
        ' g_WarningFile is set before the dialog opens and must come through OK unchanged.
        g_WarningFile = "/tmp/warning.wav"
        Edit(Sub(Sources)
                 Assert.Equal("/tmp/warning.wav", Sources.txtWarning.Text)
                 Sources.tcSourceType.SelectedIndex = CBar.TYPE_QUOTES
                 ' On the quotes tab with no symbols yet, OK is disabled.
                 Assert.False(Sources.cmdOK.Enabled)
                 ' ACME's min of -5 becomes 0 while its empty max stays 0. A zero max is not
                 ' raised to a cent above the min.
                 Symbol("ACME", "-5", "")
                 Symbol("GLOBEX", "10", "5")
                 Symbol(" ", "", "")
                 Sources.cmdOK.PerformClick()
             End Sub)

        With g_Rows(1).Bars(1)
            Assert.Equal(CBar.TYPE_QUOTES, .Type)
            Assert.Equal(2, .Stocks.Count)
            Assert.Equal(0, .Stocks(0).Min)
            Assert.Equal(0, .Stocks(0).Max)
            Assert.Equal("GLOBEX Inc", .Stocks(1).Name)
            Assert.Equal(10, .Stocks(1).Min)
            Assert.Equal(10.01, .Stocks(1).Max)
        End With
        Assert.Equal("/tmp/warning.wav", g_WarningFile)
    End Sub
End Class
