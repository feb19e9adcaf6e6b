''' <summary>
''' The search bar and the tray menu of frmMain, loaded as the start loads it.
''' </summary>
Public Class MainFormTests
    Inherits MainFixture

    Public Sub New()
        ' xUnit builds a new instance for each test, so each test starts with no recorded
        ' launches.
        ForgetLaunches()
    End Sub

    <Fact>
    Public Sub SearchBarOpensTheChosenEngineWithTheText()
        ' Showing the search bar moves pnlRows down to the combo's bottom. Hiding it again puts
        ' pnlRows back at top 0.
        Main.mnuSearchBar.PerformClick()
        Assert.True(Main.cmbSearch.Visible)
        Assert.Equal(Main.cmbSearch.Bottom, Main.pnlRows.Top)

        Main.cmbSearch.Text = "rain"
        ' Enter searches with the engine checked at the start, here the encyclopedia.
        Handler(Main, "cmbSearch_KeyDown", Main.cmbSearch, New KeyEventArgs(Keys.Enter))
        Assert.Equal(New String() {"http://www.encyclopedia.example/search?q=rain"}, Launched())
        ' Choosing menu item 0 searches again with that engine and leaves it checked, as asserted
        ' further down.
        Main.mnuSearch.MenuItems(0).PerformClick()
        Assert.Equal(New String() {"http://www.search.example/?q=rain"}, Launched())
        Main.cmbSearch.Text = " "
        ' Whitespace-only text launches nothing, even from the toolbar button.
        Handler(Main, "tlbSearch_ButtonClick", Main.tlbSearch, Nothing)
        Assert.Empty(Launched())

        Assert.True(Main.mnuSearch.MenuItems(0).Checked)
        Assert.False(Main.mnuSearch.MenuItems(3).Checked)
        ' Each search adds its text to the combo's list, duplicates included.
        Assert.Equal(New Object() {"rain", "rain"}, Main.cmbSearch.Items.Cast(Of Object)().ToArray())
        Main.mnuSearchBar.PerformClick()
        Assert.False(Main.cmbSearch.Visible)
        Assert.Equal(0, Main.pnlRows.Top)
    End Sub

    <Fact>
    Public Sub TrayMenuAlignsHidesHelpsAndExitSaves()
        ' Bottom alignment puts the form's bottom on the primary screen's bottom.
        Main.mnuAlignBottom.PerformClick()
        Assert.Equal(Screen.PrimaryScreen.Bounds.Bottom, Main.Bottom)
        Assert.True(Main.mnuAlignBottom.Checked)
        ' mnuMinMax toggles visibility, and its caption reads Show while the form is hidden.
        Main.mnuMinMax.PerformClick()
        Assert.False(Main.Visible)
        Assert.Equal("Show", Main.mnuMinMax.Text)
        Main.mnuMinMax.PerformClick()
        Assert.True(Main.Visible)
        Main.mnuAlignTop.PerformClick()
        Assert.Equal(0, Main.Top)
        Main.mnuHelpPage.PerformClick()
        Assert.Equal(New String() {"http://www.helpdesk.example"}, Launched())

        ' g_UseBottom is set so that the settings written by Exit must hold <bottom>true</bottom>.
        ' Exit also empties g_Rows.
        g_UseBottom = True
        Try
            Main.mnuExit.PerformClick()
        Finally
            ' CBar.m_Closing is shared, so it is reset for later tests.
            CBar.m_Closing = False
            ' Application.Exit posts a quit message here; a loop of its own takes it, so that
            ' later tests can show dialogs. The timer ends the loop should none be waiting.
            Using Spare As New Form, Timer As New Timer With {.Interval = 1000}
                AddHandler Timer.Tick, Sub() Spare.Close()
                Timer.Start()
                Spare.ShowDialog()
            End Using
        End Try

        Assert.Contains("<bottom>true</bottom>", File.ReadAllText(AppFile("settings.xml")))
        Assert.Equal(0, g_Rows.Count)
    End Sub

    <Fact>
    Public Sub ConnectionDialogSetsTheProxy()
        Answer(Of frmConnection)(
            Sub(Dialog)
                Dialog.chkUseProxy.Checked = True
                Dialog.txtProxyAddress.Text = "127.0.0.1"
                Dialog.txtProxyPort.Text = "8081"
                Dialog.cmdOK.PerformClick()
            End Sub,
            Sub() Main.mnuConnection.PerformClick())

        ' OK applies the proxy globally at once, and SaveConfig then writes its port.
        Assert.True(g_UseProxy)
        Assert.Equal(New Uri("http://127.0.0.1:8081"), CType(GlobalProxySelection.Select, WebProxy).Address)
        SaveConfig()
        Assert.Contains("<proxyport>8081</proxyport>", File.ReadAllText(AppFile("settings.xml")))

        ' With the proxy off and the port box emptied, the port stays.
        Answer(Of frmConnection)(
            Sub(Dialog)
                Dialog.chkUseProxy.Checked = False
                Dialog.txtProxyPort.Text = ""
                Dialog.cmdOK.PerformClick()
            End Sub,
            Sub() Main.mnuConnection.PerformClick())
        Assert.False(g_UseProxy)
        Assert.Equal(8081, g_ProxyPort)
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersionAndOpensItsLink()
        Answer(Of frmAbout)(
            Sub(Dialog)
                Assert.Equal("version 1.0.0", Dialog.lblVersion.Text)
                Handler(Dialog, "lnkURL_LinkClicked", Dialog.lnkURL, Nothing)
                Dialog.cmdOK.PerformClick()
            End Sub,
            Sub() Main.mnuAbout.PerformClick())

        Assert.Equal(New String() {"http://www.headline-reader.example"}, Launched())
    End Sub
End Class
