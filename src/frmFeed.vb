''' <summary>
''' Collects a feed title and URL, framing both boxes in gray, trimming line breaks from their ends
''' and keeping g_ModalCount one higher while the form is open.
''' </summary>
Public Class frmFeed

    Private Sub frmFeed_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        e.Graphics.DrawRectangles(Pens.Gray, New Rectangle() {BoundsToRect(txtRssTitle.Bounds), BoundsToRect(txtRssUrl.Bounds)})
    End Sub

    Private Sub TextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRssTitle.TextChanged, txtRssUrl.TextChanged
        Dim t As TextBox = CType(sender, TextBox)
        If Not IsNothing(t.Text) Then
            ' Only leading and trailing CR and LF characters are removed, so a pasted line ending
            ' in CR LF loses them while inner breaks stay.
            t.Text = t.Text.Trim(ControlChars.Cr, ControlChars.Lf)
        End If
        t = Nothing
    End Sub

    Private Sub frmFeed_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        g_ModalCount += 1
    End Sub

    Private Sub frmFeed_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        g_ModalCount -= 1
    End Sub

End Class
