' Composes and sends HTML email, either as one message to typed addresses or as a merge that sends
' one message per row of a DataView. The Display overloads prepare the form state, and ProcessMail
' later branches on that state: a Nothing m_DataView means one message, anything else means batch
' mode. In batch mode tblEmailAddresses holds one row per view row, with a RowNo that maps back to
' the view, and the user edits it in dgList. Both paths end in SendMailItem, which merges row
' values into the editor HTML and calls Mail.SendMail. Attachments live in lvAttachments;
' file-backed Attachment objects are disposed only after every send that uses them.
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Text
Imports System.Net.Mail

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport


Public Class frmEmail

#Region "Private Variables"

    ''' <summary>
    ''' Passed to SendMailItem for each send; in batch mode it is overwritten for every row, so its
    ''' value after a batch belongs to the last row sent.
    ''' </summary>
    Dim m_RecipientID As System.Guid
    Dim m_ContactID As System.Guid
    ''' <summary>
    ''' Set only by the batch Display overload. Every other overload resets it to Nothing, and that
    ''' is what makes ProcessMail choose the single-message path.
    ''' </summary>
    Dim m_DataView As DataView
    Dim m_SQLSchemaInfo As DataTable
    ''' <summary>
    ''' Row whose values are merged into the body for a single send; Nothing means the body is sent
    ''' without merging.
    ''' </summary>
    Dim m_DataRow As DataRow
    ''' <summary>
    ''' Ordinal in m_DataView.Table of the column that holds addresses, used only when UseCommInfo
    ''' is False.
    ''' </summary>
    Dim SelectedColOrdinal As Integer = 0

    ''' <summary>
    ''' Chooses the column layout of tblEmailAddresses and how SendBatchMail reads each address. The
    ''' value the wizard returns replaces the value worked out in Display.
    ''' </summary>
    Private UseCommInfo As Boolean
    ''' <summary>
    ''' Receives the list passed to the batch Display. Inside that method the parameter of the same
    ''' name is used, so a list built there is kept only in the parameter.
    ''' </summary>
    Private CommunicationInfoList As List(Of CommunicationInfo)
    Private m_CommunicationInfo As CommunicationInfo
    ''' <summary>
    ''' Ordinals of extra view columns that are copied into the grid so the user can tell recipients
    ''' apart.
    ''' </summary>
    Private IdentifyFields As List(Of Integer)

    ''' <summary>
    ''' Data source of dgList in batch mode. Beyond the identity and address columns, each row
    ''' carries SendMail (whether to send), SendResultMessage (validation or send outcome) and RowNo
    ''' (position in m_DataView).
    ''' </summary>
    Private tblEmailAddresses As DataTable

    ''' <summary>
    ''' Toggled by ribbon tools and read by SetLayout; both flags start False, so the From and BCC
    ''' rows begin hidden.
    ''' </summary>
    Private BCCMailDisplayed As Boolean = False
    Private FromEmailDisplayed As Boolean = False

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Sets up the ribbon and editor once; recipient, body and attachments come later from one of
    ''' the Display overloads.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        If TortenixSecurity.SecurityOptions.LockEmailFromAddress = True Then
            ' The From box still receives the SMTP user address in frmEmail_Load; this setting
            ' only stops the user from editing it.
            txtFromEmail.ReadOnly = True
        End If

        Me.tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu
        Me.Icon = StyleManager.Icon

        ' Stays disabled until lvAttachments_ItemActivated enables it, so Delete always has an
        ' active item to remove.
        tbManager.Tools("DeleteAttachment").SharedProps.Enabled = False

        ' AddRibbonTab returns an existing tab when the key is already present, so calling this
        ' twice does not duplicate tabs.
        Dim FormatTab As RibbonTab = Me.AddRibbonTab("Format", "Format", True)
        Dim DataTab As RibbonTab = Me.AddRibbonTab("Data", "Data", True)

        ' The editor places its formatting and data-field tools on these tabs and opens its popup
        ' menus through the delegate, which routes to this form's toolbar manager.
        TortenixHTMLEditor.BuildRibbon("", FormatTab, DataTab, New dShowPopupMenu(AddressOf ShowPopupMenu))

        tcPlainText.Tabs("Content").Selected = True

        TortenixHTMLEditor.ProcessInlineImages = ProcessInlineImages.ConvertInLineImagesToSystem

        ' Both display flags are False here, so the From and BCC rows are hidden and the rows
        ' below move up.
        SetLayout()
    End Sub
#End Region


