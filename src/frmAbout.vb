Option Strict On
Option Explicit On 

Public Class frmAbout

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	Private Sub lnkURL_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkURL.LinkClicked
        Call Launch("http://www.headline-reader.example")
	End Sub

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The version is read from the running application at load time, replacing the designer's
        ' placeholder text.
        lblVersion.Text = "version " & Application.ProductVersion
    End Sub
End Class
