''' <summary>
''' Captions and buttons that Mono leaves blank when a line of their font does not fit their height,
''' in the dialogs as frmMain, frmConfig and frmKeywords open them.
''' </summary>
Public Class DialogTextTests
    Inherits MainFixture

    ''' <summary>
    ''' The bitmap has the control's own size, so pixel coordinates line up between two renderings
    ''' of it.
    ''' </summary>
    Private Shared Function Picture(ByVal Item As Control) As Bitmap
        Picture = New Bitmap(Item.Width, Item.Height)
        Item.DrawToBitmap(Picture, New Rectangle(Point.Empty, Item.Size))
    End Function

    ''' <summary>
    ''' Each control, as it is shown, draws otherwise than with no text.
    ''' </summary>
    Private Shared Sub AssertDrawn(ByVal ParamArray Items() As Control)
        ' The text is emptied and rendered again, and any differing pixel counts as drawn text;
        ' the text is restored before the assertion, so the dialog keeps its caption.
        For Each Item As Control In Items
            Dim Text As String = Item.Text
            Using Shown As Bitmap = Picture(Item)
                Item.Text = ""
                Using Blank As Bitmap = Picture(Item)
                    Item.Text = Text
                    Assert.True(Enumerable.Range(0, Item.Width).Any(Function(X) Enumerable.Range(0, Item.Height).Any(Function(Y) Shown.GetPixel(X, Y) <> Blank.GetPixel(X, Y))),
                                Item.FindForm().Name & "." & Item.Name & " shows no text")
                End Using
            End Using
        Next
    End Sub

    <Fact>
    Public Sub CaptionsAndButtonsDrawTheirText()
        ' The About box is modal, so OK must close it for the menu click to return.
        Answer(Of frmAbout)(
            Sub(Dialog)
                AssertDrawn(Dialog.Label1, Dialog.Label2)
                Dialog.cmdOK.PerformClick()
            End Sub,
            Sub() Main.mnuAbout.PerformClick())

        Using Config As New frmConfig
            Config.m_Owner = Main.pnlRows
            Config.Show()
            ' Label8 is checked with the first row's first bar selected.
            Config.tvwBars.SelectedNode = Config.tvwBars.Nodes(0).Nodes(0)
            AssertDrawn(Config.Label8)
            Answer(Of frmSources)(
                Sub(Sources)
                    ' The bar type constant doubles as the index of the quotes tab.
                    Sources.tcSourceType.SelectedIndex = CBar.TYPE_QUOTES
                    AssertDrawn(Sources.lblStat1, Sources.lblStat2, Sources.cmdBrowse)
                    Sources.cmdCancel.PerformClick()
                End Sub,
                Sub() Config.cmdSource.PerformClick())
            Config.Close()
        End Using

        Answer(Of frmKeywords)(
            Sub(Dialog)
                AssertDrawn(Dialog.cmdBrowse)
                ' The input box opened by Add is answered from the keywords dialog's own loop and
                ' cancelled before OK closes that dialog.
                Answer(Of frmInput)(
                    Sub(Box)
                        AssertDrawn(Box.cmdCancel)
                        Box.cmdCancel.PerformClick()
                    End Sub,
                    Sub() Dialog.cmdAdd.PerformClick())
                Dialog.cmdOK.PerformClick()
            End Sub,
            Sub() Main.mnuKeywords.PerformClick())
    End Sub
End Class
