' Keeps LinkLabels in a list and builds labels that show text. The text overload measures its text
' to size the label and shades every second label, so the list reads as striped rows. Item counts
' from 1.
#Region "Imports"
Imports System.Drawing.Text
Imports System.Drawing
Imports System.Windows.Forms
#End Region

Public Class CLabels
    Inherits CollectionBase

#Region "New"

    Public Function Add(ByVal Lbl As LinkLabel) As LinkLabel
        List.Add(Lbl)
        Return Lbl
    End Function
    Public Function Add(ByVal Text As String, ByVal Height As Integer, ByVal Font As Font, ByVal ForeColor As Color, ByVal BackColor As Color) As LinkLabel
        Dim NewLabel As New LinkLabel()

        With NewLabel
            .AutoSize = False
            .Font = Font
            .Text = Text
            .TextAlign = ContentAlignment.MiddleLeft
            .ForeColor = ForeColor
            .BackColor = BackColor
            .Height = Height
            Using Gfx As Graphics = .CreateGraphics()
                .Width = Gfx.MeasureString(Text, Font).Width + 2
            End Using
            ' Shading depends on how many labels came before this one. The first, third and fifth
            ' keep BackColor, and the others take Darker(BackColor, 30).
            .BackColor = CType(IIf(List.Count Mod 2 = 0, BackColor, Darker(BackColor, 30)), Color)
            .LinkBehavior = LinkBehavior.NeverUnderline
            .Links.Clear()
        End With

        List.Add(NewLabel)
        Return NewLabel
    End Function

#End Region

    Default Public ReadOnly Property Item(ByVal Index As Integer) As LinkLabel
        Get
            ' Index counts from 1, so Item(1) is the first label added.
            Return CType(List.Item(Index - 1), LinkLabel)
        End Get
    End Property
End Class
