' Dialog for editing the proxy and IP phone settings held in
' ConnectorSharedData.curConnectionSettings. On load it copies those values into the text boxes,
' with each password shown twice. OK writes them back only when both password pairs match, then
' saves, refreshes the proxy and closes with an OK result. Lookup fills the proxy fields from the
' system default proxy.
Imports System.Net
Imports Tortenix.Connector
Imports Tortenix.CoreV4

Public Class frmCredentials

    ''' <summary>
    ''' Frees the native icon handle made by GetHicon, since neither disposing the bitmap nor
    ''' disposing an icon made with Icon.FromHandle releases it.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    Private Sub frmCredentials_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The window icon is cosmetic, so any failure here is swallowed and the form still
            ' opens.
            Using l As New Bitmap(StyleManager.Logo32)
                Dim hIcon As IntPtr = l.GetHicon
                Using tmpIcon As Drawing.Icon = Drawing.Icon.FromHandle(hIcon)
                    ' The clone lets the form keep an icon that stays valid after tmpIcon is
                    ' disposed and hIcon is destroyed.
                    Me.Icon = CType(tmpIcon.Clone, Drawing.Icon)
                End Using
                DestroyIcon(hIcon)
            End Using
        Catch ex As Exception

        End Try

        Try
            txtProxyServer.Text = ConnectorSharedData.curConnectionSettings.ProxyServer
            txtPortNo.Text = ConnectorSharedData.curConnectionSettings.ProxyPortNo
            txtUsername.Text = ConnectorSharedData.curConnectionSettings.ProxyUsername
            ' Both boxes get the same value, so an unchanged dialog passes the match check in
            ' btnOK_Click.
            txtPassword.Text = ConnectorSharedData.curConnectionSettings.getPlainTextPassword
            txtPassword1.Text = ConnectorSharedData.curConnectionSettings.getPlainTextPassword
            txtIPPhoneNo.Text = ConnectorSharedData.curConnectionSettings.IPPhoneNo
            txtIPServer.Text = ConnectorSharedData.curConnectionSettings.IPPhoneServer
            txtIPPassword.Text = ConnectorSharedData.curConnectionSettings.IPPhonePwd
            txtIPPassword1.Text = ConnectorSharedData.curConnectionSettings.IPPhonePwd
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Settings")
        End Try

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' If either pair differs, nothing is written back and the dialog stays open.
        If txtPassword.Text = txtPassword1.Text AndAlso txtIPPassword.Text = txtIPPassword1.Text Then
            ConnectorSharedData.curConnectionSettings.ProxyUsername = txtUsername.Text
            ConnectorSharedData.curConnectionSettings.ProxyPassword = txtPassword.Text
            ConnectorSharedData.curConnectionSettings.ProxyServer = txtProxyServer.Text
            ConnectorSharedData.curConnectionSettings.ProxyPortNo = txtPortNo.Value
            ConnectorSharedData.curConnectionSettings.IPPhoneNo = txtIPPhoneNo.Text
            ConnectorSharedData.curConnectionSettings.IPPhoneServer = txtIPServer.Text
            ConnectorSharedData.curConnectionSettings.IPPhonePwd = txtIPPassword.Text
            ' All fields are assigned before saving and refreshing, so the saved file and the
            ' refreshed proxy use the new values.
            ConnectionSettingsManager.SaveSettings()
            CoreFunctions.RefreshProxy()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            CoreFunctions.ShowErrorMessage("Password must match", "Check password")
        End If


    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnLookup_Click(sender As Object, e As EventArgs) Handles btnLookup.Click
        Dim pProxy As IWebProxy = WebRequest.DefaultWebProxy
        ' Fields change only when the default proxy would be used for this address; for a proxy at
        ' proxy:8080 the fields get host "proxy" and port 8080.
        If pProxy.IsBypassed(New Uri("https://webserver.example")) = False Then
            Dim proxyURI As Uri = pProxy.GetProxy(New Uri("https://webserver.example"))
            txtProxyServer.Text = proxyURI.Host
            txtPortNo.Text = proxyURI.Port
        End If

    End Sub
End Class
