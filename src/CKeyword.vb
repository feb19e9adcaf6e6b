''' <summary>
''' CKeyword pairs a keyword with an active flag; CKeywords stores them in insertion order, with Add
''' building and appending each one and the indexer casting stored entries back.
''' </summary>
Public Class CKeyword
    Public Keyword As String
    Public Active As Boolean

    Public Sub New(ByVal strKeyword As String, ByVal bActive As Boolean)
        Keyword = strKeyword
        Active = bActive
    End Sub
End Class

''' <summary>
''' Unlike CBars and CRows, Item here is 0-based.
''' </summary>
Public Class CKeywords
    Inherits CollectionBase

#Region "New"
    Public Function Add(ByVal Keyword As String, ByVal Active As Boolean) As CKeyword
        Dim NewKeyword As New CKeyword(Keyword, Active)

        List.Add(NewKeyword)
        Return NewKeyword
    End Function
#End Region

    Default Public ReadOnly Property Item(ByVal Index As Integer) As CKeyword
        Get
            ' An index below 0, or at Count or above, throws from the underlying list.
            Return CType(List.Item(Index), CKeyword)
        End Get
    End Property
End Class
