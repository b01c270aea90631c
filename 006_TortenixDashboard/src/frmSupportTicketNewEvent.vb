' Collects a new user event for an existing support ticket and saves it together with any
' attachments. The contact name and email are prefilled from the current user, and the detail is
' typed into a rich text editor that is driven from the ribbon. Display must be called before the
' form is used, because it sets the ticket id, the current status and a fresh event id. Save and
' Close fills m_supportTicketEvent and hands the insert to BackgroundWorker1. On success the form
' raises SupportTicketEventCreated and closes. While it is open, the form is registered in the
' shared SupportTicketForms list.
Imports Tortenix.CoreV4

Public Class frmSupportTicketNewEvent
    ''' <summary>
    ''' Raised only after the background insert succeeds; newTicketStatus is the status worked out
    ''' in RunWorkerCompleted.
    ''' </summary>
    Public Event SupportTicketEventCreated(ByVal supportTicketEvent As Tortenix.Manager.DataObject.dtoSupportTicketEvent, ByVal newTicketStatus As String)
    ''' <summary>
    ''' The one event object built up by this form; DoWork reads it on the worker thread, so it must
    ''' not change while an upload runs.
    ''' </summary>
    Private m_supportTicketEvent As New Tortenix.Manager.DataObject.dtoSupportTicketEvent
    ''' <summary>
    ''' Passed to the editor's BuildRibbon so the editor can ask this form to open a ribbon popup by
    ''' key.
    ''' </summary>
    Private Delegate Sub dShowPopupMenu(ByVal Key As String)
    Private m_ticketId As Guid
    Private m_currentTicketStatus As String

    ''' <summary>
    ''' Replaced wholesale by AttachmentsAdded, then passed to the insert in DoWork.
    ''' </summary>
    Private listOfAttachments As New List(Of Tortenix.Manager.DataObject.dtoSupportTicketAttachment)

    ''' <summary>
    ''' Set just before RunWorkerAsync and cleared on completion; FormClosing reads it to decide
    ''' whether to prompt.
    ''' </summary>
    Private UploadInProgress As Boolean

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' These prefilled values feed ContactName and ContactEmail, and they must be non-empty for
        ' Save and Close to pass validation.
        txtRaisedBy.Text = Common.CurrenttblUser.tblContact.FirstName & " " & Common.CurrenttblUser.tblContact.LastName
        txtEmail.Text = Common.CurrenttblUser.tblContact.Email

        ' Any ribbon setup failure is swallowed, so the form still opens with whatever ribbon
        ' state was reached.
        Try

            tbMain.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu()
            Me.Icon = StyleManager.Icon

            'Try setting up the Ribbon
            Dim rt As Infragistics.Win.UltraWinToolbars.RibbonTab = tbMain.Ribbon.Tabs("ribbonHome") ''use the key word
            Me.rtbDetail.BuildRibbon("Text", rt, New dShowPopupMenu(AddressOf ShowPopupMenu))

            ' The text groups start hidden; the editor's Enter, Leave and SelectedObjectChanged
            ' handlers show them only while editing.
            Me.tbMain.Ribbon.Tabs(0).Groups("TextPrint").Visible = False
            Me.tbMain.Ribbon.Tabs(0).Groups("TextEdit").Visible = False
            Me.tbMain.Ribbon.Tabs(0).Groups("TextText").Visible = False
            Me.tbMain.Ribbon.Tabs(0).Groups("TextImage").Visible = False

            tbMain.Tools("TextPaste").SharedProps.Shortcut = Shortcut.CtrlV

        Catch ex As Exception
            'Just ignore this for now
        End Try
        ' The same shared list is handed to the editor as ParentForms, and FormClosed removes this
        ' form from it.
        SupportTicketForms.Add(Me)
        rtbDetail.ParentForms = SupportTicketForms
        rtbDetail.AutoFitPastedImages = True
        rtbDetail.DegradePastedImages = True
    End Sub


    Public Sub ShowPopupMenu(ByVal key As String)

        Try
            ' ShowPopup throws when the key names no popup tool on tbMain; the error message
            ' reports that key.
            Me.tbMain.ShowPopup(key)
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("ShowPopupMenu - PopupMenu " & key & " is not a member of this form", "ShowPopupMenu")
        End Try

    End Sub

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "NewSupportTicketEvent"
    End Sub

    ''' <summary>
    ''' Each call generates a new TicketEventId, so the event id comes from the latest Display.
    ''' </summary>
    Public Overloads Sub Display(ByVal ticketID As Guid, ByVal currentTicketStatus As String)
        m_ticketId = ticketID
        m_currentTicketStatus = currentTicketStatus
        m_supportTicketEvent.TicketEventId = Guid.NewGuid
        Show()
    End Sub

    Private Sub tbMain_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbMain.ToolClick

        Me.txtRaisedBy.Focus()

        ' Tools the editor recognises are consumed here; only keys it does not handle reach the
        ' Select Case.
        If rtbDetail.RibbonToolClick(e) = True Then
            'Was handled by the rich text editor
            Exit Sub
        End If

        Select Case e.Tool.Key

            Case "Close"
                Me.Close()

            Case "Attachments"

                'set up popup form to add attachments
                m_supportTicketEvent.ContactEmail = txtEmail.Text
                m_supportTicketEvent.ContactName = txtRaisedBy.Text
                m_supportTicketEvent.ContactNo = Common.curConfiguration.TelNo
                m_supportTicketEvent.EventDetail = rtbDetail.RTFText
                m_supportTicketEvent.EventType = "U"
                m_supportTicketEvent.LoginName = Common.CurrenttblUser.DomainLoginID
                m_supportTicketEvent.Notified = Nothing
                m_supportTicketEvent.TicketEventDateTime = Now
                m_supportTicketEvent.TicketId = m_ticketId

                'dummy ticket so we can use form and to avoid duplicating code
                Dim modalSupportTicketAttachmentForm As New frmSupportTicketAttachment
                modalSupportTicketAttachmentForm.Display(m_supportTicketEvent, frmSupportTicketAttachment.AttachmentDisplayMode.NewSupportEvent, listOfAttachments)
                ' The handler is attached before ShowDialog so the chosen list comes back into
                ' listOfAttachments before the dialog is disposed.
                AddHandler modalSupportTicketAttachmentForm.AttachmentsAdded, AddressOf AttachmentsAdded
                modalSupportTicketAttachmentForm.ShowDialog()
                modalSupportTicketAttachmentForm.Dispose()

            Case "SaveAndClose"

                ' Uses And rather than AndAlso, so all three checks run; if any field is empty,
                ' only the message is shown.
                If txtEmail.Text <> "" And rtbDetail.Text <> "" And txtRaisedBy.Text <> "" Then
                    'Values entered, it goes to next level
                    m_supportTicketEvent.ContactEmail = txtEmail.Text
                    m_supportTicketEvent.ContactName = txtRaisedBy.Text
                    m_supportTicketEvent.ContactNo = Common.curConfiguration.TelNo
                    ' The product version and the .NET version are appended into the editor
                    ' itself, so they become the last lines of the saved detail.
                    rtbDetail.AppendText(String.Format("{0}Version {1}{2}{3}",
                                                  Environment.NewLine,
                                                  FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).ProductVersion,
                                                  Environment.NewLine,
                                                  CoreV4.DotNetVersion.GetDotNetVersion))
                    ' Saves the plain Text rather than RTFText, so the stored detail has no
                    ' formatting.
                    m_supportTicketEvent.EventDetail = rtbDetail.Text
                    m_supportTicketEvent.EventType = "U"
                    m_supportTicketEvent.LoginName = Common.CurrenttblUser.DomainLoginID
                    m_supportTicketEvent.Notified = Nothing
                    m_supportTicketEvent.TicketEventDateTime = Now
                    m_supportTicketEvent.TicketId = m_ticketId

                    Dim attachmentArray() As Tortenix.Manager.DataObject.dtoSupportTicketAttachment
                    attachmentArray = listOfAttachments.ToArray

                    ' If the worker is already busy, the click does nothing.
                    If Not BackgroundWorker1.IsBusy Then
                        StatusBar.Panels("StatusText").Text = "Uploading Please Wait"

                        UploadInProgress = True
                        BackgroundWorker1.RunWorkerAsync(attachmentArray)

                        ' Input is disabled so the event and the list cannot be edited while
                        ' DoWork reads them.
                        Me.tbMain.Enabled = False
                        Me.rtbDetail.Enabled = False
                        Me.txtEmail.Enabled = False
                        Me.txtRaisedBy.Enabled = False
                    End If

                Else
                    CoreFunctions.ShowMessage("Please enter information into every field.", "Missing Information")
                End If
        End Select
    End Sub

    Private Sub AttachmentsAdded(ByVal supportTicketAttachmentList As List(Of Tortenix.Manager.DataObject.dtoSupportTicketAttachment))
        ' Counts above zero set HasAttachment to True; nothing here sets it back to False.
        listOfAttachments = supportTicketAttachmentList
        If listOfAttachments.Count > 0 Then
            m_supportTicketEvent.HasAttachment = True
        End If
        lblAttachment.Text = "Number of Attachments: " & listOfAttachments.Count.ToString
    End Sub

    ''' <summary>
    ''' Runs on a worker thread; an exception thrown by the insert arrives as e.Error in
    ''' RunWorkerCompleted.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Using df As New Tortenix.Manager.DataProxy.TortenixSupportTicket
            df.InsertSupportTicketEventPlusAttachments(m_supportTicketEvent, listOfAttachments)
        End Using

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        ' On failure the controls are re-enabled and the form stays open, so the user can correct
        ' the input and save again.
        If e.Error IsNot Nothing Then
            UploadInProgress = False
            StatusBar.Panels("StatusText").Text = ""
            Me.tbMain.Enabled = True
            Me.rtbDetail.Enabled = True
            Me.txtEmail.Enabled = True
            Me.txtRaisedBy.Enabled = True
            CoreFunctions.ShowErrorMessage(e.Error.Message, "Save Support Ticket Event")
            Exit Sub
        End If

        ' Status "A" or "P" is passed on unchanged; any other value, for example "C", is replaced
        ' with "S".
        If m_currentTicketStatus <> "A" AndAlso m_currentTicketStatus <> "P" Then
            m_currentTicketStatus = "S"
        End If
        RaiseEvent SupportTicketEventCreated(m_supportTicketEvent, m_currentTicketStatus)
        ' Cleared before Close so that FormClosing does not ask about aborting an upload that has
        ' already finished.
        UploadInProgress = False
        Me.Close()
    End Sub

    Private Sub frmSupportTicketNewEvent_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Answering Yes calls CancelAsync and lets the close go ahead; No or Cancel sets e.Cancel
        ' and keeps the form open.
        If UploadInProgress Then
            Dim result As DialogResult
            result = CoreFunctions.Prompt("Attachment Upload In Progress - Would you like to abort?", "Close Form", MessageBoxButtons.YesNoCancel)

            If result = Windows.Forms.DialogResult.Yes Then
                BackgroundWorker1.CancelAsync()
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub frmSupportTicketNewEvent_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        SupportTicketForms.Remove(Me)
    End Sub

    Private Sub rtbDetail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbDetail.Enter

        Try
            ' When an embedded object such as a pasted image is selected, only the image group is
            ' shown; otherwise the edit and text groups are shown.
            If rtbDetail.SelectionType = RichTextBoxSelectionTypes.Object Then
                Me.tbMain.Ribbon.Tabs(0).Groups("TextEdit").Visible = False
                Me.tbMain.Ribbon.Tabs(0).Groups("TextText").Visible = False
                Me.tbMain.Ribbon.Tabs(0).Groups("TextImage").Visible = True
            Else
                Me.tbMain.Ribbon.Tabs(0).Groups("TextEdit").Visible = True
                Me.tbMain.Ribbon.Tabs(0).Groups("TextText").Visible = True
                Me.tbMain.Ribbon.Tabs(0).Groups("TextImage").Visible = False
            End If
            ' Marks the sixth tool of the TextText group as first in its group, which starts a new
            ' visual section from that tool.
            Me.tbMain.Ribbon.Tabs(0).Groups("TextText").Tools(5).InstanceProps.IsFirstInGroup = True ''Start new category from here
        Catch ex As Exception
            'Do Nothing for now
        End Try


    End Sub

    Private Sub rtbDetail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbDetail.Leave
        Try
            ' Hides every text group once focus leaves the editor.
            Me.tbMain.Ribbon.Tabs(0).Groups("TextEdit").Visible = False
            Me.tbMain.Ribbon.Tabs(0).Groups("TextText").Visible = False
            Me.tbMain.Ribbon.Tabs(0).Groups("TextImage").Visible = False
        Catch ex As Exception
            'Do Nothing For now
        End Try

    End Sub

    Private Sub rtbDetail_SelectedObjectChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rtbDetail.SelectedObjectChanged
        Try
            ' Repeats the group switching from rtbDetail_Enter whenever the selection moves
            ' between text and an object.
            If rtbDetail.SelectionType = RichTextBoxSelectionTypes.Object Then
                Me.tbMain.Ribbon.Tabs(0).Groups("TextEdit").Visible = False
                Me.tbMain.Ribbon.Tabs(0).Groups("TextText").Visible = False
                Me.tbMain.Ribbon.Tabs(0).Groups("TextImage").Visible = True
            Else
                Me.tbMain.Ribbon.Tabs(0).Groups("TextEdit").Visible = True
                Me.tbMain.Ribbon.Tabs(0).Groups("TextText").Visible = True
                Me.tbMain.Ribbon.Tabs(0).Groups("TextImage").Visible = False
            End If
        Catch ex As Exception
            'Do Nothing for now
        End Try

    End Sub
End Class
