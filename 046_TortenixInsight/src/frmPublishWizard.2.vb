' Collects what a report publish needs: a document description, an email subject, an HTML message
' body and a list of attachments. Display checks the mail settings, hides the delivery choice when
' running stand-alone or without a publish key, fills the editor's data-field menus and shows the
' form modally. Ribbon clicks go first to the standard menu, then to the HTML editor, and only
' then to the wizard's own tab-stepping, publish and attachment tools. Publish closes with OK only
' when the mail settings check passes.
Imports Tortenix.CoreV4

Partial Public Class frmPublishWizard
    Inherits Tortenix.CoreV4.frmBase

    Private WithEvents EmailContactSearchForm As Tortenix.CoreV4.frmEmailContactSearch

    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "InsightPublishWizard"
    End Sub

#Region "New code"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Publish and Previous start hidden because the wizard opens on its first tab. Next shows
        ' them as the user moves forward.
        tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu
        tbManager.Tools("Publish").SharedProps.Visible = False
        tbManager.Tools("Previous").SharedProps.Visible = False

        ' Both tabs are created hidden and handed to the HTML editor to hold its format and
        ' data-field tools. AddRibbonTab returns the existing tab if the key is already present.
        Dim AppTab As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Format", "Format", False)
        Dim FieldTab As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Data", "Data", False)
        ' The delegate lets the editor open this form's popup menus by key through ShowPopupMenu.
        TortenixHTML.BuildRibbon("", AppTab, FieldTab, New dShowPopupMenu(AddressOf ShowPopupMenu))
        TortenixHTML.ProcessInlineImages = Tortenix.CoreV4.ProcessInlineImages.Ignore
        TortenixHTML.ShowTextLibrary = False

    End Sub

