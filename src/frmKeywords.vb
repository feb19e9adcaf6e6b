''' <summary>
''' Edits the global keyword list through a checked list box whose rows share indexes with
''' g_Keywords, so each add, delete and check change touches both at one position. Load fills the
''' rows from g_Keywords and raises g_ModalCount, which Closing lowers again. Keyword, active-state
''' and color edits set bDirty, while the notify checkbox and sound path are written straight into
''' g_Notify and g_NotifyFile.
''' </summary>
Public Class frmKeywords

    ''' <summary>
    ''' Set by keyword and color edits so a caller can tell keyword settings changed; notify and
    ''' sound edits leave it untouched.
    ''' </summary>
    Public bDirty As Boolean = False

    Private Sub frmKeywords_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        e.Graphics.DrawRectangles(Pens.Gray, New Rectangle() {modGlobals.BoundsToRect(clbKeywords.Bounds), modGlobals.BoundsToRect(txtSound.Bounds)})
    End Sub

    Private Sub frmKeywords_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        g_ModalCount += 1
        clbKeywords.Items.Clear()
        Dim KWS As CKeyword
        For Each KWS In g_Keywords
            clbKeywords.Items.Add(KWS.Keyword, KWS.Active)
        Next
        ' Adding a checked row raises ItemCheck, which is no change.
        bDirty = False
        ' When these values differ from the control defaults, the change handlers fire and write
        ' the same values back to the globals.
        chkNotify.Checked = g_Notify
        txtSound.Enabled = chkNotify.Checked
        txtSound.Text = g_NotifyFile
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim index As Integer = clbKeywords.SelectedIndex
        ' SelectedIndex is -1 with no selection, and the upper check keeps the row and keyword
        ' removals aligned at one index.
        If index >= 0 And index < g_Keywords.Count Then
            clbKeywords.Items.RemoveAt(index)
            g_Keywords.RemoveAt(index)
            bDirty = True
        End If
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim frmTemp As New frmInput
        If frmTemp.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim S As String = frmTemp.txtIn.Text.Trim
            If S.Length > 0 Then
                For Each KWS As CKeyword In g_Keywords
                    ' Duplicates are matched case-insensitively, so with "Alert" in the list,
                    ' entering "alert" shows the message and adds nothing.
                    If KWS.Keyword.ToLower = S.ToLower Then
                        MsgBox("This keyword is already present in list", MsgBoxStyle.Information, "EvneLor :: Adding keyword")
                        Exit Sub
                    End If
                Next
                ' The keyword is added as active, matching the checked row added to the list box
                ' next.
                g_Keywords.Add(S, True)
                clbKeywords.Items.Add(S, True)
                bDirty = True
            End If
        End If
        frmTemp.Dispose()
        frmTemp = Nothing
    End Sub

    Private Sub frmKeywords_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        g_ModalCount -= 1
    End Sub

    Private Sub clbKeywords_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clbKeywords.ItemCheck
        If e.Index >= 0 And e.Index < g_Keywords.Count() Then
            ' ItemCheck fires before the box updates, so NewValue holds the state being set, not
            ' the current one.
            g_Keywords.Item(e.Index).Active = (e.NewValue = CheckState.Checked)
            bDirty = True
        End If
    End Sub

    Private Sub txtSound_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSound.TextChanged
        g_NotifyFile = txtSound.Text
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Dim DLG As New OpenFileDialog
        With DLG
            .AddExtension = True
            .CheckFileExists = True
            .CheckPathExists = True
            .DefaultExt = "wav"
            .Filter = "PCM Wave Audio files (*.wav)|*.wav"
            .FilterIndex = 0
            .Multiselect = False
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtSound.Text = .FileName
            End If
        End With
        DLG.Dispose()
        DLG = Nothing
    End Sub

    ''' <summary>
    ''' Bound to both CheckStateChanged and CheckedChanged, so one click can run it twice; each run
    ''' writes the same values.
    ''' </summary>
    Private Sub chkNotify_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNotify.CheckStateChanged, chkNotify.CheckedChanged
        g_Notify = chkNotify.Checked
        txtSound.Enabled = chkNotify.Checked
    End Sub

    Private Sub cmdColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdColor.Click
        Dim DLG As New ColorDialog
        With DLG
            .AnyColor = True
            ' Seeded with the current color, so cancelling leaves g_KeywordColor and bDirty
            ' unchanged.
            .Color = g_KeywordColor
            .FullOpen = True
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                g_KeywordColor = .Color
                bDirty = True
            End If
        End With
        DLG.Dispose()
        DLG = Nothing
    End Sub
End Class
