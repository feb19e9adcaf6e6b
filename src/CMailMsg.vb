''' <summary>
''' Holds one POP3 message: its number, a size, the From, To, Subject and Date header lines, and the
''' body text.
''' </summary>
Public Class CMailMsg
    Public MsgNumber As Integer
    Public MsgSize As Integer
    Public MsgFrom As String
    Public MsgTo As String
    Public MsgSubject As String
    Public MsgDate As String
    Public MsgBody As String

    Public Sub New(ByVal Number As Integer, ByVal Size As Integer)
        MsgNumber = Number
        MsgSize = Size
    End Sub
End Class
