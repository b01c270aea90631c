' Shows a startup help form with a checkbox, one link per product webcast, a help link and a
' support-tickets link. On load, a LinkLabel is created for each entry in
' Common.Product.WebCastList and stacked down the form. Each label stores the entry's key in Tag
' and shows its value. All of them share one click handler, which passes that key and the label's
' text to LoadWebCast to open the video page.
Imports Infragistics.Win
Imports Tortenix.CoreV4

Public Class frmStartupHelp
    Inherits Tortenix.CoreV4.frmBase

    Public URL As String

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "StartupHelp"
    End Sub

    Private Sub frmStartupHelp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set the icon
        Me.Icon = StyleManager.Icon

        'Set the checkbox 
        chkOption.Checked = Not Common.CurrenttblUser.ShowStartUpHelp

        ' The first link sits at y=116 and each next one 25 pixels lower, so the third is at
        ' y=166.
        Dim top As Integer = 116
        For Each kp As KeyValuePair(Of String, String) In Common.Product.WebCastList
            Dim lnkNew As New LinkLabel
            lnkNew.AutoSize = True
            lnkNew.Location = New System.Drawing.Point(61, top)
            lnkNew.Size = New System.Drawing.Size(151, 13)
            InboxControlStyler1.SetStyleSettings(lnkNew, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", DefaultableBoolean.Default))
            lnkNew.TabStop = True
            lnkNew.Text = kp.Value
            ' Tag keeps the list key so the shared click handler can pass it to LoadWebCast as the
            ' id.
            lnkNew.Tag = kp.Key
            AddHandler lnkNew.LinkClicked, AddressOf lnkWebCast_LinkClicked
            Me.Controls.Add(lnkNew)
            top = top + 25
        Next
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmStartupHelp_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    End Sub

    Private Sub lnkWebCast_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim clickedLink = DirectCast(sender, LinkLabel)
        ' sender.tag is read late-bound, while the title comes from the cast label's Text.
        LoadWebCast(sender.tag, clickedLink.Text)
    End Sub

    Private Sub lnkHelp1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkHelp1.LinkClicked
        Common.HelpViewerInstance.LoadHelp("http://help.vendor.example", Common.Product.HelpName)
    End Sub

    Private Sub LoadWebCast(ByVal YoutubeId As String, ByVal Title As String)
        ' Both values are URL-encoded so spaces or ampersands in a title cannot break the query
        ' string.
        System.Diagnostics.Process.Start(String.Format("http://www.vendor.example/videoviewer/?id={0}&title={1}", System.Net.WebUtility.UrlEncode(YoutubeId), System.Net.WebUtility.UrlEncode(Title)))
    End Sub

    Private Sub lnkSupportTickets_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSupportTickets.LinkClicked
        TortenixUpdateInstance.DisplaySupportTickets()
    End Sub

End Class