#End Region

    Public Function Display(ByVal dataView As DataView, ByVal Document As Tortenix.Insight.ReportDocument) As System.Windows.Forms.DialogResult

        ' The result is ignored here. When settings are missing or incomplete, this replaces
        ' Common.curSMTPSettings and calls GetSettings before the form opens.
        CheckSMTPSettings()

        ' Or evaluates both sides, so Document.Report must be non-null even in stand-alone mode.
        ' In either case mail becomes the only delivery and both choices are hidden.
        If AnalysisBase.StandAloneMode = True Or Document.Report.PublishDocumentKey Is Nothing Then
            rdoMail.Checked = True
            rdoDefault.Visible = False
            rdoMail.Visible = False
        End If


        ' The menus are built from dataView.Table, the whole table behind the view, not from the
        ' view's filtered rows.
        TortenixHTML.BuildDataFieldMenus(dataView.Table)

        Return MyBase.ShowDialog()

    End Function


    Private Sub tbManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick

        ' Order matters: a key claimed by the standard menu or by the editor returns early and
        ' never reaches the wizard's own cases below.
        If RibbonExtender.ProcessStandardmenu(e.Tool.Key) = True Then Exit Sub

        If TortenixHTML.RibbonToolClick(e) = True Then Exit Sub
        Select Case e.Tool.Key

            Case "Publish"
                ' The description is treated as a file name, so slashes are rejected. The same
                ' check runs on Next, so it normally fails before the Finish tab is reached.
                If txtDocumentDesc.Text.Contains("/") Or txtDocumentDesc.Text.Contains("\") Then
                    CoreFunctions.ShowErrorMessage("Characters ""/"" And ""\"" are invalid please change them before publishing.", "Invalid file name")
                    Exit Sub
                End If

                ' Settings are checked again at publish time. If they are still incomplete and
                ' GetSettings returns False, the form closes with Cancel and Display returns
                ' Cancel instead of OK.
                If CheckSMTPSettings() = False Then
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If

                Me.Close()

            Case "Quit"
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()

            Case "Previous"
                ' This steps back one tab and hides Previous once index 0 is reached. Moving back
                ' always leaves the Finish step, so Publish is hidden and Next is shown.
                If tcWizard.SelectedTab.Index > 0 Then tcWizard.Tabs(tcWizard.SelectedTab.Index - 1).Selected = True
                If tcWizard.SelectedTab.Index = 0 Then tbManager.Tools("Previous").SharedProps.Visible = False
                tbManager.Tools("Publish").SharedProps.Visible = False
                tbManager.Tools("Next").SharedProps.Visible = True

            Case "Next"
                If txtDocumentDesc.Text.Contains("/") Or txtDocumentDesc.Text.Contains("\") Then
                    CoreFunctions.ShowErrorMessage("Characters ""/"" And ""\"" are invalid please change them before publishing.", "Invalid file name")
                    Exit Sub
                End If
                ' Next stops at the last tab. Publish appears only when the tab now selected has
                ' the key "Finish". For example, with three tabs, Next from index 1 selects index
                ' 2, and if that tab is Finish, Next hides.
                If tcWizard.SelectedTab.Index < (tcWizard.Tabs.Count - 1) Then tcWizard.Tabs(tcWizard.SelectedTab.Index + 1).Selected = True
                If tcWizard.SelectedTab.Key = "Finish" Then
                    tbManager.Tools("Publish").SharedProps.Visible = True
                    tbManager.Tools("Next").SharedProps.Visible = False
                End If
                tbManager.Tools("Previous").SharedProps.Visible = True

            Case "AddAttachment"
                'Select case type of file

                Select Case OpenFileDialog.ShowDialog

                    ' File attachments keep the full path as Value and leave Tag empty. Clipboard
                    ' attachments instead carry their content as a MemoryStream in Tag.
                    Case DialogResult.OK
                        Dim sFileName As String = OpenFileDialog.FileName
                        Dim i As New Infragistics.Win.UltraWinListView.UltraListViewItem
                        lvAttachments.Items.Add(i)
                        i.Value = sFileName

                        Dim ext As String = IO.Path.GetExtension(sFileName)
                        Dim assocIcon As Icon = CoreFunctions.FindAssocIcon(ext)
                        ' With no associated icon, only .pdf gets a fallback image; any other
                        ' extension is shown without one.
                        If assocIcon Is Nothing Then

                            Select Case IO.Path.GetExtension(sFileName).ToLower
                                Case ".pdf"
                                    i.Appearance.Image = My.Resources.pdf32
                            End Select

                        Else
                            i.Appearance.Image = assocIcon.ToBitmap
                        End If

                    Case DialogResult.Cancel
                        Exit Sub

                End Select

            Case "AddClipboard"
                'Check the clipboard to see if it contains something then add to attachments

                If My.Computer.Clipboard.ContainsImage Then
                    Dim MyIMage As Drawing.Image = My.Computer.Clipboard.GetImage

                    Dim mstream As New IO.MemoryStream
                    ' The size limit applies to the JPEG-encoded bytes. For example, 3,145,728
                    ' bytes / 1024 = 3072 KiB, which is over 2048 and rejected. The division is
                    ' floating-point, so even 2,097,153 bytes (2048.0009) is rejected.
                    MyIMage.Save(mstream, System.Drawing.Imaging.ImageFormat.Jpeg)

                    If (mstream.Length / 1024) > 2048 Then
                        MessageBox.Show("The attach image size can not be greater than 2 megabytes", "Upload Attachment")
                    Else

                        Dim i As New Infragistics.Win.UltraWinListView.UltraListViewItem
                        lvAttachments.Items.Add(i)
                        i.Value = "Clipboard.Jpeg"
                        ' The position is rewound so that anything reading Tag later starts at the
                        ' first byte.
                        mstream.Position = 0
                        i.Tag = mstream
                        i.Appearance.Image = My.Resources.ImageFile32
                    End If


                ElseIf My.Computer.Clipboard.ContainsText Then

                    ' ASCII encoding turns non-ASCII characters into '?', and the 2048 KiB limit
                    ' is measured on those bytes.
                    Dim encoding As System.Text.ASCIIEncoding = New System.Text.ASCIIEncoding
                    Dim byteConverter() As Byte
                    byteConverter = encoding.GetBytes(My.Computer.Clipboard.GetText)

                    If (byteConverter.Length / 1024) > 2048 Then
                        MessageBox.Show("The attach text size can not be greater than 2 megabytes", "Upload Attachment")
                    Else
                        Dim mtext As New IO.MemoryStream
                        mtext.Write(byteConverter, 0, byteConverter.Length)
                        mtext.Position = 0
                        Dim i As New Infragistics.Win.UltraWinListView.UltraListViewItem
                        i.Value = "Clipboard.txt"
                        lvAttachments.Items.Add(i)
                        i.Tag = mtext
                        i.Appearance.Image = My.Resources.TextFile32
                    End If

                End If

            Case "RemoveAttachment"

                Dim Item As Infragistics.Win.UltraWinListView.UltraListViewItem = lvAttachments.ActiveItem
                lvAttachments.Items.Remove(Item)
                ' The active item is removed and the tool disabled. Nothing in this handler
                ' enables it again.
                tbManager.Tools("RemoveAttachment").SharedProps.Enabled = False

        End Select

    End Sub

    Private Function CheckSMTPSettings() As Boolean
        ' Settings count as incomplete when they are absent, when there is no server and the mail
        ' router is off, or when there is no user email. And does not short-circuit, but both
        ' operands are safe here because the Nothing case is already handled by OrElse.
        If Common.curSMTPSettings Is Nothing OrElse (Common.curSMTPSettings.SMTPServer = "" And Common.curSMTPSettings.UseTortenixMailRouter = False) OrElse Common.curSMTPSettings.SMTPUserEmail = "" Then
            Common.curSMTPSettings = New SMTPSettings
            Return CBool(Common.curSMTPSettings.GetSettings)
        Else
            Return True
        End If

    End Function
    ''' <summary>
    ''' Set on every activation and never reset to False.
    ''' </summary>
    Private m_Initialised As Boolean = False

    Private Sub frmPublishWizard_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated
        m_Initialised = True

    End Sub
    Private Sub frmPublishWizard_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        ' The saved signature replaces the editor's HTML only when it is non-empty.
        If Common.CurrenttblUser.EmailSignature <> "" Then TortenixHTML.Html = Common.CurrenttblUser.EmailSignature
        TortenixHTML.Focus()

    End Sub
    Private Sub txtDocumentDesc_ValueChanged(sender As Object, e As EventArgs) Handles txtDocumentDesc.ValueChanged
        ' The subject copies the description only while the subject is empty. Typing "Q1" sets the
        ' subject to "Q" on the first keystroke; after that the subject is no longer empty, so it
        ' stays "Q".
        If txtEmailSubject.Text = "" Then txtEmailSubject.Text = txtDocumentDesc.Text
    End Sub

    Protected Friend Function AddRibbonTab(ByVal Key As String, ByVal Description As String, ByVal Visible As Boolean) As Infragistics.Win.UltraWinToolbars.RibbonTab
        If tbManager.Ribbon.Tabs.Exists(Key) Then
            Return tbManager.Ribbon.Tabs(Key)
        Else
            Dim rt As New Infragistics.Win.UltraWinToolbars.RibbonTab(Key, Description)
            tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {rt})
            ' The new tab is placed before the tab keyed "Help", so that tab must exist.
            tbManager.Ribbon.Tabs(rt.Key).Reposition(tbManager.Ribbon.Tabs("Help"), Infragistics.Win.RelativePosition.Before)
            rt.Visible = Visible
            Return rt
        End If
    End Function
    Public Sub ShowPopupMenu(ByVal key As String)
        Try
            ' An unknown popup key produces an error message instead of an exception.
            tbManager.ShowPopup(key)
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("ShowPopupMenu - PopupMenu " & key & " is not a member of this form", "ShowPopupMenu")
        End Try
    End Sub


End Class
