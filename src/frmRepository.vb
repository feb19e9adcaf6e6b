' Shows the headlines saved in repository.xml in the application folder as a list of title and
' date rows, each carrying its URL in the row's Tag. Open launches that URL, Delete passes the
' row's position to RepositoryTruncate, and Delete All calls RepositoryClear and empties the list.
' Load and Closing keep the shared g_ModalCount raised while the form is open.
Option Strict On
Option Explicit On 
Imports System.Xml
Imports System.IO

Partial Public Class frmRepository
    Inherits System.Windows.Forms.Form

    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Custom subs and functions... "
    ''' <summary>
    ''' Clears the list first, so it ends up empty if the file is missing or has no data/headlines
    ''' element.
    ''' </summary>
    Private Sub LoadList()
        Dim ndRoot As XmlElement
        Dim ndNews As XmlElement
        Dim liItem As ListViewItem
        Dim docRepository As New XmlDocument
        Dim strPath As String

        strPath = Path.Combine(Application.StartupPath, "repository.xml")
        lvwNews.Items.Clear()

        'Load repository XML file into memory:
        If File.Exists(strPath) = False Then Exit Sub

        docRepository.Load(strPath)

        'Get root element:
        ndRoot = docRepository.Item("data")
        If IsNothing(ndRoot) Then Return

        ndRoot = ndRoot.Item("headlines")
        If IsNothing(ndRoot) Then Return

        ' Each child of headlines becomes one row in file order. For example, a date of 12.05.2004
        ' is shown as 12/05/2004.
        For Each ndNews In ndRoot.ChildNodes
            liItem = lvwNews.Items.Add(ItemToStr(ndNews.Item("title")))

            liItem.SubItems.Add(Replace(ItemToStr(ndNews.Item("date")), ".", "/"))

            liItem.Tag = ItemToStr(ndNews.Item("url"))
            liItem.ImageIndex = 0
        Next
    End Sub

#End Region

#Region " Form events... "

    Private Sub frmRepository_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Draws a gray border around the list's bounds.
        e.Graphics.DrawRectangle(Pens.Gray, BoundsToRect(lvwNews.Bounds))
    End Sub

    Private Sub frmRepository_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Paired with the decrement in Closing, so the count goes back down when the form closes.
        g_ModalCount += 1
        LoadList()
    End Sub

    Private Sub frmRepository_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        g_ModalCount -= 1
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click, lvwNews.DoubleClick
        If lvwNews.SelectedItems.Count > 0 Then
            ' Tag holds the URL string that LoadList stored.
            Launch(CStr(lvwNews.SelectedItems(0).Tag))
        End If
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If lvwNews.SelectedItems.Count > 0 Then
            ' Rows follow file order, so Index + 1 is the item's one-based position. The row is
            ' removed only if the call returns True.
            If RepositoryTruncate(0, lvwNews.SelectedItems(0).Index + 1) = True Then
                lvwNews.Items.Remove(lvwNews.SelectedItems(0))
                cmdOpen.Enabled = (lvwNews.Items.Count > 0)
                cmdDelete.Enabled = cmdOpen.Enabled
            End If
        End If
    End Sub

    Private Sub lvwNews_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwNews.SelectedIndexChanged
        ' Enabled depends on whether the list has any items, not on whether a row is selected.
        cmdOpen.Enabled = (lvwNews.Items.Count > 0)
        cmdDelete.Enabled = cmdOpen.Enabled
    End Sub

    Private Sub cmdDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteAll.Click
        RepositoryClear(0)

        ' The list is cleared whatever RepositoryClear does.
        lvwNews.Items.Clear()

        cmdOpen.Enabled = False
        cmdDelete.Enabled = False
    End Sub
#End Region

End Class
