''' <summary>
''' What the mouse and the bar menu do with the items of a bar.
''' </summary>
Public Class ActionTests
    Inherits BarFixture

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from this bar, freshly
    ''' loaded with the items First and Second.
    ''' </summary>
    Private ReadOnly Bar As CBar

    Public Sub New()
        Serve("www.news.example", "top.xml", Rss("First", "Second"))
        Bar = AddBar(CBar.TYPE_HEADLINES, "http://www.news.example/top.xml")
        Refresh(Bar)
        Assert.Equal(New String() {"First", "Second"}, Titles(Bar))
    End Sub

    ''' <summary>
    ''' Index is 0-based into the bar's private m_MenuItems array.
    ''' </summary>
    Private Function MenuItem(ByVal Index As Integer) As MenuItem
        Return CType(Member(Bar, "m_MenuItems"), MenuItem())(Index)
    End Function

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub HoverFillsTheTipAndPlacesItByTheLabel(ByVal AtBottom As Boolean)
        ' Labels are counted from 1 here: label 2 carries Second, as the tip's title shows.
        Dim Label As LinkLabel = Labels(Bar)(2)
        ' g_UseBottom is global, so it is set back to False below to keep it from leaking into
        ' later tests.
        g_UseBottom = AtBottom

        Handler(Bar, "Label_MouseEnter", Label, EventArgs.Empty)

        ' m_Tip is read with no target object because the shared tip is a static field of CBar.
        Dim Tip As CSuperTip = CType(Member(Nothing, "m_Tip"), CSuperTip)
        Assert.Equal("Second", Tip.Title)
        Assert.Equal("About Second", Tip.Description)
        Assert.Equal("Tue, 15 Dec 2026 09:00:00 GMT", Tip.Time)
        Dim LabelTop As Integer = Label.PointToScreen(Point.Empty).Y
        ' With g_UseBottom the tip sits right above the label, its top at the label's screen top
        ' minus the tip's height; otherwise it starts at the label's bottom.
        Assert.Equal(If(AtBottom, LabelTop - Tip.Height, LabelTop + Label.Height), Tip.Top)
        g_UseBottom = False
        ' A tip built from the same texts must come out as tall as the hovered one.
        Using Made As New CSuperTip(Tip.Title, Tip.Description, Tip.Time)
            Assert.Equal(Tip.Height, Made.Height)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickAndOpenInBrowserLaunchTheLink()
        ' Clears the launch log so Launched returns only the URLs of this test.
        ForgetLaunches()

        Handler(Bar, "Label_DoubleClick", Labels(Bar)(2), EventArgs.Empty)
        Assert.Equal(New String() {"http://www.news.example/6"}, Launched())
        ' m_PopedItem marks the item the menu was opened on; item 1 is First, so its link /5 is
        ' the one launched.
        GetType(CBar).GetField("m_PopedItem", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Bar, 1)
        MenuItem(0).PerformClick()
        Assert.Equal(New String() {"http://www.news.example/5"}, Launched())
    End Sub

    <Fact>
    Public Sub AddToRepositoryAppendsTheItem()
        ' Item 2 is Second, so its title and its link /6 are what the repository file must hold.
        GetType(CBar).GetField("m_PopedItem", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Bar, 2)

        MenuItem(1).PerformClick()

        Dim Saved As New Xml.XmlDocument
        Saved.Load(AppFile("repository.xml"))
        Dim Item As Xml.XmlNode = Saved.SelectSingleNode("/data/headlines/item")
        Assert.Equal("Second", Item("title").InnerText)
        Assert.Equal("http://www.news.example/6", Item("url").InnerText)
    End Sub

    <Fact>
    Public Sub PauseSuspendAndUpdateNowFromTheMenu()
        ' An update is already scheduled when the bar is suspended; it must not run.
        Bar.UpdateSpeed = 100
        ' A changed feed is served so that any update that still ran would show up as the title
        ' Newer.
        Serve("www.news.example", "top.xml", Rss("Newer"))
        MenuItem(3).PerformClick()
        MenuItem(4).PerformClick()
        Assert.True(Bar.PauseScroll)
        Assert.True(Bar.SuspendUpdate)
        Dim Left As Integer = Labels(Bar)(1).Left
        Dim Deadline As Date = Now.AddMilliseconds(500)
        Do Until Now > Deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        ' After 500 ms of message loop the first label has not moved, so scrolling stopped, and
        ' the old titles prove the update did not run.
        Assert.Equal(Left, Labels(Bar)(1).Left)
        Assert.True(Bar.Idle)
        Assert.Equal(New String() {"First", "Second"}, Titles(Bar))

        MenuItem(6).PerformClick()
        ' The item stays disabled while the download runs and comes back as Update now once the
        ' bar is idle.
        Assert.False(MenuItem(6).Enabled)
        Refresh(Bar)

        Assert.Equal(New String() {"Newer"}, Titles(Bar))
        Assert.True(MenuItem(6).Enabled)
        Assert.Equal("Update now", MenuItem(6).Text)
    End Sub

    <Fact>
    Public Sub DragMovesTheLabelsByHand()
        Dim Label As LinkLabel = Labels(Bar)(1)
        Dim Left As Integer = Label.Left
        Dim SecondLeft As Integer = Labels(Bar)(2).Left

        ' Pressing at x 50 and moving to x 20 drags the label 30 pixels left.
        Handler(Bar, "Label_MouseDown", Label, New MouseEventArgs(MouseButtons.Left, 1, 50, 5, 0))
        Handler(Bar, "Label_MouseMove", Label, New MouseEventArgs(MouseButtons.Left, 0, 20, 5, 0))
        Application.DoEvents()
        Assert.Equal(Left - 30, Label.Left)
        Handler(Bar, "Label_MouseUp", Label, New MouseEventArgs(MouseButtons.Left, 1, 20, 5, 0))

        ' After the button is released the second label has moved by the same 30 pixels.
        Assert.Equal(SecondLeft - 30, Labels(Bar)(2).Left)
    End Sub

    ''' <summary>
    ''' The button goes down after the download thread stopped waiting and before the rebuild ran.
    ''' </summary>
    <Fact>
    Public Sub RebuildDuringADragLeavesTheNextDownloadFree()
        Handler(Bar, "Label_MouseDown", Labels(Bar)(1), New MouseEventArgs(MouseButtons.Left, 1, 50, 5, 0))
        ' The completion handler is called directly while the button is still down.
        Handler(Bar, "DownloadCompleteHandler", True)
        Serve("www.news.example", "top.xml", Rss("Later"))

        Refresh(Bar)

        Assert.Equal(New String() {"Later"}, Titles(Bar))
    End Sub

    <Fact>
    Public Sub UpdateTimerRefreshesTheBar()
        ' No UpdateSource call is made here, so only the 100 ms update timer can bring in the
        ' title Later within the 20 s deadline.
        Serve("www.news.example", "top.xml", Rss("Later"))
        Bar.UpdateSpeed = 100

        Dim Deadline As Date = Now.AddSeconds(20)
        Do Until Titles(Bar)(0) = "Later" OrElse Now > Deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop

        Assert.Equal(New String() {"Later"}, Titles(Bar))
    End Sub
End Class
