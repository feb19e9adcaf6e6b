''' <summary>
''' The mail bar against dovecot (stubs/serve.sh: user reader, password secret), the
''' ParseFile rules for subjects and senders, and CPOP3's refusals.
''' </summary>
Public Class MailTests
    Inherits BarFixture

    <Fact>
    Public Sub MailBarShowsSubjectsAndRepliesToTheSender()
        Dim Bar As CBar = AddBar(CBar.TYPE_AUTHENTICATED, "127.0.0.1")
        Bar.UserName = "reader"
        Bar.Password = "secret"

        Refresh(Bar)

        Assert.Equal(New String() {"Lunch on Friday?", "Quarterly report", "Your order has shipped"}, Titles(Bar))
        ' For mail, the item URL holds the sender address and Time holds the whole Date header
        ' line.
        Assert.Equal("alice@mail.example", Bar.Items(1).URL)
        Assert.Equal("Date: Mon, 14 Dec 2026 10:15:00 +0000", Bar.Items(1).Time)
        ' Earlier launches are forgotten, so the only launch seen is the mailto: one made by the
        ' double click.
        ForgetLaunches()
        Handler(Bar, "Label_DoubleClick", Labels(Bar)(1), EventArgs.Empty)
        Assert.Equal(New String() {"mailto:alice@mail.example"}, Launched())
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsTheServersAnswer()
        Dim Bar As CBar = AddBar(CBar.TYPE_AUTHENTICATED, "127.0.0.1")
        Bar.UserName = "reader"
        Bar.Password = "wrong"

        Refresh(Bar)

        Assert.Equal(New String() {"Error: download failed"}, Titles(Bar))
        ' The server's -ERR line is passed through unchanged as the item's description.
        Assert.StartsWith("-ERR", Bar.Items(1).Description)
    End Sub

    <Fact>
    Public Sub ShortSubjectIsNoTitleAndSenderLosesItsSpaces()
        Dim Bar As CBar = AddBar(CBar.TYPE_AUTHENTICATED, "127.0.0.1")
        Dim Msg As New CMailMsg(1, 0)
        Msg.MsgSubject = "Subject:"
        Msg.MsgFrom = "From: Ann <ann@mail.example>"
        Msg.MsgTo = "To: reader@mail.example"
        ' The message goes straight into the private download's mail collection, so no server is
        ' contacted.
        Dim Download As CDownload = CType(Member(Bar, "m_Download"), CDownload)
        Download.colMail.Add(Msg)
        ' A thread that returns at once is started and stored in m_Thread before the completion
        ' handler is called.
        Dim Finished As New Threading.Thread(Sub() Return)
        Finished.Start()
        GetType(CBar).GetField("m_Thread", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Bar, Finished)

        Handler(Bar, "DownloadCompleteHandler", True)

        Assert.Equal("<No Title>", Bar.Items(1).Title)
        Assert.Equal("Ann<ann@mail.example>", Bar.Items(1).URL)
    End Sub

    ''' <summary>
    ''' A POP3 server on 127.0.0.2 (dovecot holds port 110 of 127.0.0.1) that takes one connection
    ''' and answers it with Talk; the caller stops it.
    ''' </summary>
    Private Shared Function Server(ByVal Talk As Action(Of StreamReader, StreamWriter)) As TcpListener
        Dim Listener As New TcpListener(IPAddress.Parse("127.0.0.2"), 110)
        Listener.Start()
        ' The peer thread accepts one client and disposes it when Talk returns, which closes the
        ' connection on the client.
        Dim Peer As New Threading.Thread(
            Sub()
                Using Client As TcpClient = Listener.AcceptTcpClient()
                    Talk(New StreamReader(Client.GetStream(), Encoding.ASCII), New StreamWriter(Client.GetStream(), Encoding.ASCII) With {.AutoFlush = True, .NewLine = vbCrLf})
                End Using
            End Sub)
        Peer.Start()
        Return Listener
    End Function

    ''' <summary>
    ''' The server lists one message and closes the connection in the middle of it.
    ''' </summary>
    <Fact>
    Public Sub ConnectionClosedDuringAMessageFailsTheDownload()
        Dim Peer As TcpListener = Server(
            Sub(Reader, Writer)
                ' After the greeting, each command read gets one reply: +OK for USER, +OK for
                ' PASS, +OK for the third command, then a listing of message 1 with 40 bytes ended
                ' by ".", and finally a retrieval that stops after its Subject line. Talk then
                ' returns and the socket closes.
                Writer.WriteLine("+OK")
                For Each Reply As String In {"+OK", "+OK", "+OK" & vbCrLf & "1 40" & vbCrLf & ".", "+OK" & vbCrLf & "Subject: Cut off"}
                    Reader.ReadLine()
                    Writer.WriteLine(Reply)
                Next
            End Sub)
        Dim Bar As CBar = AddBar(CBar.TYPE_AUTHENTICATED, "127.0.0.2")
        Try
            Refresh(Bar)
        Finally
            Peer.Stop()
        End Try

        Assert.Equal(New String() {"Error: download failed"}, Titles(Bar))
        ' The cut-off retrieval surfaces as this fixed description, not as a server reply.
        Assert.Equal("The server closed the connection", Bar.Items(1).Description)
    End Sub

    ''' <summary>
    ''' The server answers +OK until the step RefuseAt (0 the greeting, 1 USER, 2 PASS), which it
    ''' answers with -ERR.
    ''' </summary>
    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    <InlineData(2)>
    Public Sub ConnectThrowsTheReplyThatIsNotOk(ByVal RefuseAt As Integer)
        Dim Peer As TcpListener = Server(
            Sub(Reader, Writer)
                ' Stage 0 is the greeting, sent without a read. Each later stage reads a command
                ' first. For RefuseAt 2: +OK greeting, read USER, +OK, read PASS, then "-ERR
                ' refused at 2".
                For Stage As Integer = 0 To RefuseAt
                    If Stage > 0 Then Reader.ReadLine()
                    Writer.WriteLine(If(Stage = RefuseAt, "-ERR refused at " & Stage, "+OK"))
                Next
                ' One more read keeps the connection open until the client sends something or
                ' closes after the refusal.
                Reader.ReadLine()
            End Sub)
        Try
            ' Connect is called directly, without a bar, so the refusing line arrives as the
            ' exception message.
            Dim Refusal As ApplicationException = Assert.Throws(Of ApplicationException)(Sub() Call New CPOP3().Connect("127.0.0.2", "reader", "secret"))
            Assert.StartsWith("-ERR refused at " & RefuseAt, Refusal.Message)
        Finally
            Peer.Stop()
        End Try
    End Sub
End Class