#Region "Display Form"
    ''' <summary>
    ''' Single-message overload. The To box gets the given address and CC is cleared. When a DataRow
    ''' is given, its table drives the merge-field menus and its values are merged at send time.
    ''' </summary>
    Public Sub Display(ByVal emailAddress As String, ByVal ContactID As System.Guid, RecipientID As System.Guid, ByVal DataRow As Object, Optional Subject As String = "", Optional Body As String = "")
        ' Clearing the view makes ProcessMail take the single-message path even if the form was
        ' used for a batch before.
        m_DataView = Nothing

        txtToEmail.Text = emailAddress
        txtCCMail.Text = ""

        TortenixHTMLEditor.Text = Body

        txtSubject.Text = Subject
        m_ContactID = ContactID
        m_RecipientID = RecipientID
        ' The Object argument is converted implicitly, so it must be a DataRow or Nothing.
        m_DataRow = DataRow

        If m_DataRow IsNot Nothing Then
            ' The menus are built from the row's own table, so the fields offered match the
            ' columns MergeContentText will find in m_DataRow.
            TortenixHTMLEditor.BuildDataFieldMenus(m_DataRow.Table)
        End If

        SetSignature()

        ' SetSignature replaces the editor content when a signature exists, so the body is pasted
        ' back after it.
        If CurrenttblUser.EmailSignature <> "" Then TortenixHTMLEditor.PasteHTML(Body)

        MyBase.Show()
    End Sub

    ''' <summary>
    ''' Overload for a prepared subject, body and in-memory attachments. The To, CC and contact
    ''' fields keep whatever values they already had.
    ''' </summary>
    Public Sub Display(ByVal Subject As String, ByVal Body As String, Attachments As List(Of ddEmailAttachment))
        m_DataView = Nothing

        txtSubject.Text = Subject

        ' SetSignature replaces the editor HTML, so it runs before the body is pasted, or the body
        ' would be lost.
        SetSignature()

        TortenixHTMLEditor.PasteHTML(Body)

        For Each Att As ddEmailAttachment In Attachments
            ' Entries without bytes are skipped and get no list item.
            If Att.Attachment IsNot Nothing Then
                ' Storing a stream in Tag is what marks the item as in-memory; SendIndividualMail
                ' and SendBatchMail then build the attachment from the stream, named by the item's
                ' Value, instead of opening a file.
                Dim Attach As New MemoryStream(Att.Attachment)

                Dim NewListItem As New UltraListViewItem
                lvAttachments.Items.Add(NewListItem)
                NewListItem.Value = Att.AttachmantName
                NewListItem.Tag = Attach

                Dim Ext As String = Path.GetExtension(Att.AttachmantName)
                ' Failures while looking up an icon are ignored; the item stays in the list, just
                ' without an image.
                Try
                    Dim MyIcon As System.Drawing.Icon = FindAssocIcon(Ext)
                    If MyIcon IsNot Nothing Then
                        NewListItem.Appearance.Image = MyIcon.ToBitmap
                    Else
                        ' Used only when no associated icon is found for the extension; .pdf gets
                        ' a built-in image and other extensions get none.
                        Select Case Path.GetExtension(Att.AttachmantName).ToLower
                            Case ".pdf"
                                NewListItem.Appearance.Image = My.Resources.pdf32
                        End Select
                    End If
                Catch ex As Exception

                End Try
            End If
        Next

        MyBase.Show()

    End Sub

    ''' <summary>
    ''' Overload for a contact plus one in-memory attachment. Nothing is merged into the body
    ''' because m_DataRow is cleared.
    ''' </summary>
    Public Sub Display(ByVal ContactID As System.Guid, Attachment As System.IO.MemoryStream, AttachmentName As String)
        m_DataView = Nothing

        txtToEmail.Text = ""
        txtCCMail.Text = ""

        TortenixHTMLEditor.Text = ""

        m_ContactID = ContactID
        m_DataRow = Nothing

        Dim NewListItem As New UltraListViewItem
        lvAttachments.Items.Add(NewListItem)
        NewListItem.Value = AttachmentName
        NewListItem.Tag = Attachment

        Try
            Dim Ext As String = Path.GetExtension(AttachmentName)
            Dim MyIcon As System.Drawing.Icon = FindAssocIcon(Ext)
            If MyIcon IsNot Nothing Then
                NewListItem.Appearance.Image = MyIcon.ToBitmap
            Else
                Select Case Path.GetExtension(AttachmentName).ToLower
                    Case ".pdf"
                        NewListItem.Appearance.Image = My.Resources.pdf32
                End Select
            End If
        Catch ex As Exception

        End Try

        ' A failure while loading the signature is ignored, so the form still opens with an empty
        ' body.
        Try
            SetSignature()
        Catch ex As Exception

        End Try

        MyBase.Show()
    End Sub


    ''' <summary>
    ''' Batch overload. It offers the possible address sources to frmEmailWizard and fills
    ''' tblEmailAddresses from the view according to the choice. It closes the form if the wizard is
    ''' not confirmed.
    ''' </summary>
    Public Sub Display(ByVal dataView As DataView, ByVal SQLSchemaInfo As DataTable, CommunicationInfoList As List(Of CommunicationInfo))

        Me.CommunicationInfoList = CommunicationInfoList

        tcPlainText.Tabs("List").Visible = True
        btnTo.Enabled = False
        ' This text is never validated, because in batch mode ProcessMail skips the To check and
        ' takes addresses from the grid.
        txtToEmail.Text = "(Emails will be sent to the recipients listed in the Mail to List)"
        txtToEmail.Enabled = False

        m_DataView = dataView
        TortenixHTMLEditor.BuildDataFieldMenus(dataView.Table)

        SetSignature()

        ' Each candidate address source is listed by its description. CommInfoIdx is that entry's
        ' index in the CommunicationInfo list, which is how the wizard's choice is mapped back.
        Dim DTEmails As New DataTable
        DTEmails.Columns.Add(New DataColumn("Description"))
        DTEmails.Columns.Add(New DataColumn("CommInfoIdx", GetType(Integer)))

        If Common.DashboardBaseAssembly Is Nothing Then
            ' Without the dashboard assembly no candidates are listed, but the wizard's
            ' UseCommInfo still decides the mode afterwards.
            UseCommInfo = False
        Else
            Dim i As Integer = 0
            UseCommInfo = True
            If CommunicationInfoList Is Nothing Then
                ' No list was supplied, so one is built: each distinct BaseTableName from the
                ' schema is looked up in the dashboard and then in the plugin definition.
                Dim tblTables As New List(Of String)
                For Each Row As DataRow In SQLSchemaInfo.Rows
                    If Row("BaseTableName") IsNot DBNull.Value Then
                        If tblTables.Contains(Row("BaseTableName")) = False Then
                            tblTables.Add(Row("BaseTableName"))
                        End If
                    End If
                Next

                CommunicationInfoList = New List(Of CommunicationInfo)

                For Each Item As String In tblTables
                    ' The dashboard type is created by name and its GetCommunicationInfo is called
                    ' late-bound, so a missing or changed method fails only at run time.
                    Dim DashboardCommunicationInfo As Object = Common.DashboardBaseAssembly.CreateInstance("Tortenix.Dashboard.DashboardCommunicationInfo")
                    Dim CommInfo As List(Of CommunicationInfo) = DashboardCommunicationInfo.GetCommunicationInfo(Item)
                    If CommInfo IsNot Nothing Then
                        For Each Comm As CommunicationInfo In CommInfo
                            ' Entries without an address are neither listed nor kept, so i stays
                            ' equal to the entry's index in the new list.
                            If Comm.EmailAddress <> "" Then
                                CommunicationInfoList.Add(Comm)
                                DTEmails.Rows.Add(Comm.Description, i)
                                i = i + 1
                            End If
                        Next
                    End If
                    CommInfo = Common.PluginDefinition.GetCommunicationInfo(Item)
                    If CommInfo IsNot Nothing Then
                        For Each Comm As CommunicationInfo In CommInfo
                            If Comm.EmailAddress <> "" Then
                                CommunicationInfoList.Add(Comm)
                                DTEmails.Rows.Add(Comm.Description, i)
                                i = i + 1
                            End If
                        Next
                    End If
                Next
            Else
                For Each CommInfoItem As CommunicationInfo In CommunicationInfoList
                    If CommInfoItem.EmailAddress <> "" Then
                        DTEmails.Rows.Add(CommInfoItem.Description, i)
                    End If
                    ' Here i advances even for skipped entries, so CommInfoIdx is the position in
                    ' the supplied list. For example, with [A without address, B with address],
                    ' the only row is (B, 1), and CommunicationInfoList(1) is B.
                    i = i + 1
                Next
            End If
        End If

        Dim EmailSelector As New frmEmailWizard
        Dim Response As DialogResult = EmailSelector.SelectEmailAddresses(DTEmails, SQLSchemaInfo)

        ' Any result other than OK abandons the whole batch, and the form is closed before it is
        ' ever shown.
        If Response <> DialogResult.OK Then
            Me.Close()
            Exit Sub
        End If

        UseCommInfo = EmailSelector.UseCommInfo

        If UseCommInfo = True Then
            ' Indexes the parameter list, which is the freshly built list when none was supplied.
            m_CommunicationInfo = CommunicationInfoList(EmailSelector.CommInfoIndex)
        Else
            SelectedColOrdinal = EmailSelector.ColumnOrdinal
            IdentifyFields = EmailSelector.IdentifyFields
        End If

        tblEmailAddresses = New DataTable

        If UseCommInfo = True Then
            ' CommunicationInfo fields hold column names of m_DataView; a grid column is created
            ' only for the fields that are set.
            If m_CommunicationInfo.BusinessName <> "" Then tblEmailAddresses.Columns.Add(New DataColumn("BusinessName", GetType(String)))
            If m_CommunicationInfo.FirstName <> "" Then tblEmailAddresses.Columns.Add(New DataColumn("FirstName", GetType(String)))
            If m_CommunicationInfo.LastName <> "" Then tblEmailAddresses.Columns.Add(New DataColumn("LastName", GetType(String)))
            If m_CommunicationInfo.JobTitle <> "" Then tblEmailAddresses.Columns.Add(New DataColumn("JobTitle", GetType(String)))
            tblEmailAddresses.Columns.Add(New DataColumn("EmailAddress", GetType(String)))
            tblEmailAddresses.Columns.Add(New DataColumn("SendMail", GetType(Boolean)))
            tblEmailAddresses.Columns.Add(New DataColumn("SendResultMessage", GetType(String)))
            tblEmailAddresses.Columns.Add(New DataColumn("RowNo", GetType(Integer)))

            dgList.DataSource = tblEmailAddresses

            ' Walks the view by position and stores i as RowNo, so SendBatchMail can reach the
            ' same view row again with m_DataView(RowNo). Skipped deleted rows still consume an
            ' index.
            For i As Integer = 0 To m_DataView.Count - 1
                Dim dv As DataRowView = m_DataView(i)
                If dv.Row.RowState <> DataRowState.Deleted Then
                    Dim dr As DataRow = tblEmailAddresses.NewRow
                    If m_CommunicationInfo.BusinessName <> "" AndAlso m_DataView.Table.Columns.Contains(m_CommunicationInfo.BusinessName) Then
                        dr("BusinessName") = dv(m_CommunicationInfo.BusinessName)
                    End If
                    If m_CommunicationInfo.FirstName <> "" AndAlso m_DataView.Table.Columns.Contains(m_CommunicationInfo.FirstName) Then
                        dr("FirstName") = dv(m_CommunicationInfo.FirstName)
                    End If
                    If m_CommunicationInfo.LastName <> "" AndAlso m_DataView.Table.Columns.Contains(m_CommunicationInfo.LastName) Then
                        dr("LastName") = dv(m_CommunicationInfo.LastName)
                    End If
                    If m_CommunicationInfo.JobTitle <> "" AndAlso m_DataView.Table.Columns.Contains(m_CommunicationInfo.JobTitle) Then
                        dr("JobTitle") = dv(m_CommunicationInfo.JobTitle)
                    ElseIf Mid(m_CommunicationInfo.JobTitle, 1, 1) = "'" Then
                        dr("JobTitle") = Mid(m_CommunicationInfo.JobTitle, 2, m_CommunicationInfo.JobTitle.Length - 2)
                    End If

                    If m_CommunicationInfo.EmailAddress <> "" AndAlso m_DataView.Table.Columns.Contains(m_CommunicationInfo.EmailAddress) Then
                        dr("EmailAddress") = dv(m_CommunicationInfo.EmailAddress)
                        ' A row is ticked for sending only when its address is non-null and passes
                        ' ValidEmail; the user can change the tick in the grid before sending.
                        If dv(m_CommunicationInfo.EmailAddress) Is DBNull.Value OrElse Not CoreFunctions.ValidEmail(dv(m_CommunicationInfo.EmailAddress)) Then
                            dr("SendMail") = False
                        Else
                            dr("SendMail") = True
                        End If
                    Else
                        ' If the CommunicationInfo names no existing address column, the row is
                        ' unticked and its EmailAddress stays empty.
                        dr("SendMail") = False
                    End If
                    dr("SendResultMessage") = ""
                    dr("RowNo") = i
                    tblEmailAddresses.Rows.Add(dr)
                End If
            Next
        Else
            ' The address column is skipped here and added after the loop, so it appears once and
            ' last even if it is also an identify field.
            For Each j As Integer In IdentifyFields
                If j <> SelectedColOrdinal Then tblEmailAddresses.Columns.Add(New DataColumn(m_DataView.Table.Columns(j).ColumnName, GetType(String)))
            Next
            tblEmailAddresses.Columns.Add(New DataColumn(m_DataView.Table.Columns(SelectedColOrdinal).ColumnName, GetType(String)))
            tblEmailAddresses.Columns.Add(New DataColumn("SendMail", GetType(Boolean)))
            tblEmailAddresses.Columns.Add(New DataColumn("SendResultMessage", GetType(String)))
            tblEmailAddresses.Columns.Add(New DataColumn("RowNo", GetType(Integer)))

            dgList.DataSource = tblEmailAddresses
            For i As Integer = 0 To m_DataView.Count - 1
                Dim dv As DataRowView = m_DataView(i)
                If dv.Row.RowState <> DataRowState.Deleted Then
                    Dim dr As DataRow = tblEmailAddresses.NewRow

                    For Each j As Integer In IdentifyFields
                        If j <> SelectedColOrdinal Then dr(m_DataView.Table.Columns(j).ColumnName) = dv(m_DataView.Table.Columns(j).ColumnName)
                    Next

                    ' The address is read by ordinal from the view and stored under that column's
                    ' name, which is how SendBatchMail reads it back.
                    dr(m_DataView.Table.Columns(SelectedColOrdinal).ColumnName) = dv(SelectedColOrdinal)

                    If dv(SelectedColOrdinal) Is DBNull.Value OrElse Not CoreFunctions.ValidEmail(dv(SelectedColOrdinal)) Then
                        dr("SendMail") = False
                    Else
                        dr("SendMail") = True
                    End If
                    dr("SendResultMessage") = ""
                    dr("RowNo") = i
                    tblEmailAddresses.Rows.Add(dr)
                End If
            Next

        End If

        ' Widens whichever column comes first, which depends on the fields the chosen mode added.
        dgList.DisplayLayout.Bands(0).Columns(0).Width = 150
        dgList.DisplayLayout.Bands(0).Columns("SendResultMessage").Width = 150

        ' The grid is editable so that addresses can be corrected and SendMail ticks changed.
        ' SendMail and the address column enter edit mode on click, and the other columns select
        ' their text.
        dgList.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
        dgList.DisplayLayout.Override.CellClickAction = CellClickAction.EditAndSelectText

        ' RowNo is only the link back to the view, so it is hidden from the user.
        dgList.DisplayLayout.Bands(0).Columns("RowNo").Hidden = True
        dgList.DisplayLayout.Bands(0).Columns("SendMail").CellClickAction = CellClickAction.Edit

        If UseCommInfo Then
            dgList.DisplayLayout.Bands(0).Columns("EmailAddress").CellClickAction = CellClickAction.Edit
        Else
            dgList.DisplayLayout.Bands(0).Columns(m_DataView.Table.Columns(SelectedColOrdinal).ColumnName).CellClickAction = CellClickAction.Edit
        End If

        MyBase.Show()

    End Sub

#End Region

    Protected Friend Overrides Sub SetFunctionKey()
        m_FunctionKey = "SendEmail"
    End Sub

    ''' <summary>
    ''' Load runs on the first Show, so this happens after a Display overload has set up the form.
    ''' SMTP settings are loaded once and cached in curSMTPSettings; if they cannot be obtained, the
    ''' form closes before appearing.
    ''' </summary>
    Private Sub frmEmail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If curSMTPSettings Is Nothing OrElse curSMTPSettings.SMTPServer = "" Then
            curSMTPSettings = New SMTPSettings()
            If curSMTPSettings.GetSettings() = False Then
                MyBase.Close()
                Exit Sub
            End If
        End If

        ' Replaces any From value with the SMTP account address every time the form loads.
        txtFromEmail.Text = curSMTPSettings.SMTPUserEmail

    End Sub

