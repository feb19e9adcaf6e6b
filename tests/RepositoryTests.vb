''' <summary>
''' The repository dialog, and the repository.xml rules it rests on.
''' </summary>
Public Class RepositoryTests
    Inherits AppFolder

    <Fact>
    Public Sub SavedHeadlinesAreListedOpenedAndDeleted()
        ' Three headlines go to list 0. The dialog shows them with a date of the form two digits,
        ' two digits, four digits and a space in column 1.
        RepositoryAppend(0, "First", "http://www.news.example/1")
        RepositoryAppend(0, "Second", "http://www.news.example/2")
        RepositoryAppend(0, "Third", "http://www.news.example/3")
        ForgetLaunches()

        Using Dialog As New frmRepository
            Dialog.Show()
            Assert.Equal(3, Dialog.lvwNews.Items.Count)
            Assert.Matches("^\d\d/\d\d/\d{4} ", Dialog.lvwNews.Items(0).SubItems(1).Text)
            ' Open launches the selected item's URL, and Delete then removes that same selected
            ' item.
            Dialog.lvwNews.Items(1).Selected = True
            Dialog.cmdOpen.PerformClick()
            Assert.Equal(New String() {"http://www.news.example/2"}, Launched())
            Dialog.cmdDelete.PerformClick()
            Assert.Equal(New String() {"First", "Third"}, Dialog.lvwNews.Items.Cast(Of ListViewItem)().Select(Function(I) I.Text).ToArray())
            Dialog.cmdDeleteAll.PerformClick()
            Assert.Equal(0, Dialog.lvwNews.Items.Count)
            Dialog.Close()
        End Using

        ' Delete All empties /data/headlines in the saved file as well, not just the list view.
        Dim Saved As New Xml.XmlDocument
        Saved.Load(AppFile("repository.xml"))
        Assert.Equal(0, Saved.SelectSingleNode("/data/headlines").ChildNodes.Count)
    End Sub

    <Fact>
    Public Sub IndexesAreOneBasedAndOutOfRangeIsRefused()
        ' Before anything is stored, clear and truncate of list 1 both return False.
        Assert.False(RepositoryClear(1))
        Assert.False(RepositoryTruncate(1, 1))
        RepositoryAppend(1, "A", "http://a.example/")
        RepositoryAppend(1, "B", "http://b.example/")

        ' With two items, truncate refuses 0 and 3. Edit refuses index 3, and also list 0, which
        ' holds nothing in this test.
        Assert.False(RepositoryTruncate(1, 0))
        Assert.False(RepositoryTruncate(1, 3))
        Assert.False(RepositoryEdit(1, 3, "C", "http://c.example/"))
        Assert.False(RepositoryEdit(0, 1, "C", "http://c.example/"))
        Assert.True(RepositoryEdit(1, 2, "C", "http://c.example/"))
        Assert.True(RepositoryTruncate(1, 1))

        Dim Saved As New Xml.XmlDocument
        Saved.Load(AppFile("repository.xml"))
        ' After the edit and RepositoryTruncate(1, 1), only C is left, stored under /data/feeds.
        Assert.Equal("Chttp://c.example/", Saved.SelectSingleNode("/data/feeds").InnerText)
        Assert.True(RepositoryClear(1))
    End Sub
End Class
