''' <summary>
''' CNewsItem holds a title, description, URL and time as strings, each left Nothing when omitted.
''' CNewsItems either takes a built item or builds one from the four fields. Both paths place it by
''' the same index rule and return the stored object, so changes made through that reference show in
''' the collection.
''' </summary>
Public Class CNewsItem
    Public Title As String
    Public Description As String
    Public URL As String
    Public Time As String

    Public Sub New(Optional ByVal Title As String = Nothing, Optional ByVal Description As String = Nothing, _
            Optional ByVal URL As String = Nothing, Optional ByVal Time As String = Nothing)
        With Me
            .Title = Title
            .Description = Description
            .URL = URL
            .Time = Time
        End With
    End Sub

End Class

Public Class CNewsItems
    Inherits CollectionBase

    ''' <summary>
    ''' Index -1 appends. Any other value inserts at that 0-based list position, while Item is
    ''' 1-based, so Add(x, 0) makes x Item(1).
    ''' </summary>
    Public Function Add(ByVal BarItem As CNewsItem, Optional ByVal Index As Integer = -1) As CNewsItem
        ' Insert accepts 0 up to Count, so an Index equal to Count also appends; other values
        ' throw.
        If Index = -1 Then List.Add(BarItem) Else List.Insert(Index, BarItem)
        Return BarItem
    End Function

    Public Function Add(Optional ByVal Title As String = Nothing, Optional ByVal Description As String = Nothing, _
             Optional ByVal URL As String = Nothing, Optional ByVal Time As String = Nothing, _
             Optional ByVal Index As Integer = -1) As CNewsItem
        Dim NewsItem As New CNewsItem(Title, Description, URL, Time)

        ' Same index rule as the other Add.
        If Index = -1 Then List.Add(NewsItem) Else List.Insert(Index, NewsItem)
        Return NewsItem
    End Function

    Default Public ReadOnly Property Item(ByVal Index As Integer) As CNewsItem
        Get
            ' With three items, Item(3) reads list position 2, while Item(0) asks for position -1
            ' and throws.
            Return CType(List.Item(Index - 1), CNewsItem)
        End Get
    End Property
End Class
