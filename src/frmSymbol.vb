Public Class frmSymbol

    ''' <summary>
    ''' The borderless boxes get a gray frame drawn here.
    ''' </summary>
    Private Sub frmSymbol_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        e.Graphics.DrawRectangles(Pens.Gray, New Rectangle() {BoundsToRect(cmbSymbol.Bounds), BoundsToRect(txtSymbolName.Bounds), BoundsToRect(txtMin.Bounds), BoundsToRect(txtMax.Bounds)})
    End Sub

End Class
