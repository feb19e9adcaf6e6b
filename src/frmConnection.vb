''' <summary>
''' Edits the shared proxy settings held in g_UseProxy, g_ProxyServer and g_ProxyPort. Load copies
''' them into the controls, and OK writes the controls back and applies them as the process-wide
''' default proxy. The checkbox enables the address group as it toggles.
''' </summary>
Public Class frmConnection

    ''' <summary>
    ''' The port is kept unless the port box holds a whole number.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim Port As Integer
        g_UseProxy = chkUseProxy.Checked
        g_ProxyServer = txtProxyAddress.Text
        If Integer.TryParse(txtProxyPort.Text, Port) Then g_ProxyPort = Port
        If g_UseProxy Then
            Net.GlobalProxySelection.Select = New Net.WebProxy(g_ProxyServer, g_ProxyPort)
        Else
            ' An empty proxy makes requests connect directly rather than through any system proxy.
            Net.GlobalProxySelection.Select = Net.GlobalProxySelection.GetEmptyWebProxy
        End If
    End Sub

    Private Sub frmConnection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        chkUseProxy.Checked = g_UseProxy
        GroupBox.Enabled = g_UseProxy
        txtProxyAddress.Text = g_ProxyServer
        txtProxyPort.Text = g_ProxyPort.ToString
    End Sub

    Private Sub chkUseProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseProxy.CheckedChanged
        GroupBox.Enabled = chkUseProxy.Checked
    End Sub
End Class
