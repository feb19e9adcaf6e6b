''' <summary>
''' The keywords dialog, opened from the tray menu of frmMain.
''' </summary>
Public Class KeywordDialogTests
    Inherits MainFixture

    ''' <summary>
    ''' Answers the input box that cmdAdd of Dialog opens: it types Text and confirms with OK.
    ''' </summary>
    Private Shared Sub Input(ByVal Text As String, ByVal Dialog As frmKeywords)
        Answer(Of frmInput)(
            Sub(Box)
                Box.txtIn.Text = Text
                Box.cmdOK.PerformClick()
            End Sub, Sub() Dialog.cmdAdd.PerformClick())
    End Sub

    <Fact>
    Public Sub KeywordsAreAddedTickedDeletedAndMarkedOnClose()
        Dim Bar As CBar = g_Rows(1).Bars(1)
        Try
            Answer(Of frmKeywords)(
                Sub(Dialog)
                    Input("Download", Dialog)
                    Input("spare", Dialog)
                    ' The blank entry adds nothing. DOWNLOAD differs from Download only in case,
                    ' so it is refused with a message box that CloseMessageBox dismisses. This
                    ' leaves exactly two items.
                    Input("  ", Dialog)
                    CloseMessageBox(Sub() Input("DOWNLOAD", Dialog))
                    Assert.Equal(New Object() {"Download", "spare"}, Dialog.clbKeywords.Items.Cast(Of Object)().ToArray())
                    ' Unticking row 1 (spare) clears Active on g_Keywords(1) at once, before OK is
                    ' pressed.
                    Dialog.clbKeywords.SetItemChecked(1, False)
                    Assert.False(g_Keywords(1).Active)
                    Dialog.clbKeywords.SelectedIndex = 1
                    Dialog.cmdDelete.PerformClick()
                    Dialog.chkNotify.Checked = True
                    Dialog.txtSound.Text = "/tmp/notify.wav"
                    Dialog.cmdOK.PerformClick()
                End Sub,
                Sub() Main.mnuKeywords.PerformClick())

            Assert.Equal(1, g_Keywords.Count)
            Assert.True(g_Notify)
            Assert.Equal("/tmp/notify.wav", g_NotifyFile)
            ' Bar 1 of row 1 shows the failed-download placeholder. The remaining keyword Download
            ' is marked in it, so the link starts right after "Error: ".
            Dim Label As LinkLabel = CType(Bar.Controls(0), LinkLabel)
            Assert.Equal("Error: download failed", Label.Text)
            Assert.Equal("Error: ".Length, Label.Links(0).Start)
        Finally
            ' g_Keywords and g_Notify are shared state, so they are reset even when an assertion
            ' fails.
            g_Keywords.Clear()
            g_Notify = False
        End Try
    End Sub
End Class
