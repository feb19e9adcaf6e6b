' Lays out rows of bars inside an owner control. CRow spreads its bars side by side across the
' owner's width and moves them when its Top or Height changes. CRows stacks rows one under another
' and sets the owner's height to the bottom of the last row. Removing a row disposes its bars
' before later rows move up.
#Region "Imports"
Imports System.Windows.Forms
#End Region

Public Class CBars
    Inherits CollectionBase

    Public Function Add(ByVal Bar As CBar) As CBar
        List.Add(Bar)
        Return Bar
    End Function

    Public Function Add(ByRef Owner As Control, ByVal ScrollSpeed As Integer, ByVal UpdateSpeed As Integer, ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer, Optional ByVal URL As String = Nothing) As CBar
        Dim NewBar As New CBar(Owner, ScrollSpeed, UpdateSpeed, Left, Top, Width, Height, URL)

        List.Add(NewBar)
        Return NewBar
    End Function

    Public Function Remove(ByVal Index As Integer) As Boolean
        ' Index counts from 1. An index outside 1 to Count returns False and removes nothing.
        If Index > Count Or Index < 1 Then Return False
        RemoveAt(Index - 1)
        Return True
    End Function

    Default Public ReadOnly Property Item(ByVal Index As Integer) As CBar
        Get
            Return CType(List.Item(Index - 1), CBar)
        End Get
    End Property
End Class

Public Class CRow
    Private WithEvents m_Owner As Control
    Private m_Height As Integer = 20
    Private m_Bars As CBars = New CBars
    Private m_Title As String
    Private m_Top As Integer
    Private m_Width As Integer
    Private m_Panel As New Panel

    Public Sub New(ByRef Owner As Control, ByVal Top As Integer, ByVal Height As Integer)
        m_Owner = Owner
        m_Top = Top
        m_Height = Height
    End Sub

    Public Sub AlignBars()
        Dim I, Wid As Integer
        Dim Adjust As Integer

        ' Adjust widths to number of bars
        If m_Bars.Count > 0 Then
            ' Wid is the owner's width split evenly and rounded to an Integer. Every bar but the
            ' last is 2 pixels narrower, leaving a 2-pixel gap. With width 301 and 3 bars, Wid is
            ' 100, so the bars sit at 0, 100 and 200 with widths 98, 98 and 100, and the last ends
            ' at 300.
            Wid = m_Owner.Width / m_Bars.Count
            Adjust = 2
            For I = 1 To m_Bars.Count
                If I = m_Bars.Count Then Adjust = 0
                If I = 1 Then
                    m_Bars(I).SetBounds(0, m_Top, Wid - Adjust, m_Height, BoundsSpecified.All)
                Else
                    m_Bars(I).SetBounds(m_Bars(I - 1).Right + 2, m_Top, Wid - Adjust, m_Height, BoundsSpecified.All)
                End If
            Next
        End If
    End Sub

    Public ReadOnly Property Bars() As CBars
        Get
            Return m_Bars
        End Get
    End Property

    Public Property Height() As Integer
        Get
            Return m_Height
        End Get
        Set(ByVal Value As Integer)
            Dim Bar As CBar

            ' Heights outside 20 to 40 are ignored without error.
            If Value >= 20 And Value <= 40 Then
                ' Avoid unnecessary loops
                If m_Height = Value Then Return

                m_Height = Value
                For Each Bar In m_Bars
                    Bar.Height = m_Height
                Next
            End If
        End Set
    End Property


    Public Property Title() As String
        Get
            Return m_Title
        End Get
        Set(ByVal Value As String)
            m_Title = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter discards its value, so the owner stays the one given to the constructor.
    ''' </summary>
    Public Property Owner() As Control
        Get
            Return m_Owner
        End Get
        Set(ByVal Value As Control)
        End Set
    End Property

    Public Property Top() As Integer
        Get
            Return m_Top
        End Get
        Set(ByVal Value As Integer)
            Dim Bar As CBar

            m_Top = Value
            For Each Bar In m_Bars
                Bar.Top = m_Top
            Next
        End Set
    End Property

    Public ReadOnly Property Bottom() As Integer
        Get
            Return m_Top + m_Height
        End Get
    End Property

    Private Sub m_Owner_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Owner.SizeChanged
        ' m_Width starts at 0, so the first size change with a non-zero width realigns. After
        ' that, only a change of width realigns, not a change of height alone.
        If Not m_Owner.Width = m_Width Then
            m_Width = m_Owner.Width
            AlignBars()
        End If
    End Sub
End Class

Public Class CRows
    Inherits CollectionBase
    Implements IDisposable

#Region "Externals"
    Public Sub AdjustOwner()
        If Count <= 0 Then Return

        With Item(Count)
            ' The owner's height becomes the last row's Top plus Height. With no rows it is left
            ' unchanged.
            .Owner.Height = .Bottom
        End With
    End Sub

#End Region

    Public Function Add(ByRef Owner As Control, ByVal Top As Integer, ByVal Height As Integer) As CRow
        Dim NewRow As New CRow(Owner, Top, Height)

        List.Add(NewRow)
        AdjustOwner()
        Return NewRow
    End Function

    Public Sub AlignRows(ByVal StartRow As Integer, ByVal StartTop As Integer)
        Dim I, Top As Integer

        Top = StartTop
        For I = StartRow To Count
            ' Each row starts where the one before ends. From StartTop 0 with heights 20 and 30,
            ' the rows land at 0 and 20.
            Item(I).Top = Top
            Top += Item(I).Height
        Next

        AdjustOwner()
    End Sub

    Public Function Remove(ByVal Index As Integer) As Boolean
        Dim Top As Integer
        Dim I As Integer
        Dim Bars As CBars

        If Index > Count Or Index < 1 Then Return False

        ' Kill all items in collection (bars)
        Bars = Item(Index).Bars
        ' The bar count is read once when the loop starts, and index 1 is disposed and removed on
        ' each pass, so every bar goes.
        For I = 1 To Bars.Count
            Bars(1).Dispose()
            Bars.Remove(1)
        Next
        Bars = Nothing

        Top = Item(Index).Top
        RemoveAt(Index - 1)

        ' Align rows
        If Index <= Count Then AlignRows(Index, Top) Else AdjustOwner()
        Return True
    End Function

    Default Public ReadOnly Property Item(ByVal Index As Integer) As CRow
        Get
            Return CType(List.Item(Index - 1), CRow)
        End Get
    End Property

    Public Sub StartAll()
        Dim I, J As Integer
        Dim Row As CRow

        For I = 1 To List.Count
            Row = CType(List.Item(I - 1), CRow)
            For J = 1 To Row.Bars.Count
                Row.Bars(J).UpdateSource()
            Next
        Next
    End Sub
    ''' <summary>
    ''' Disposes every bar of every row the same way Remove does, then empties the list without
    ''' changing the owner's height.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dim Row As CRow
        Dim I As Integer
        Dim Bars As CBars

        For Each Row In List
            Bars = Row.Bars
            For I = 1 To Bars.Count
                Bars(1).Dispose()
                Bars.Remove(1)
            Next
            Bars = Nothing
        Next
        Clear()
    End Sub
End Class