#Region "Tool Bar"

    Private Sub tbManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        ' The editor gets the first chance at every tool click; this form's cases run only when
        ' the editor did not handle the tool.
        If TortenixHTMLEditor.RibbonToolClick(e) = True Then
            Exit Sub
        End If

        Select Case e.Tool.Key
            Case "Send"
                ProcessMail()
            Case "Close"
                Me.Close()
            Case "AddAttachment"
                Dim dr As DialogResult
                dr = OpenFileDialog.ShowDialog
                If dr = DialogResult.OK Then
                    ' File items store only the path in Value and no Tag, so the file is opened
                    ' when a send builds its attachments, not now.
                    Dim fName As String = OpenFileDialog.FileName

                    Dim ListItem As New UltraListViewItem
                    lvAttachments.Items.Add(ListItem)
                    ListItem.Value = fName
                    Dim ext As String = Path.GetExtension(fName)
                    Dim MyIcon As System.Drawing.Icon = FindAssocIcon(ext)
                    If MyIcon IsNot Nothing Then
                        ListItem.Appearance.Image = MyIcon.ToBitmap
                    Else
                        Select Case Path.GetExtension(fName).ToLower
                            Case ".pdf"
                                ListItem.Appearance.Image = My.Resources.pdf32
                        End Select
                    End If
                End If
            Case "AddClipboard"
                If My.Computer.Clipboard.ContainsImage Then
                    Dim bImage As System.Drawing.Image
                    Dim bimageStream As New MemoryStream()

                    bImage = My.Computer.Clipboard.GetImage
                    ' The clipboard image is re-encoded as JPEG in memory. The stream is rewound
                    ' so the attachment later reads it from the start.
                    bImage.Save(bimageStream, Imaging.ImageFormat.Jpeg)
                    bimageStream.Position = 0

                    Dim bNumKb As Double = bimageStream.Length / 1024
                    ' The limit is 2048 KB. For example, 3,145,728 bytes / 1024 = 3072 KB, which
                    ' is rejected.
                    If bNumKb > 2048 Then
                        MessageBox.Show("The attach image size can not be greater than 2 megabytes", "Upload Attachment")
                    Else

                        Dim ListItem As New UltraListViewItem
                        lvAttachments.Items.Add(ListItem)
                        ListItem.Value = "Clipboard.Jpeg"
                        ListItem.Tag = bimageStream
                        ListItem.Appearance.Image = My.Resources.Preferences32
                    End If

                ElseIf My.Computer.Clipboard.ContainsText Then
                    ' ASCII encoding replaces every non-ASCII character with '?', so such text is
                    ' not attached unchanged.
                    Dim MyEncoding As New ASCIIEncoding()
                    Dim bytText As Byte() = MyEncoding.GetBytes(My.Computer.Clipboard.GetText)

                    Dim bNumKb As Double = bytText.Length / 1024
                    If bNumKb > 2048 Then
                        MessageBox.Show("The attach text size can not be greater than 2 megabytes", "Upload Attachment")
                    Else

                        Dim MemStream As New MemoryStream
                        MemStream.Write(bytText, 0, bytText.Length)
                        MemStream.Position = 0

                        Dim ListItem As New UltraListViewItem
                        ListItem.Value = "Clipboard.txt"
                        lvAttachments.Items.Add(ListItem)
                        ListItem.Tag = MemStream
                        ListItem.Appearance.Image = My.Resources.Remission32

                    End If
                ElseIf My.Computer.Clipboard.ContainsFileDropList Then
                    For Each fName As String In My.Computer.Clipboard.GetFileDropList()
                        Try
                            Dim FSI As FileInfo
                            FSI = New FileInfo(fName)

                            ' Size is checked now, but the file is read at send time, so a file
                            ' that changes afterwards is sent as it is then.
                            Dim bNumKb As Double = FSI.Length / 1024
                            If bNumKb > 2048 Then
                                MessageBox.Show("The attach file size can not be greater than 2 megabytes - File '" & fName & "' has been skipped", "Upload Attachment")
                                ' An oversized file is skipped after its message, and the
                                ' remaining dropped files are still processed.
                                Continue For
                            End If

                            Dim ListItem As New UltraListViewItem
                            lvAttachments.Items.Add(ListItem)
                            ListItem.Value = fName
                            Dim ext As String = Path.GetExtension(fName)
                            Dim MyIcon As System.Drawing.Icon = FindAssocIcon(ext)
                            If MyIcon IsNot Nothing Then
                                ListItem.Appearance.Image = MyIcon.ToBitmap
                            Else
                                Select Case Path.GetExtension(fName).ToLower
                                    Case ".pdf"
                                        ListItem.Appearance.Image = My.Resources.pdf32
                                End Select
                            End If
                        Catch ex As Exception
                            MessageBox.Show("Failed to attach " & fName & " - " & ex.Message, "Attach File")
                        End Try
                    Next

                Else
                    MessageBox.Show("The data currently held in your clipboard can not be attached", "Attach Clipboard")

                End If
            Case "DeleteAttachment"
                Dim ListItem As UltraListViewItem
                ListItem = lvAttachments.ActiveItem
                ' Removing the item discards its Tag, including any in-memory stream it held.
                lvAttachments.Items.Remove(ListItem)
                tbManager.Tools("DeleteAttachment").SharedProps.Enabled = False
            Case "FromEmail"
                FromEmailDisplayed = Not FromEmailDisplayed
                SetLayout()

            Case "BCCMail"
                BCCMailDisplayed = Not BCCMailDisplayed
                SetLayout()

        End Select
    End Sub

