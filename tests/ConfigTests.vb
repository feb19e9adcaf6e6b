''' <summary>
''' The Rows and bars dialog on the rows of frmMain, and the settings it saves.
''' </summary>
Public Class ConfigTests
    Inherits MainFixture

    Private ReadOnly Config As New frmConfig

    Public Sub New()
        Config.m_Owner = Main.pnlRows
        Config.Show()
    End Sub

    Public Overrides Sub Dispose()
        Config.Close()
        MyBase.Dispose()
    End Sub

    <Fact>
    Public Sub RowsAndBarsAreEditedMovedDeletedAndSaved()
        Dim Tree As TreeView = Config.tvwBars
        Tree.SelectedNode = Tree.Nodes(0)
        Config.txtRowTitle.Text = "Headlines"
        Config.nudHeight.Value = 30
        Config.cmdAddRow.PerformClick()
        Assert.Equal(2, g_Rows.Count)
        Assert.Equal(30, g_Rows(2).Top)
        ' The new row has no bar, so selecting its first bar clears the selection.
        Config.SelectItem(2, 1)
        Assert.Null(Tree.SelectedNode)
        Tree.SelectedNode = Tree.Nodes(1)

        ' A new bar opens the data source dialog, where a predefined feed is chosen.
        Answer(Of frmSources)(
            Sub(Sources)
                Sources.tvwSources.SelectedNode = Sources.tvwSources.Nodes(1).Nodes(1)
                Sources.cmdOK.PerformClick()
            End Sub,
            Sub() Config.cmdAddBar.PerformClick())
        Dim Added As CBar = g_Rows(2).Bars(1)
        Assert.Equal("http://www.news.example/world.xml", Added.URL)
        Assert.Equal("News: World", Tree.Nodes(1).Nodes(0).Text)

        Tree.SelectedNode = Tree.Nodes(1).Nodes(0)
        Config.txtBarTitle.Text = "World"
        Config.nudSpeed.Value = 100
        Config.nudUpdate.Value = 5
        Assert.Equal(100, Added.ScrollSpeed)
        Assert.Equal(300000, Added.UpdateSpeed)

        ' The first row's bar is dragged onto the second row.
        Dim Target As Rectangle = Tree.Nodes(1).Bounds
        Dim Drop As Point = Tree.PointToScreen(New Point(Target.X + 2, Target.Y + 2))
        Dim Outside As New DragEventArgs(New DataObject(DataFormats.Text, "text"), 0, Drop.X, Drop.Y, DragDropEffects.All, DragDropEffects.Move)
        Handler(Config, "tvwBars_DragOver", Tree, Outside)
        Assert.Equal(DragDropEffects.None, Outside.Effect)
        Handler(Config, "tvwBars_DragDrop", Tree, New DragEventArgs(New DataObject(Tree.Nodes(0).Nodes(0)), 0, Drop.X, Drop.Y, DragDropEffects.Move, DragDropEffects.Move))
        Assert.Equal(0, g_Rows(1).Bars.Count)
        Assert.Equal(New String() {"World", "Top stories"}, g_Rows(2).Bars.Cast(Of CBar)().Select(Function(B) B.Title).ToArray())

        ' Deleting a bar, then a row; the last row stays.
        Tree.SelectedNode = Tree.Nodes(1).Nodes(1)
        Config.cmdDelete.PerformClick()
        Assert.Equal(1, g_Rows(2).Bars.Count)
        Tree.SelectedNode = Tree.Nodes(0)
        Config.cmdDelete.PerformClick()
        Assert.Equal(0, g_Rows(1).Top)
        Tree.SelectedNode = Tree.Nodes(0)
        CloseMessageBox(Sub() Config.cmdDelete.PerformClick())
        Assert.Equal(1, g_Rows.Count)

        ' OK saves, and the next start reads the same rows back.
        Config.cmdOK.PerformClick()
        g_Rows.Dispose()
        LoadConfig(Main.pnlRows)
        Assert.Equal("New Row", g_Rows(1).Title)
        With g_Rows(1).Bars(1)
            Assert.Equal("World", .Title)
            Assert.Equal("http://www.news.example/world.xml", .URL)
            Assert.Equal(100, .ScrollSpeed)
            Assert.Equal(300000, .UpdateSpeed)
        End With
    End Sub
End Class
