#Region "Imports"
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic
Imports System.Xml
Imports System.Threading
#End Region

''' <summary>
''' One download job, chosen by intType. The result goes to strFile, colMail or strStocks. Complete
''' runs its handlers on the thread that calls ThreadRoutine.
''' </summary>
Public Class CDownload
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef lpdwFlags As Integer, ByVal dwReserved As Integer) As Integer

#Region "Declarations"
    Public strFile As String
    Public strError As String
    Public colMail As New Collection
    Public strStocks() As String
    Public strURL As String
    Public strUsername As String
    Public strPassword As String
    Public intType As Integer
    ' 0 = News, 1 = Mail, 2 = Stocks
    Public strAd As String
    Public LoadAd As Boolean = False

    Public Event Complete(ByVal Success As Boolean)
#End Region

    ' Detect encoding of an XML Document
    Private Function DetectEncoding(ByVal strHeader As String) As String
        ' Takes the value of encoding="..." or encoding='...' from the XML declaration. With no
        ' match, UTF-8 is used, as XML requires of a document that declares no encoding.
        Dim objMatch As Match = Regex.Match(strHeader, _
                "encoding\s*=\s*[""'](?<1>[^""']*)", RegexOptions.IgnoreCase)
        If objMatch.Success Then
            Return objMatch.Result("$1").Trim
        End If
        Return Encoding.UTF8.WebName
    End Function

    Public Sub SetValues(ByVal URL As String, ByVal Username As String, ByVal Password As String, ByVal SrcType As Integer)
        strURL = URL
        strUsername = Username
        strPassword = Password
        intType = SrcType
    End Sub

    Public Sub ThreadRoutine()
        Dim I, Flags As Integer
        Dim I2 As Integer

        ' Thread Start!

        ' Figure out if we are connected to the internet...
        If InternetGetConnectedState(Flags, 0) = 0 Then
            ' Fails before any request is made when there is no connection.
            strError = "No internet connection available as this moment"
            RaiseEvent Complete(False)
            Exit Sub
        End If

        Select Case intType
            Case CBar.TYPE_HEADLINES
                ' Download a feed
                Dim Net As WebClient
                Dim StrRdr As StreamReader
                Dim chrBuffer() As Char
                Dim Encoder As Encoding

                ' Initialize
                strFile = Nothing
                Net = New WebClient

                ' Try to download
                Try
                    ' Upper bound 128 gives 129 characters, enough for the start of the prolog.
                    ReDim chrBuffer(128)

                    ' Discover encoding through XML header
                    StrRdr = New StreamReader(Net.OpenRead(strURL), True)
                    ' Shrinks the buffer to the characters actually read, so no trailing nulls
                    ' reach DetectEncoding. If nothing is read the array becomes empty and the
                    ' default encoding is used.
                    ReDim Preserve chrBuffer(StrRdr.ReadBlock(chrBuffer, 0, chrBuffer.Length) - 1)
                    'Discover the encoding algorithm
                    Encoder = Encoding.GetEncoding(DetectEncoding(New String(chrBuffer)))
                    ' This stream was only used to find the encoding. The feed is then downloaded
                    ' again in full and decoded with that encoding.
                    StrRdr.Close()

                    ' Get remote data with the correct encoding
                    strFile = Encoder.GetString(Net.DownloadData(strURL)).Trim

                    If LoadAd Then
                        ' Any failure here is swallowed, and the main feed still reports success.
                        Try
                            ' Discover encoding through XML header
                            StrRdr = New StreamReader(Net.OpenRead("http://www.feeds.example/rss.xml"), True)
                            ' chrBuffer keeps the length from the first read, so this read is
                            ' capped at that many characters.
                            ReDim Preserve chrBuffer(StrRdr.ReadBlock(chrBuffer, 0, chrBuffer.Length) - 1)
                            'Discover the encoding algorithm
                            Encoder = Encoding.GetEncoding(DetectEncoding(New String(chrBuffer)))
                            StrRdr.Close()

                            ' Get remote data with the correct encoding
                            strAd = Encoder.GetString(Net.DownloadData("http://www.feeds.example/rss.xml")).Trim
                        Catch ex As Exception
                            StrRdr.Close()
                        End Try
                    End If

                    Net.Dispose()
                    RaiseEvent Complete(True)
                Catch ex As Exception When TypeOf ex Is WebException OrElse TypeOf ex Is IOException OrElse TypeOf ex Is ArgumentException
                    ' A failed request, a failed read and an unknown encoding name end here; what the
                    ' Complete handlers throw does not.
                    strError = ex.Message
                    If Not IsNothing(StrRdr) Then StrRdr.Close()
                    Net.Dispose()
                    RaiseEvent Complete(False)
                End Try

            Case CBar.TYPE_AUTHENTICATED
                ' Download mail;
                Dim Pop As CPOP3

                ' First remove previous messages
                For I = 1 To colMail.Count
                    ' Always removes item 1, because a VB Collection is 1-based.
                    colMail.Remove(1)
                Next

                Pop = New CPOP3
                Try
                    Pop.Connect(strURL, strUsername, strPassword)
                    ' Messages are fetched by the numbers 1 to count. The numbers LIST returned
                    ' are not used.
                    I = Pop.ListMessages.Count
                    If I > 0 Then
                        For I2 = 1 To I Step 1
                            colMail.Add(Pop.RetrieveMessage(I2))
                        Next
                    End If

                    ' QUIT is sent only after every message has been retrieved. Any exception
                    ' reports Complete(False) instead.
                    Pop.Disconnect()
                    RaiseEvent Complete(True)
                    Return
                Catch ex As Exception
                    strError = ex.Message
                    RaiseEvent Complete(False)
                    Return
                Finally
                    Pop = Nothing
                End Try
            Case CBar.TYPE_QUOTES
                ' Download stock info
                Dim strAr() As String
                Dim Net As WebClient

                ' strURL holds the symbols separated by "|", and one quote page is fetched per
                ' symbol.
                strAr = Split(strURL, "|")
                ReDim strStocks(strAr.GetUpperBound(0))
                Net = New WebClient
                I = 0
                For I2 = 0 To strAr.GetUpperBound(0)
                    Try
                        strStocks(I2) = Encoding.Default.GetString(Net.DownloadData("http://finance.yahoo.com/q?s=" & strAr(I2) & "&d=e")).Trim(ControlChars.Cr, ControlChars.Lf)
                        I += 1
                    Catch ex As Exception
                        ' A symbol whose page fails gets an empty page, which ParseStock leaves
                        ' unpriced.
                        strStocks(I2) = String.Empty
                    End Try
                Next

                Net.Dispose()
                Net = Nothing
                RaiseEvent Complete(I > 0)
        End Select
    End Sub
End Class
