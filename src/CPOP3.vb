' Talks to a POP3 server over a TCP connection on port 110, one line at a time. Connect must come
' first, because it opens the stream every other method uses and then sends USER and PASS. Each
' command goes through SendData, which writes the command and reads a one-line reply. A reply not
' starting with +OK is thrown as an ApplicationException carrying the server's text. ListMessages
' and RetrieveMessage keep calling Read until a line holding only a dot.
Option Explicit On
Imports System.Net.Sockets
Imports System.Text

Public Class CPOP3

    Private Client As New TcpClient()
    Private NetStream As NetworkStream

    ''' <summary>
    ''' Reads one byte at a time until a line feed or the end of the stream, so the result keeps its
    ''' CR LF. A closed stream yields an empty string.
    ''' </summary>
    Private Function Read() As String
        Dim MyReadBuffer(0) As [Byte]
        Dim MyCompleteMessage(4095) As [Byte]
        Dim Number As Integer
        Dim intI As Integer
        While True
            Number = NetStream.Read(MyReadBuffer, 0, 1)
            If Not Number = 1 Then Exit While
            ' A line longer than the buffer doubles it.
            If intI > MyCompleteMessage.GetUpperBound(0) Then ReDim Preserve MyCompleteMessage(intI * 2)
            MyCompleteMessage(intI) = MyReadBuffer(0)
            intI += 1
            If MyReadBuffer(0) = 10 Then Exit While
        End While

        Return Encoding.ASCII.GetString(MyCompleteMessage, 0, intI)
    End Function

    Private Sub Write(ByVal strData As String)
        ' Characters outside ASCII, for example in a password, are sent as question marks.
        Dim MyData As Byte() = Encoding.ASCII.GetBytes(strData)
        NetStream.Write(MyData, 0, MyData.Length)
    End Sub

    Private Function SendData(ByVal strData As String) As String
        Write(strData)
        Return Read()
    End Function

    Public Sub Connect(ByVal Svr As String, ByVal Usr As String, ByVal Pwd As String)
        Dim NewMessage As String

        'Connect
        Client.Connect(Svr, 110)
        ' Every reply check below takes Substring(0, 3). A reply shorter than three characters,
        ' such as the empty string of a closed stream, throws ArgumentOutOfRangeException rather
        ' than the ApplicationException.
        NetStream = Client.GetStream()

        'Get initial response
        NewMessage = Read()

        'Verify
        If Not NewMessage.Substring(0, 3) = "+OK" Then
            Throw New ApplicationException(NewMessage)
        End If

        'Send the username
        NewMessage = SendData("USER " & Usr & ControlChars.CrLf)

        'Verify
        If Not NewMessage.Substring(0, 3) = "+OK" Then
            Throw New ApplicationException(NewMessage)
        End If

        'Send the password
        NewMessage = SendData("PASS " & Pwd & ControlChars.CrLf)

        'Verify
        If Not NewMessage.Substring(0, 3) = "+OK" Then
            Throw New ApplicationException(NewMessage)
        End If
    End Sub

    Public Sub Disconnect()
        Dim NewMessage As String

        'End the session
        NewMessage = SendData("QUIT" & ControlChars.CrLf)
        ' The socket is closed before the reply is checked, so it is closed even when the reply is
        ' an error.
        Client.Close()

        'Check response
        If Not NewMessage.Substring(0, 3) = "+OK" Then
            Throw New ApplicationException(NewMessage)
        End If
    End Sub

    Public Function DeleteMsg(ByVal MsgNumber As Integer) As String
        Dim NewMessage As String

        'Delete the message
        NewMessage = SendData("DELE " & MsgNumber & ControlChars.CrLf)

        'Check response
        If Not NewMessage.Substring(0, 3) = "+OK" Then
            Throw New ApplicationException(NewMessage)
        End If
        Return NewMessage
    End Function

    Public Function ListMessages() As Collection
        Dim NewMessage As String
        Dim Messages As New Collection
        Dim split() As String

        'List available messages
        NewMessage = SendData("LIST" & ControlChars.CrLf)

        'Check response
        If Not NewMessage.Substring(0, 3) = "+OK" Then
            Throw New ApplicationException(NewMessage)
        End If

        ' Read the list until we reach the terminating dot
        While True
            NewMessage = Read()
            ' Each entry reads like "2 1450" plus CR LF. Integer.Parse accepts the trailing CR LF
            ' as white space, giving message 2 with size 1450.
            If NewMessage = "." & ControlChars.CrLf Then Return Messages

            split = NewMessage.Split(" "c)
            Messages.Add(New CMailMsg(Integer.Parse(split(0)), Integer.Parse(split(1))))
        End While
    End Function

    Public Function RetrieveMessage(ByVal MsgNumber As Integer) As CMailMsg
        Dim NewMessage As String
        Dim Body As Boolean = False
        Dim Message As New CMailMsg(MsgNumber, 0)

        NewMessage = SendData("RETR " & MsgNumber.ToString() + ControlChars.CrLf)

        'Check response
        If Not NewMessage.Substring(0, 3) = "+OK" Then
            Throw New ApplicationException(NewMessage)
        End If

        While True
            NewMessage = Read()
            If NewMessage = "." & ControlChars.CrLf Then Return Message
            ' The stream ended before the terminating dot.
            If NewMessage.Length = 0 Then Throw New ApplicationException("The server closed the connection")
            ' A leading dot was doubled by the server.
            If NewMessage.StartsWith(".") Then NewMessage = NewMessage.Substring(1)

            ' Header lines are kept whole, name included, and Trim removes the CR LF. Only lines
            ' starting with these exact-case names are kept. Other headers and continuation lines
            ' are dropped until the blank line turns on Body.
            If Body Then
                ' Body lines keep their CR LF, so the body keeps its line breaks.
                Message.MsgBody &= NewMessage
            ElseIf NewMessage.StartsWith("From: ") Then
                Message.MsgFrom = NewMessage.Trim()
            ElseIf NewMessage.StartsWith("To: ") Then
                Message.MsgTo = NewMessage.Trim()
            ElseIf NewMessage.StartsWith("Subject: ") Then
                Message.MsgSubject = NewMessage.Trim()
            ElseIf NewMessage.StartsWith("Date: ") Then
                Message.MsgDate = NewMessage.Trim()
            ElseIf NewMessage = ControlChars.CrLf Then
                Body = True
            End If
        End While
    End Function

End Class