#End Region

#Region "Process Mail"

    Private Sub ProcessMail()
        ' Commas are turned into semicolons so ValidMultiEmail and the mail sender see a single
        ' separator.
        txtCCMail.Text = txtCCMail.Text.Replace(",", ";")
        txtToEmail.Text = txtToEmail.Text.Replace(",", ";")
        txtBCCMail.Text = txtBCCMail.Text.Replace(",", ";")

        ' Blank CC and BCC are allowed; when non-blank, every address must validate before
        ' anything is sent.
        If txtCCMail.Text <> "" AndAlso Not ValidMultiEmail(txtCCMail.Text) Then
            Prompt("The CC Email address is Invalid", "Invalid Email", MessageBoxButtons.OK)
            Exit Sub
        End If

        If txtBCCMail.Text <> "" AndAlso Not ValidMultiEmail(txtBCCMail.Text) Then
            Prompt("The BCC Email address is Invalid", "Invalid Email", MessageBoxButtons.OK)
            Exit Sub
        End If

        If Me.m_DataView Is Nothing Then
            If txtToEmail.Text = "" OrElse Not ValidMultiEmail(txtToEmail.Text) Then
                Prompt("The Email address is Invalid", "Invalid Email", MessageBoxButtons.OK)
                Exit Sub
            End If
            ' The form closes only when the send succeeds; on failure it stays open so the user
            ' can correct and retry.
            Dim bResult As Boolean = SendIndividualMail()

            If bResult = True Then
                Me.Close()
            End If
        Else
            ' Commits any cell still being edited into tblEmailAddresses, so SendBatchMail reads
            ' the user's latest ticks and addresses.
            dgList.UpdateData()
            SendBatchMail()
        End If
    End Sub

    ''' <summary>
    ''' Builds the attachment list, letting the user retry after failures, then sends one message.
    ''' It returns False on validation or send failure after telling the user.
    ''' </summary>
    Private Function SendIndividualMail() As Boolean
        If txtToEmail.Text = "" Or Not ValidMultiEmail(txtToEmail.Text) Then
            Prompt("The Email address is Invalid or Missing", "Invalid Emails", MessageBoxButtons.OK)
            Return False
        End If

        Dim Cont As Boolean = True
        Dim MailAttachments As New List(Of System.Net.Mail.Attachment)
        ' Each Retry rebuilds the whole list from the start. Cont ends up as the answer given for
        ' the last failing item in that pass.
        While Cont = True
            Cont = False

            Dim ListItem As UltraListViewItem
            For Each ListItem In lvAttachments.Items
                Dim ItemName As String = ""

                Try
                    Dim MailAttachment As System.Net.Mail.Attachment
                    ' A stream Tag gives an in-memory attachment named by the item's Value;
                    ' otherwise Value is a path and the Attachment constructor opens the file.
                    If TypeOf ListItem.Tag Is Stream Then
                        MailAttachment = New System.Net.Mail.Attachment(CType(ListItem.Tag, Stream), CStr(ListItem.Value))
                        ItemName = "Clipboard"
                    Else
                        ItemName = ListItem.Value
                        MailAttachment = New System.Net.Mail.Attachment(ListItem.Value)
                    End If
                    MailAttachments.Add(MailAttachment)
                Catch ex As Exception
                    ' Locked files are recognised by the exception message text, which only
                    ' changes the wording of the prompt.
                    If ex.Message.IndexOf("because it is being used by another process") > 1 Then
                        Dim dr As DialogResult
                        dr = Prompt("The Attachment " & ItemName & " cannot be attached as it is currently open by another process", "Send Mail", MessageBoxButtons.RetryCancel)
                        If dr = DialogResult.Cancel Then
                            Cont = False
                        Else
                            Cont = True
                        End If
                    Else
                        Dim dr As DialogResult
                        dr = Prompt("The Attachment " & ItemName & " cannot be attached - " & ex.Message, "Send Mail", MessageBoxButtons.RetryCancel)
                        If dr = DialogResult.Cancel Then
                            Cont = False
                        Else
                            Cont = True
                        End If
                    End If


                End Try
            Next

            ' Before a retry, files opened in the failed pass are closed and the list is
            ' restarted. After Cancel, the message goes out with only the attachments that
            ' succeeded.
            If Cont Then
                DisposeFileAttachments(MailAttachments)
                MailAttachments = New List(Of Attachment)
            End If

        End While


        Dim bret As Boolean = True
        Dim ResolvedEmailMessage As String = ""
        Dim Result As String = ""

        bret = SendMailItem(txtToEmail.Text, txtCCMail.Text, txtBCCMail.Text, m_DataRow, Result, ResolvedEmailMessage, m_ContactID, m_RecipientID, Nothing, MailAttachments.ToArray)
        ' Only file-backed attachments are disposed; stream-backed ones are left open because
        ' their streams belong to the list items.
        DisposeFileAttachments(MailAttachments)

        If bret = False Then
            Prompt(Result, "Send Mail", MessageBoxButtons.OK)
        End If

        Return bret
    End Function

    ''' <summary>
    ''' Runs in two passes. The first pass checks the address of every ticked row and records
    ''' problems in SendResultMessage. The second pass builds the attachments once and sends one
    ''' merged message per ticked row, updating the progress bar.
    ''' </summary>
    Private Sub SendBatchMail()
        Dim cMail As New Mail

        Dim bret As Boolean = True

        Dim Success As Integer = 0
        Dim blnCont As Boolean = True

        For Each dr As DataRow In tblEmailAddresses.Rows
            If CBool(dr("SendMail")) Then
                Dim EmailAddress As String
                If UseCommInfo Then
                    ' Reading the cell through ToString treats DBNull as blank.
                    If dr("EmailAddress").ToString = "" Then
                        EmailAddress = ""
                        blnCont = False
                    Else
                        EmailAddress = dr("EmailAddress")
                    End If
                Else
                    EmailAddress = dr(m_DataView.Table.Columns(SelectedColOrdinal).ColumnName).ToString
                End If

                ' Rows that fail here keep their SendMail tick, so they are still attempted if the
                ' user chooses to continue.
                If EmailAddress = "" Then
                    blnCont = False
                    dr("SendResultMessage") = "Blank Address"
                ElseIf Not ValidEmail(EmailAddress) Then
                    blnCont = False
                    dr("SendResultMessage") = "Invalid Address"
                End If
            End If
        Next

        If blnCont = False Then
            ' Only Yes continues; No and Cancel both stop before any attachment is opened.
            If Prompt("One or more of the recipients has an Invalid or Missing Email Address - Do you want to continue", "Invalid Emails", MessageBoxButtons.YesNoCancel) <> DialogResult.Yes Then Exit Sub
        End If

        ' Arrays of Count - 1 upper bound hold one entry per list item; with no attachments they
        ' are empty. Each attachment is built once and shared by every recipient.
        ' SharedAttachments wraps the same content stream under a new Guid.
        Dim SharedAttachments As ContactActivitySharedAttachment() = New ContactActivitySharedAttachment(lvAttachments.Items.Count - 1) {}
        Dim FileAttachments As Attachment() = New Attachment(lvAttachments.Items.Count - 1) {}
        Dim i As Integer = 0

        Dim ListItem As UltraListViewItem
        For Each ListItem In lvAttachments.Items
            Dim ItemName As String = ""
            Try
                Dim MailAttachment As System.Net.Mail.Attachment
                If TypeOf ListItem.Tag Is Stream Then
                    MailAttachment = New System.Net.Mail.Attachment(CType(ListItem.Tag, Stream), CStr(ListItem.Value))
                    ItemName = "Clipboard"
                Else
                    ItemName = ListItem.Value
                    MailAttachment = New System.Net.Mail.Attachment(ListItem.Value)
                End If

                FileAttachments(i) = MailAttachment
                SharedAttachments(i) = New ContactActivitySharedAttachment(MailAttachment.ContentStream, MailAttachment.Name, Guid.NewGuid)
                i = i + 1

            Catch ex As Exception
                If ex.Message.IndexOf("because it is being used by another process") > 1 Then
                    ShowErrorMessage("The Attachment " & ItemName & " of the cannot be attached as it is currently open by another process", "Send Mail")
                Else
                    ShowErrorMessage("The Attachment " & ItemName & " of the cannot be attached - " & ex.Message, "Send Mail")
                End If
                DisposeFileAttachments(FileAttachments)
                Exit Sub
            End Try
        Next

        Dim ValidCount As Integer = 0
        Dim Count As Integer = 0

        For Each dr As DataRow In tblEmailAddresses.Rows
            ' Count includes unticked rows so the progress bar reaches 100 percent; ValidCount
            ' counts only rows actually attempted.
            Count = Count + 1
            If CBool(dr("SendMail")) Then
                ValidCount = ValidCount + 1
                Dim EmailAddress As String
                If UseCommInfo Then
                    If dr("EmailAddress").ToString = "" Then
                        EmailAddress = ""
                    Else
                        EmailAddress = dr("EmailAddress")
                        ' The contact and recipient IDs for the row are read from the view row
                        ' found through RowNo, when the CommunicationInfo names columns present in
                        ' the view; otherwise Nothing leaves Guid.Empty.
                        If m_DataView.Table.Columns.Contains(m_CommunicationInfo.RecipientIDColumn) Then
                            m_RecipientID = m_DataView(dr("RowNo"))(m_CommunicationInfo.RecipientIDColumn)
                        Else
                            m_RecipientID = Nothing
                        End If
                        If m_DataView.Table.Columns.Contains(m_CommunicationInfo.OriginatingContactIDColumn) Then
                            m_ContactID = m_DataView(dr("RowNo"))(m_CommunicationInfo.OriginatingContactIDColumn)
                        Else
                            m_ContactID = Nothing
                        End If
                    End If
                Else
                    ' In column mode no IDs are available, so each send gets empty Guids.
                    EmailAddress = dr(m_DataView.Table.Columns(SelectedColOrdinal).ColumnName).ToString
                    m_RecipientID = Nothing
                    m_ContactID = Nothing
                End If

                Dim ResolvedEmailString As String = ""
                ' The row's SendResultMessage cell is passed ByRef, so the outcome message from
                ' SendMail is copied back into the grid row.
                bret = SendMailItem(EmailAddress, txtCCMail.Text, txtBCCMail.Text, m_DataView(dr("RowNo")).Row, dr("SendResultMessage"), ResolvedEmailString, m_ContactID, m_RecipientID, SharedAttachments, FileAttachments)
                If bret = True Then
                    Success = Success + 1
                End If
            End If
            ' Percentage of rows processed; for example, row 3 of 12 gives 3 / 12 * 100 = 25.
            ' DoEvents lets the bar and grid repaint during the loop.
            StatusBar.Panels("Progress").ProgressBarInfo.Value = (Count / tblEmailAddresses.Rows.Count) * 100
            Application.DoEvents()

        Next
        DisposeFileAttachments(FileAttachments)

        ' Both counts cover ticked rows only, including rows marked with a bad address that the
        ' user chose to send anyway.
        If Success = ValidCount Then
            Prompt("The Email has been sent to all the Selected Recipients - Please note the Send Message", "Emails Sent", MessageBoxButtons.OK)
        Else
            Prompt("The Email has been sent to " & Success & " of the " & ValidCount & " Selected Recipients", "Emails Sent", MessageBoxButtons.OK)
        End If

        ' Shows the List tab so the user can read each row's SendResultMessage.
        tcPlainText.Tabs("List").Selected = True

    End Sub


#End Region

#Region "Send Email Item"
    ''' <summary>
    ''' Reads the editor content afresh on each call and merges the row's values into the HTML only,
    ''' not into the plain-text part. Success, and ResultMessage, come straight from Mail.SendMail.
    ''' </summary>
    Private Function SendMailItem(ByVal ToEmail As String, ByVal ccEmail As String, ByVal bcEmail As String, ByVal dr As DataRow, ByRef ResultMessage As String, ByRef ResolvedEmailMessage As String, ByVal ContactID As Guid, ByVal RecipientID As Guid, ByVal ListSharedAttachment() As ContactActivitySharedAttachment, Optional ByVal Attachments As Attachment() = Nothing) As Boolean
        Dim cMail As New Mail

        Dim NewBody As String = TortenixHTMLEditor.Html
        Dim Plaintext As String = TortenixHTMLEditor.PlainText

        If dr IsNot Nothing Then
            NewBody = MergeContentText(NewBody, dr)
        End If

        Dim bret As Boolean = cMail.SendMail(txtFromEmail.Text, ToEmail, ccEmail, bcEmail, txtSubject.Text, TortenixHTMLEditor.HTMLFileLocation, NewBody, Plaintext, ResultMessage, ContactID, RecipientID, ListSharedAttachment, Attachments)

        Return bret
    End Function

#End Region

    Private Sub lvAttachments_ItemActivated(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinListView.ItemActivatedEventArgs) Handles lvAttachments.ItemActivated
        tbManager.Tools("DeleteAttachment").SharedProps.Enabled = True
    End Sub

    ''' <summary>
    ''' Loads the user's signature into the editor, replacing all current HTML. This is why callers
    ''' paste or set the body after calling it.
    ''' </summary>
    Private Sub SetSignature()
        If CurrenttblUser.EmailSignature <> "" Then

            Dim Signature As String = CurrenttblUser.EmailSignature
            ' The search runs on a lowered copy, and its positions are applied to the original
            ' text.
            Dim pos As Integer = InStr(1, Signature.ToLower, "<meta name", vbBinaryCompare)

            If pos <> 0 Then
                Dim pos2 As Integer = InStr(pos + 1, Signature.ToLower, ">", vbBinaryCompare)
                ' Cuts out the first "<meta name ...>" tag. For example, in "<meta name=x>Hi", pos
                ' = 1 and pos2 = 13, so the result is "" & Mid(s, 14) = "Hi".
                Signature = Mid(Signature, 1, pos - 1) & Mid(Signature, pos2 + 1)
            End If
            TortenixHTMLEditor.Html = Signature
        End If
    End Sub

    Private Sub frmEmail_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Focus goes to the first empty field among To and Subject. In batch mode To holds
        ' placeholder text, so focus lands on Subject or the editor.
        If txtToEmail.Text = "" Then
            txtToEmail.Focus()
            Exit Sub
        End If
        If txtSubject.Text = "" Then
            txtSubject.Focus()
            Exit Sub
        End If

        TortenixHTMLEditor.Focus()

    End Sub

#Region "Ribbon"
    ''' <summary>
    ''' Returns the tab already registered under the key, or else adds a new tab to
    ''' NonInheritedRibbonTabs with the given visibility.
    ''' </summary>
    Protected Friend Function AddRibbonTab(ByVal Key As String, ByVal Description As String, ByVal Visible As Boolean) As Infragistics.Win.UltraWinToolbars.RibbonTab
        If tbManager.Ribbon.Tabs.Exists(Key) = True Then
            Return tbManager.Ribbon.Tabs(Key)
        End If

        Dim FormatTab As New Infragistics.Win.UltraWinToolbars.RibbonTab(Key, Description)
        tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {FormatTab})
        FormatTab.Visible = Visible
        Return FormatTab
    End Function
    Private Delegate Sub dShowPopupMenu(ByVal Key As String)

    ''' <summary>
    ''' Called by the editor through the delegate registered in the constructor; a key that names no
    ''' popup is reported to the user instead of being thrown.
    ''' </summary>
    Public Sub ShowPopupMenu(ByVal key As String)
        Try
            tbManager.ShowPopup(key)
        Catch ex As Exception
            ShowErrorMessage("ShowPopupMenu - PopupMenu " & key & " is not a member of this form", "ShowPopupMenu")
        End Try

    End Sub
#End Region


    ''' <summary>
    ''' Lays the header rows out in 26-pixel steps and gives the tab control the rest of the height.
    ''' Hidden From and BCC rows take no space.
    ''' </summary>
    Private Sub SetLayout()
        lblFromEmail.Visible = FromEmailDisplayed
        txtFromEmail.Visible = FromEmailDisplayed

        btnBcc.Visible = BCCMailDisplayed
        txtBCCMail.Visible = BCCMailDisplayed

        Dim NumMoveUp As Integer = Math.Abs(CInt(FromEmailDisplayed = True))

        ' CInt(True) is -1 in VB, so Abs turns the flag into 1 or 0. Example: with From hidden and
        ' BCC shown, To sits at lblFromEmail.Top, CC at +26, BCC at +52 and Subject at +78.
        btnTo.Top = lblFromEmail.Top + (Math.Abs(CInt(FromEmailDisplayed = True)) * 26)
        txtToEmail.Top = btnTo.Top
        btnCc.Top = btnTo.Top + 26
        txtCCMail.Top = btnCc.Top
        btnBcc.Top = btnCc.Top + 26
        ' The BCC row is positioned even while hidden; only the Subject offset depends on whether
        ' it is shown.
        txtBCCMail.Top = btnBcc.Top

        lblSubject.Top = btnBcc.Top + (Math.Abs(CInt(BCCMailDisplayed = True)) * 26)
        txtSubject.Top = lblSubject.Top

        tcPlainText.Top = lblSubject.Top + 26
        ' The tab control fills the remaining space, measured from the Subject row plus one row of
        ' 26 pixels.
        tcPlainText.Height = tcPlainText.Parent.Height - txtSubject.Top - 26
    End Sub

    ''' <summary>
    ''' Declared WithEvents so Modified and Cancel are handled here. Each recipient button replaces
    ''' it with a new search form.
    ''' </summary>
    Private WithEvents EmailContactSearchForm As frmEmailContactSearch

    Private Sub btnTo_Click(sender As Object, e As EventArgs) Handles btnTo.Click
        ' The source string tells the search form which recipient box the user opened it from;
        ' results come back through the Modified event.
        EmailContactSearchForm = New frmEmailContactSearch
        EmailContactSearchForm.setSource("to")
        EmailContactSearchForm.ShowDialog()
    End Sub

    Private Sub btnCc_Click(sender As Object, e As EventArgs) Handles btnCc.Click
        EmailContactSearchForm = New frmEmailContactSearch
        EmailContactSearchForm.setSource("cc")
        EmailContactSearchForm.ShowDialog()
    End Sub

    Private Sub btnBcc_Click(sender As Object, e As EventArgs) Handles btnBcc.Click
        EmailContactSearchForm = New frmEmailContactSearch
        EmailContactSearchForm.setSource("bcc")
        EmailContactSearchForm.ShowDialog()
    End Sub

    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        ProcessMail()
    End Sub

    ''' <summary>
    ''' Appends the chosen addresses to existing ones with a ";" separator, or replaces a blank box.
    ''' </summary>
    Private Sub EmailContactSearchForm_Modified(sender As Object, e As EventArgs) Handles EmailContactSearchForm.Modified
        If EmailContactSearchForm.txtToIsModified Then
            If txtToEmail.Text.Trim() = "" Then
                txtToEmail.Text = EmailContactSearchForm.txtTo.Text
            Else
                txtToEmail.Text = txtToEmail.Text & ";" & EmailContactSearchForm.txtTo.Text
            End If
        End If

        If EmailContactSearchForm.txtCcIsModified Then
            If txtCCMail.Text.Trim() = "" Then
                txtCCMail.Text = EmailContactSearchForm.txtCc.Text
            Else
                txtCCMail.Text = txtCCMail.Text & ";" & EmailContactSearchForm.txtCc.Text
            End If
            SetLayout()
        End If

        If EmailContactSearchForm.txtBccIsModified Then
            If txtBCCMail.Text.Trim() = "" Then
                txtBCCMail.Text = EmailContactSearchForm.txtBcc.Text
            Else
                txtBCCMail.Text = txtBCCMail.Text & ";" & EmailContactSearchForm.txtBcc.Text
            End If
            ' Addresses added to BCC force the BCC row visible, so they cannot stay hidden.
            BCCMailDisplayed = True
            SetLayout()
        End If
        EmailContactSearchForm.Close()
    End Sub

    Private Sub EmailContactSearchForm_Cancel(sender As Object, e As EventArgs) Handles EmailContactSearchForm.Cancel
        EmailContactSearchForm.Close()
    End Sub


    ''' <summary>
    ''' Closes the attachments opened from files; Mail.SendMail detaches them, so they stay open
    ''' until the sends that reuse them are done.
    ''' </summary>
    Private Shared Sub DisposeFileAttachments(Attachments As IEnumerable(Of Attachment))
        For Each Opened As Attachment In Attachments
            ' Nothing entries are skipped; batch arrays keep Nothing in the slots left unfilled
            ' after a failure. Stream-backed attachments are left open because their streams
            ' belong to the list items.
            If Opened IsNot Nothing AndAlso TypeOf Opened.ContentStream Is FileStream Then Opened.Dispose()
        Next
    End Sub

End Class
