''' <summary>
''' Shows and saves the account and proxy settings of the INI file. Load copies UserID, Password,
''' UseProxyServer and ProxyServer into the controls, OK writes the four back and closes, and Cancel
''' closes without writing.
''' </summary>
Public Class frmOption

    Private strIniFilePath As String = Application.StartupPath & "\Subscription_Manager.ini"

    Private Sub frmOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strTemp As New System.Text.StringBuilder
        strTemp.Capacity = 255

        GetPrivateProfileString("Account", "UserID", "", strTemp, strTemp.Capacity, strIniFilePath)
        txtUserID.Text = strTemp.ToString

        GetPrivateProfileString("Account", "Password", "", strTemp, strTemp.Capacity, strIniFilePath)
        txtPassword.Text = strTemp.ToString

        ' Only a stored 1 ticks the box. A missing key gives 0, and any other number leaves it
        ' clear.
        chkUseProxyServer.Checked = (GetPrivateProfileInt("Proxy", "UseProxyServer", 0, strIniFilePath) = 1)

        GetPrivateProfileString("Proxy", "ProxyServer", "", strTemp, strTemp.Capacity, strIniFilePath)
        txtProxyServer.Text = strTemp.ToString
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        WritePrivateProfileString("Account", "UserID", txtUserID.Text, strIniFilePath)
        WritePrivateProfileString("Account", "Password", txtPassword.Text, strIniFilePath)
        ' The checkbox is stored as 1 or 0, so that Load's comparison with 1 reads it back.
        WritePrivateProfileString("Proxy", "UseProxyServer", IIf(chkUseProxyServer.Checked, "1", "0"), strIniFilePath)
        WritePrivateProfileString("Proxy", "ProxyServer", txtProxyServer.Text, strIniFilePath)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
