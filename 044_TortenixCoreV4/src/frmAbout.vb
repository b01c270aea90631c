''' <summary>
''' About dialog whose OK button closes it and whose link labels pass a mail address and a web
''' address to the shell's default handlers.
''' </summary>
Public Class frmAbout

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DisplayKeyInformation()
    End Sub

    ''' <summary>
    ''' The set function key.
    ''' </summary>
    Protected Friend Overrides Sub SetFunctionKey()
        ' Overrides the inherited hook by storing a fixed key string in the inherited field.
        Me.m_FunctionKey = "InsightAbout"
    End Sub

    Private Sub DisplayKeyInformation()
    End Sub

    Private Sub lnkSupport_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSupport.LinkClicked
        ' A mailto URI makes Process.Start open the default mail client; nothing is sent from
        ' here.
        System.Diagnostics.Process.Start("mailto:support@vendor.example")
    End Sub

    Private Sub lnkTortenix_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkTortenix.LinkClicked
        System.Diagnostics.Process.Start("http://www.vendor.example")
    End Sub


End Class
