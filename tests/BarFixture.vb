''' <summary>
''' Bars as LoadConfig builds them: in a panel on a shown form, in g_Rows. Feeds and quote tables
''' are files that a test writes under a web root, served by the web stand-in on a free port of
''' 127.0.0.1 and reached through the proxy setting, as the program reaches it.
''' </summary>
Public MustInherit Class BarFixture
    Inherits AppFolder

    Protected ReadOnly WebRoot As String = Path.Combine(Path.GetTempPath(), "evnelor-web-" & Guid.NewGuid().ToString("N"))
    Protected ReadOnly Host As New Form
    Protected ReadOnly Owner As New Panel
    Private ReadOnly Web As WebStub.WebServer

    Protected Sub New()
        Dim Probe As New TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        Dim Port As Integer = CType(Probe.LocalEndpoint, IPEndPoint).Port
        Probe.Stop()
        Directory.CreateDirectory(WebRoot)
        Web = New WebStub.WebServer(Port, WebRoot)
        Web.Start()
        GlobalProxySelection.Select = New WebProxy("127.0.0.1", Port)
        Owner.SetBounds(0, 0, 800, 20)
        Host.Controls.Add(Owner)
        Host.Show()
        g_Rows = New CRows
        g_Rows.Add(Owner, 0, 20)
        g_Keywords.Clear()
        g_Notify = False
        g_Warn = False
    End Sub

    ''' <summary>
    ''' Writes a file that the web stand-in serves at http://host/name.
    ''' </summary>
    Protected Sub Serve(ByVal UrlHost As String, ByVal Name As String, ByVal Content As Byte())
        Directory.CreateDirectory(Path.Combine(WebRoot, UrlHost))
        File.WriteAllBytes(Path.Combine(WebRoot, UrlHost, Name), Content)
    End Sub

    Protected Shared Function Rss(ByVal ParamArray Titles() As String) As Byte()
        Dim Text As New StringBuilder("<?xml version=""1.0"" encoding=""utf-8""?><rss version=""2.0""><channel><title>T</title>")
        For Each Title As String In Titles
            Text.Append("<item><title>" & Title & "</title><description>About " & Title & "</description><link>http://www.news.example/" & Title.Length & "</link><pubDate>Tue, 15 Dec 2026 09:00:00 GMT</pubDate></item>")
        Next
        Return Encoding.UTF8.GetBytes(Text.Append("</channel></rss>").ToString())
    End Function

    Protected Function AddBar(ByVal Type As Integer, ByVal URL As String) As CBar
        Dim Bar As CBar = g_Rows(1).Bars.Add(Owner, 10, 60000, 0, 0, 10, 20, URL)
        Bar.Type = Type
        g_Rows(1).AlignBars()
        Return Bar
    End Function

    ''' <summary>
    ''' Starts the bar's download and runs the message loop until the bar is idle again.
    ''' </summary>
    Protected Shared Sub Refresh(ByVal Bar As CBar)
        Bar.UpdateSource()
        Dim Deadline As Date = Now.AddSeconds(20)
        Do Until Bar.Idle OrElse Now > Deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Assert.True(Bar.Idle, "the download did not end")
    End Sub

    Protected Shared Function Labels(ByVal Bar As CBar) As CLabels
        Return CType(Member(Bar, "m_Labels"), CLabels)
    End Function

    Protected Shared Function Titles(ByVal Bar As CBar) As String()
        Return Labels(Bar).Cast(Of LinkLabel)().Select(Function(L) L.Text).ToArray()
    End Function

    ''' <summary>
    ''' Reads a private field of CBar; a WithEvents field is stored as _Name.
    ''' </summary>
    Protected Shared Function Member(ByVal Target As Object, ByVal Name As String) As Object
        Dim Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static
        Return If(GetType(CBar).GetField(Name, Flags), GetType(CBar).GetField("_" & Name, Flags)).GetValue(Target)
    End Function

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        Host.Dispose()
        Web.Stop()
        GlobalProxySelection.Select = GlobalProxySelection.GetEmptyWebProxy
        Directory.Delete(WebRoot, True)
    End Sub
End Class
