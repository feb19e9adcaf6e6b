''' <summary>
''' CStock holds one symbol's name, price and change text and its range. CStocks keeps them in
''' insertion order, and its Item counts from 0.
''' </summary>
Public Class CStock
    Public Symbol As String
    Public Name As String
    Public Price As String
    Public Change As String
    Public Min, Max As Double
    Public LastCheck As Date

    Public Sub New(ByVal strSymbol As String, ByVal strName As String)
        Symbol = strSymbol
        Name = strName
        ' Price is a String, so this stores the text "0".
        Price = 0
        Min = 0
        Max = 0
    End Sub
End Class

Public Class CStocks
    Inherits CollectionBase

    Public Function Add(ByVal Symbol As String, ByVal Title As String) As CStock
        Dim NewStock As New CStock(Symbol, Title)

        List.Add(NewStock)
        Return NewStock
    End Function

    Default Public ReadOnly Property Item(ByVal Index As Integer) As CStock
        Get
            Return CType(List.Item(Index), CStock)
        End Get
    End Property
End Class
