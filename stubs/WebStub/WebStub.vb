' Stand-in for the web servers that EvneLor names (the ad feed's host, the feeds of src.dat and
' finance.yahoo.com's quote pages). It listens on 127.0.0.1 at the port it is given and answers
' GET requests in proxy form (absolute URL, as sent through EvneLor's proxy setting) and in plain
' form (Host header). /q?s=SYM on finance.yahoo.com gets a quote page computed from quotes.txt
' (lines "SYM price change"); any other URL gets the file ROOT/host/path, or 404.
' Usage: WebStub.exe PORT [ROOT], ROOT defaulting to the folder stubs/web.

Public Class WebServer
    Private ReadOnly m_Root As String
    Private ReadOnly m_Listener As TcpListener

    Public Sub New(ByVal Port As Integer, ByVal Root As String)
        m_Root = Root
        m_Listener = New TcpListener(IPAddress.Loopback, Port)
    End Sub

    ''' <summary>
    ''' Starts listening and answers each connection on a thread of its own.
    ''' </summary>
    Public Sub Start()
        m_Listener.Start()
        Dim Accepter As New Threading.Thread(AddressOf AcceptLoop)
        Accepter.IsBackground = True
        Accepter.Start()
    End Sub

    Public Sub [Stop]()
        m_Listener.Stop()
    End Sub

    Private Sub AcceptLoop()
        Do
            Dim Client As TcpClient
            Try
                Client = m_Listener.AcceptTcpClient()
            Catch ex As SocketException
                Exit Do
            Catch ex As ObjectDisposedException
                Exit Do
            End Try
            Dim Worker As New Threading.Thread(Sub() Answer(Client))
            Worker.IsBackground = True
            Worker.Start()
        Loop
    End Sub

    Private Sub Answer(ByVal Client As TcpClient)
        Using Client
            Dim Stream As NetworkStream = Client.GetStream()
            Dim Reader As New StreamReader(Stream, Encoding.ASCII)
            Dim RequestLine As String = Reader.ReadLine()
            Dim Host As String = ""
            Dim Line As String = Reader.ReadLine()
            Do While Not String.IsNullOrEmpty(Line)
                If Line.StartsWith("Host:", StringComparison.OrdinalIgnoreCase) Then Host = Line.Substring(5).Trim()
                Line = Reader.ReadLine()
            Loop
            If RequestLine Is Nothing Then Return
            Dim Target As String = RequestLine.Split(" "c)(1)
            Dim Url As Uri = If(Target.StartsWith("http://"), New Uri(Target), New Uri("http://" & Host & Target))
            Dim Body As Byte() = Respond(Url.Host.ToLowerInvariant(), Url.AbsolutePath, Url.Query)
            Dim Head As String = If(Body Is Nothing, "HTTP/1.1 404 Not Found", "HTTP/1.1 200 OK")
            If Body Is Nothing Then Body = Encoding.ASCII.GetBytes("Not found")
            Head &= vbCrLf & "Content-Length: " & Body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf
            Stream.Write(Encoding.ASCII.GetBytes(Head), 0, Head.Length)
            Stream.Write(Body, 0, Body.Length)
        End Using
    End Sub

    ''' <summary>
    ''' The body for a URL, or Nothing for 404.
    ''' </summary>
    Private Function Respond(ByVal Host As String, ByVal UrlPath As String, ByVal Query As String) As Byte()
        If Host = "finance.yahoo.com" AndAlso UrlPath = "/q" Then
            Dim Page As String = QuotePage(QueryValue(Query, "s"))
            Return If(Page Is Nothing, Nothing, Encoding.ASCII.GetBytes(Page))
        End If
        Dim FilePath As String = Path.Combine(m_Root, Host, Uri.UnescapeDataString(UrlPath).TrimStart("/"c))
        If Not File.Exists(FilePath) Then Return Nothing
        Return File.ReadAllBytes(FilePath)
    End Function

    Private Shared Function QueryValue(ByVal Query As String, ByVal Name As String) As String
        For Each Pair As String In Query.TrimStart("?"c).Split("&"c)
            If Pair.StartsWith(Name & "=") Then Return Uri.UnescapeDataString(Pair.Substring(Name.Length + 1))
        Next
        Return ""
    End Function

    ''' <summary>
    ''' A quote page for Symbol from quotes.txt, in the form that CBar.ParseStock reads: the price in
    ''' the second tabledata1 cell, then an Up or Down arrow and "change (percent%)". Nothing when the
    ''' symbol is not in the table.
    ''' </summary>
    Public Function QuotePage(ByVal Symbol As String) As String
        Dim Table As String = Path.Combine(m_Root, "quotes.txt")
        If Not File.Exists(Table) Then Return Nothing
        For Each Line As String In File.ReadAllLines(Table)
            Dim Fields As String() = Line.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If Fields.Length = 3 AndAlso String.Equals(Fields(0), Symbol, StringComparison.OrdinalIgnoreCase) Then
                Dim Price As Double = Double.Parse(Fields(1), Globalization.CultureInfo.InvariantCulture)
                Dim Change As Double = Double.Parse(Fields(2), Globalization.CultureInfo.InvariantCulture)
                Dim Percent As Double = Change / (Price - Change) * 100
                Dim Inv As IFormatProvider = Globalization.CultureInfo.InvariantCulture
                Return "<html><body><h1>" & Fields(0).ToUpperInvariant() & "</h1>" & vbCrLf & _
                    "<table class=""yfnc_datamodoutline1""><tr><td><table>" & vbCrLf & _
                    "<tr><th>Trade Time:</th><td class=""yfnc_tabledata1"">" & Now.ToString("h:mmtt", Inv) & "</td></tr>" & vbCrLf & _
                    "<tr><th>Last Trade:</th><td class=""yfnc_tabledata1""><b>" & Price.ToString("0.00", Inv) & "</b></td></tr>" & vbCrLf & _
                    "<tr><th>Change:</th><td class=""yfnc_tabledata1""><img alt=""" & If(Change < 0, "Down", "Up") & """ src=""arrow.gif""> <b>" & _
                    Math.Abs(Change).ToString("0.00", Inv) & " (" & Math.Abs(Percent).ToString("0.00", Inv) & "%)</b></td></tr>" & vbCrLf & _
                    "</table></td></tr></table>" & vbCrLf & "</body></html>" & vbCrLf
            End If
        Next
        Return Nothing
    End Function
End Class

Module Program
    Sub Main(ByVal Args As String())
        Dim Root As String = If(Args.Length > 1, Args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "web"))
        Dim Server As New WebServer(Integer.Parse(Args(0)), Path.GetFullPath(Root))
        Server.Start()
        Console.WriteLine("Serving " & Path.GetFullPath(Root) & " on 127.0.0.1:" & Args(0))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
