''' <summary>
''' Paints a gray frame around the text box on each repaint.
''' </summary>
Public Class frmInput
    Private Sub frmInput_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        e.Graphics.DrawRectangle(Pens.Gray, modGlobals.BoundsToRect(txtIn.Bounds))
    End Sub
End Class
