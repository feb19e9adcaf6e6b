Public Class frmConnection

    ''' <summary>
    ''' Integer.Parse throws unless the port box holds a whole number, even when the proxy is
    ''' unchecked.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        g_UseProxy = chkUseProxy.Checked
        g_ProxyServer = txtProxyAddress.Text
        g_ProxyPort = Integer.Parse(txtProxyPort.Text)
        If g_UseProxy Then
            ' Replaces the default proxy for every later web request in the process.
            Net.GlobalProxySelection.Select = New Net.WebProxy(g_ProxyServer, g_ProxyPort)
        Else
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
