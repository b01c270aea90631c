' Shows an about dialog with dashboard, product and plugin versions, customer licence details, the
' connection password unless a security option hides it, a change log, and the file version of
' each DLL beside the executable. On load, DisplayKeyInformation fills every field from shared
' Common, ConnectorSharedData and TortenixSecurity state. The link handlers open an email form or
' the browser, and OK closes the dialog.
Imports Tortenix.Connector.ConnectorSharedData
Imports Tortenix.Connector
Imports Tortenix.CoreV4

Public Class frmAbout
    Inherits frmBase

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub frmAbout_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        DisplayKeyInformation()
        Me.Icon = StyleManager.Icon()

        Me.Text = "About " & Common.Product.ModuleName

        txtChangeLog.Text = My.Resources.Resources.ChangeLog
    End Sub

    Private Sub DisplayKeyInformation()
        lblDashboardVersion.Text = Common.DashboardConsole.ProductVersion

        lblProductName.Text = Common.Product.ModuleName
        lblProductVersion.Text = Common.Product.Version.ToString

        'licence and connection 
        lblConnectionPassword.Text = ConnectorSharedData.curConnection.TortenixPassword
        ' In VB, <> Nothing compares against the type's default value, so an empty or default
        ' licence count displays the trial text.
        If Common.CurrentCustomer.NoOfLicences <> Nothing Then
            lblNoOfUsers.Text = Common.CurrentCustomer.NoOfLicences
        Else
            lblNoOfUsers.Text = "Trial Version"
        End If

        txtCompanyName.Text = Common.CurrentCustomer.CustomerName
        lblConnectionID.Text = Common.CurrentCustomer.CustomerNo

        ' The password label ends up masked unless the security option allows showing it.
        If TortenixSecurity.SecurityOptions.ShowPasswordInAbout = False Then
            lblConnectionPassword.Text = "Hidden"
        Else
            lblConnectionPassword.Text = ConnectorSharedData.SimpleCrypt(ConnectorSharedData.curConnection.TortenixEncryptedPassword)
        End If

        'plugin
        lblPluginName.Text = Common.PluginDefinition.PluginName
        lblPluginVersion.Text = Common.PluginDefinition.Version.ToString
        ' Cleared first so the DLL list holds only this scan's entries.
        lvInstalledProduct.Items.Clear()

        ' Every DLL in the startup folder is listed by name, with its file version in the first
        ' sub-item.
        Dim di As New IO.DirectoryInfo(Application.StartupPath)
        Dim aryFi As IO.FileInfo() = di.GetFiles("*.dll")
        Dim fi As IO.FileInfo
        For Each fi In aryFi
            Dim ls As Infragistics.Win.UltraWinListView.UltraListViewItem
            ls = lvInstalledProduct.Items.Add(fi.Name, fi.Name)
            Dim info As FileVersionInfo = FileVersionInfo.GetVersionInfo(fi.FullName)
            ls.SubItems(0).Value = info.FileVersion
        Next
    End Sub

    Private Sub lnkSupport_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSupport.LinkClicked
        ' Opens the email form to support, passing the current user's ID.
        Dim s As New frmEmail
        s.Display("support@tortenix.example", Common.CurrenttblUser.UserID, Nothing, Nothing, "", "")
    End Sub

    Private Sub lnkTortenix_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkTortenix.LinkClicked
        System.Diagnostics.Process.Start("http://www.tortenix.example")
    End Sub

    Private Sub UltraTabControl1_SelectedTabChanged(sender As System.Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles UltraTabControl1.SelectedTabChanged
        ' The label mirrors the key of whichever tab is selected.
        UltraLabel6.Text = e.Tab.Key

    End Sub
End Class
