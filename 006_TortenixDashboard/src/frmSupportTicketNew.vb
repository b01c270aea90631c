' Builds and submits a new support ticket or feature request from a ribbon form. The constructor
' fills the contact fields from the current user, attaches the rich text editor's tools to the
' ribbon and adds the form to a shared list that the editor uses for key handling. Display or
' DisplayWithInfo sets the ticket type and creates the event id, and DisplayWithInfo also preloads
' an error text and a GIF screenshot attachment. Save fills the ticket and event objects and
' passes the insert to a BackgroundWorker, which reads these form-level objects while the inputs
' stay disabled. On completion the form either re-enables the inputs and reports the error, or
' records the returned ticket number, raises SupportTicketCreated and closes.
Imports Tortenix.CoreV4
Imports Tortenix.Insight
Imports System.ComponentModel
Imports System.IO
Imports System.Data.SqlClient
Imports Tortenix.Manager.DataProxy
Imports Tortenix.Manager.DataObject
Imports Infragistics.Win
Imports System.Drawing.Imaging

Public Class frmSupportTicketNew
    Private m_dAddTicket As [Delegate]
    ''' <summary>
    ''' Receives the ticket number returned by the insert in DoWork; RunWorkerCompleted copies it
    ''' onto m_supportTicket.
    ''' </summary>
    Private m_Ticket As Integer = Nothing
    ''' <summary>
    ''' Replaced as a whole by AttachmentsAdded rather than appended to, so it always holds the
    ''' latest list handed back.
    ''' </summary>
    Private m_listOfAttachments As New List(Of dtoSupportTicketAttachment)
    ''' <summary>
    ''' Its TicketEventId is set in Display or DisplayWithInfo and copied onto each attachment, so
    ''' it must be assigned before any attachment is built.
    ''' </summary>
    Private m_supportTicketEvent As New dtoSupportTicketEvent
    Private m_supportTicket As New dtoSupportTicket
    ''' <summary>
    ''' Set when the worker starts and cleared when it finishes; Save checks it to decide whether to
    ''' close at once.
    ''' </summary>
    Private UploadInProgress As Boolean
    Private m_ticketType As frmSupportTicketMgr.tickettype

    ''' <summary>
    ''' Lets the rich text editor call back into ShowPopupMenu with a popup tool key.
    ''' </summary>
    Private Delegate Sub dShowPopupMenu(ByVal Key As String)

    ''' <summary>
    ''' Raised only after a successful insert, with the ticket number already filled in.
    ''' </summary>
    Public Event SupportTicketCreated(supportTicket As dtoSupportTicket)
    Public Sub New()
        InitializeComponent()
        txtRaisedBy.Text = Common.CurrenttblUser.tblContact.FirstName + " " + Common.CurrenttblUser.tblContact.LastName
        txtEmail.Text = Common.CurrenttblUser.tblContact.Email

        ' Styling failures are swallowed so a missing logo or icon cannot stop the form from
        ' opening.
        Try
            tbMain.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu
            Me.Icon = StyleManager.Icon
        Catch ex As Exception
        End Try

        Dim MainReportTab As Infragistics.Win.UltraWinToolbars.RibbonTab =
            tbMain.Ribbon.Tabs("ribbonHome")

        'Set up rich Text Editor
        rtbDetail.BuildRibbon("Text", MainReportTab, New dShowPopupMenu(AddressOf ShowPopupMenu))
        ' The editor's ribbon groups stay hidden until rtbDetail gets focus; rtbDetail_Enter
        ' decides which of them to show.
        tbMain.Ribbon.Tabs(0).Groups("TextPrint").Visible = False
        tbMain.Ribbon.Tabs(0).Groups("TextEdit").Visible = False
        tbMain.Ribbon.Tabs(0).Groups("TextText").Visible = False
        tbMain.Ribbon.Tabs(0).Groups("TextImage").Visible = False
        ' By default Ctrl+V belongs to the ribbon's TextPaste tool. The issue summary's Enter and
        ' Leave handlers take it away and give it back, so a plain paste works in that textbox.
        HandleTextPasteEvent(Shortcut.CtrlV)

        'Send the form to the share class for handling keys
        mdlShare.SupportTicketForms.Add(Me)
        rtbDetail.ParentForms = mdlShare.SupportTicketForms
    End Sub

    ''' <summary>
    ''' Asks tbMain to show the popup for the key. An unknown key raises inside tbMain, and the
    ''' handler reports it as an error message instead of throwing.
    ''' </summary>
    Public Sub ShowPopupMenu(ByVal key As String)
        Try
            tbMain.ShowPopup(key)
        Catch ex As Exception
            ShowErrorMessage("ShowPopupMenu - PopupMenu " + key + " is not a member of this form", "ShowPopupMenu")
        End Try
    End Sub

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "NewSupportTicket"
    End Sub

    ''' <summary>
    ''' Ticket type sets the default: a Ticket starts at priority 0, and any other type starts with
    ''' the feature request box ticked.
    ''' </summary>
    Public Sub Display(ticketType As frmSupportTicketMgr.tickettype)
        m_ticketType = ticketType
        m_supportTicketEvent.TicketEventId = Guid.NewGuid
        If ticketType = frmSupportTicketMgr.tickettype.Ticket Then
            optPriority.Value = 0
        Else
            chkboxFeatueRqst.CheckedValue = True
        End If
        Me.Show()
    End Sub

    ''' <summary>
    ''' Always sets priority 0, whatever the type. The error text becomes the detail, and the
    ''' screenshot becomes one GIF attachment.
    ''' </summary>
    Public Sub DisplayWithInfo(ticketType As frmSupportTicketMgr.tickettype,
                               ErrorMsg As String,
                               ScreenShot As Bitmap)
        Dim listOfAttachments As List(Of dtoSupportTicketAttachment)
        m_ticketType = ticketType

        m_supportTicketEvent.TicketEventId = Guid.NewGuid
        optPriority.Value = 0
        txtIssueSummary.Text = "Unexpected Error"
        rtbDetail.Text = ErrorMsg
        rtbDetail.SpellCheckingMode = Infragistics.Win.UltraWinSpellChecker.SpellCheckingMode.Manual

        Dim attchment As New dtoSupportTicketAttachment

        ' Uses the event id generated just above, so these two steps must stay in this order.
        attchment.TicketEventId = m_supportTicketEvent.TicketEventId
        attchment.AttachmentID = Guid.NewGuid
        attchment.AttachmentName = "UnexpectedError.gif"

        Dim imgBytes As Byte()
        Using ms As New MemoryStream()
            ScreenShot.Save(ms, System.Drawing.Imaging.ImageFormat.Gif)
            imgBytes = ms.ToArray()
        End Using

        attchment.Attachment = imgBytes

        listOfAttachments = New List(Of dtoSupportTicketAttachment)
        listOfAttachments.Add(attchment)
        ' Passing the list through AttachmentsAdded updates the count label and the HasAttachment
        ' flag, just as the attachment dialog does.
        AttachmentsAdded(listOfAttachments)
        Me.Show()
    End Sub

    ''' <summary>
    ''' Focus moves to txtRaisedBy first, so leaving the editor runs rtbDetail_Leave. Tools that the
    ''' editor claims through RibbonToolClick are handled there and end the method.
    ''' </summary>
    Private Sub tbMain_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbMain.ToolClick
        txtRaisedBy.Focus()
        If rtbDetail.RibbonToolClick(e) Then Exit Sub
        Select Case e.Tool.Key
            Case "Attachments"
                Dim supportTicketAttachment As New frmSupportTicketAttachment
                ' The dialog gets the current event and list. Its AttachmentsAdded event replaces
                ' this form's list, and the handler is wired before ShowDialog blocks.
                supportTicketAttachment.Display(m_supportTicketEvent, frmSupportTicketAttachment.AttachmentDisplayMode.NewSupportEvent, m_listOfAttachments)
                AddHandler supportTicketAttachment.AttachmentsAdded, AddressOf AttachmentsAdded
                supportTicketAttachment.ShowDialog()
                supportTicketAttachment.Dispose()
            Case "Save"
                'check rich text box has info
                If rtbDetail.Text <> "" And
                   txtIssueSummary.Text <> "" And
                   txtRaisedBy.Text <> "" Then

                    ' Only the detail, summary and raised-by fields are checked; the email may be
                    ' empty.
                    m_supportTicketEvent.ContactEmail = txtEmail.Text
                    m_supportTicketEvent.ContactName = txtRaisedBy.Text
                    m_supportTicketEvent.ContactNo = curConfiguration.TelNo

                    ' The product version and the .NET version are appended to the visible editor
                    ' text before it is read into EventDetail, so they go out as part of the
                    ' detail.
                    rtbDetail.AppendText(String.Format("{0}Version {1}{2}{3}",
                                                       Environment.NewLine,
                                                       FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).ProductVersion,
                                                       Environment.NewLine,
                                                       CoreV4.DotNetVersion.GetDotNetVersion))
                    m_supportTicketEvent.EventDetail = rtbDetail.Text
                    m_supportTicketEvent.EventType = "U"
                    m_supportTicketEvent.LoginName = CurrenttblUser.ActualLoginID
                    m_supportTicketEvent.Notified = Nothing
                    m_supportTicketEvent.TicketEventDateTime = Now()
                    m_supportTicket.CustomerNo = CoreV4.Common.CurrentCustomer.CustomerNo
                    m_supportTicket.IssueSummary = txtIssueSummary.Text
                    m_supportTicket.Priority = optPriority.Value
                    m_supportTicket.RaisedBy = txtRaisedBy.Text
                    ' The ticket counts as a feature request if either the opening type or the
                    ' checkbox says so.
                    If m_ticketType = frmSupportTicketMgr.tickettype.FeatureRequest OrElse
                        chkboxFeatueRqst.Checked Then
                        m_supportTicket.FeatureRequest = True
                    Else
                        m_supportTicket.FeatureRequest = False
                    End If

                    m_supportTicket.TicketClassification = "U"
                    m_supportTicket.TicketDateTime = Now()
                    m_supportTicket.LastUpdateDateTime = Now()
                    m_supportTicket.TicketStatus = "S"
                    m_supportTicket.ClosedDate = Nothing
                    ' Every save generates a fresh ticket id, and the event is linked to it below.
                    m_supportTicket.TicketId = Guid.NewGuid
                    m_supportTicket.Product = Common.Product.ProductID
                    m_supportTicket.ProductVariation = 0

                    m_supportTicketEvent.TicketId = m_supportTicket.TicketId

                    Dim attach As dtoSupportTicketAttachment() = Me.m_listOfAttachments.ToArray

                    ' The IsBusy guard stops a second upload from starting. The inputs are
                    ' disabled so the objects the worker reads cannot be edited during the upload.
                    If BackgroundWorker1.IsBusy <> True Then
                        StatusBar.Panels("StatusText").Text = "Uploading Please Wait"
                        UploadInProgress = True
                        BackgroundWorker1.RunWorkerAsync(attach)
                        tbMain.Enabled = False
                        Me.rtbDetail.Enabled = False
                        Me.txtRaisedBy.Enabled = False
                        Me.txtIssueSummary.Enabled = False
                        Me.optPriority.Enabled = False
                    End If

                    ' After the worker starts, UploadInProgress keeps the form open, and
                    ' RunWorkerCompleted closes it instead.
                    If Not UploadInProgress Then Me.Close()
                Else
                    ShowMessage("Please enter information into every field.", "Missing Information")
                End If
            Case "Close"
                Me.Close()
        End Select

    End Sub

    Private Sub AttachmentsAdded(supportTicketAttachmentList As List(Of dtoSupportTicketAttachment))
        m_listOfAttachments = supportTicketAttachmentList
        If m_listOfAttachments.Count > 0 Then m_supportTicketEvent.HasAttachment = True
        lblAttachment.Text = "Number of Attachments: " + m_listOfAttachments.Count.ToString()
    End Sub

    ''' <summary>
    ''' Runs off the UI thread and reads the form-level ticket, event and attachment list. Any
    ''' exception it throws comes back as e.Error.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Using dm As New TortenixSupportTicket
            m_Ticket = dm.InsertSupportTicketPlusEventPlusAttachment(m_supportTicket, m_supportTicketEvent, m_listOfAttachments)
        End Using
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. The error path restores the controls disabled in Save and keeps the
    ''' entered data, so the user can retry.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            UploadInProgress = False
            StatusBar.Panels("StatusText").Text = ""
            tbMain.Enabled = True
            Me.rtbDetail.Enabled = True
            Me.txtRaisedBy.Enabled = True
            Me.txtIssueSummary.Enabled = True
            Me.optPriority.Enabled = True
            ShowErrorMessage("The support ticket could not be saved. " + e.Error.Message, "Save Support Ticket")
            Exit Sub
        End If
        ' The ticket number is copied before the event is raised, so subscribers see it.
        m_supportTicket.Ticket = m_Ticket
        RaiseEvent SupportTicketCreated(m_supportTicket)
        UploadInProgress = False
        Me.Close()
    End Sub

    Private Sub rtbDetail_Enter(sender As Object, e As EventArgs) Handles rtbDetail.Enter
        'Change Tab
        If rtbDetail.SelectionType = RichTextBoxSelectionTypes.Object Then
            tbMain.Ribbon.Tabs(0).Groups("TextEdit").Visible = False
            tbMain.Ribbon.Tabs(0).Groups("TextText").Visible = False
            tbMain.Ribbon.Tabs(0).Groups("TextImage").Visible = True
        Else
            tbMain.Ribbon.Tabs(0).Groups("TextEdit").Visible = True
            tbMain.Ribbon.Tabs(0).Groups("TextText").Visible = True
            tbMain.Ribbon.Tabs(0).Groups("TextImage").Visible = False
        End If
        ' Marks the sixth tool of TextText as first in its group, which draws a separator before
        ' it.
        tbMain.Ribbon.Tabs(0).Groups("TextText").Tools(5).InstanceProps.IsFirstInGroup = True
    End Sub

    Private Sub rtbDetail_Leave(sender As Object, e As EventArgs) Handles rtbDetail.Leave
        tbMain.Ribbon.Tabs(0).Groups("TextEdit").Visible = False
        tbMain.Ribbon.Tabs(0).Groups("TextText").Visible = False
        tbMain.Ribbon.Tabs(0).Groups("TextImage").Visible = False
    End Sub

    ''' <summary>
    ''' Same switch as rtbDetail_Enter, applied when the selection moves between an embedded object
    ''' and text while the editor has focus.
    ''' </summary>
    Private Sub rtbDetail_SelectedObjectChanged(sender As Object, e As EventArgs) Handles rtbDetail.SelectedObjectChanged
        'Change Tab
        If rtbDetail.SelectionType = RichTextBoxSelectionTypes.Object Then
            tbMain.Ribbon.Tabs(0).Groups("TextEdit").Visible = False
            tbMain.Ribbon.Tabs(0).Groups("TextText").Visible = False
            tbMain.Ribbon.Tabs(0).Groups("TextImage").Visible = True
        Else
            tbMain.Ribbon.Tabs(0).Groups("TextEdit").Visible = True
            tbMain.Ribbon.Tabs(0).Groups("TextText").Visible = True
            tbMain.Ribbon.Tabs(0).Groups("TextImage").Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Unregisters the form so the shared key-handling list no longer refers to it.
    ''' </summary>
    Private Sub frmSupportTicketNew_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        mdlShare.SupportTicketForms.Remove(Me)
    End Sub

    Private Sub txtIssueSummary_Enter(sender As Object, e As EventArgs) Handles txtIssueSummary.Enter
        HandleTextPasteEvent(Shortcut.None)
    End Sub

    Private Sub txtIssueSummary_Leave(sender As Object, e As EventArgs) Handles txtIssueSummary.Leave
        HandleTextPasteEvent(Shortcut.CtrlV)
    End Sub

    ''' <summary>
    ''' Shortcut.None frees Ctrl+V for the focused textbox, and Shortcut.CtrlV gives it back to the
    ''' ribbon paste tool.
    ''' </summary>
    Private Sub HandleTextPasteEvent(key As System.Windows.Forms.Shortcut)
        With tbMain
            .Tools("TextPaste").SharedProps.Shortcut = key
        End With
    End Sub
End Class
