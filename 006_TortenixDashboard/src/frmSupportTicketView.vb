' Shows one support ticket with its list of events, and lets the user close or re-open the ticket,
' add an event, view an attachment or print the whole ticket. Display resets the grid and toolbar,
' then starts bwWebService along with a timer that animates the progress bar. The worker fills the
' shared listOfSupportTicketEvents field, and the completion handler binds it to the grid and
' enables the tools that fit the ticket status. Status changes are written through
' TortenixSupportTicket and reported to the owner through StatusChanged or ticketUpdated. Closing
' normally only hides the form, so one instance can be shown again through Display, while printing
' runs page by page in PrintPage and keeps its position in form fields between calls.
Imports Tortenix.CoreV4.StyleManager
Imports Tortenix.CoreV4.CoreFunctions
Imports Tortenix.CoreV4
Imports Infragistics.Win.Printing
Imports Tortenix.Manager.DataProxy
Imports Tortenix.CoreV4.TortenixEnums
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.Manager.DataObject
Imports System.ComponentModel

Public Class frmSupportTicketView

#Region "Private Class Variables"
    Dim m_TicketID As Guid
    Dim m_SupportTicket As New dtoSupportTicket
    ''' <summary>
    ''' Events of the current ticket. The worker thread writes it in DoWork, RunWorkerCompleted
    ''' binds it to the grid, the tool handlers add to it and PrintPage reads it.
    ''' </summary>
    Dim listOfSupportTicketEvents As New List(Of Tortenix.Manager.DataObject.dtoSupportTicketEvent)
    Dim m_TicketStatus As String
    ''' <summary>
    ''' Checked when the form is closing, to ask whether to abort; RunWorkerCompleted resets it to
    ''' False.
    ''' </summary>
    Dim UploadInProgress As Boolean
#End Region


#Region "Events"

    ''' <summary>
    ''' The ticket Event has been updated with a new Event or Attachment, 
    ''' the ticket parent form should refresh data
    ''' </summary>
    ''' <param name="supportTicket"></param>
    Public Event ticketUpdated(ByVal supportTicket As Manager.DataObject.dtoSupportTicket)
    ''' <summary>
    ''' Raised after CloseTicket or OpenTicket has saved the new status, with "C" or "U" as the
    ''' status.
    ''' </summary>
    Public Event StatusChanged(ByVal TicketID As System.Guid, ByVal TicketStatus As String)
    ''' <summary>
    ''' Raised when a close request is turned into a hide, so the owner knows the view is no longer
    ''' on screen.
    ''' </summary>
    Public Event SupportTickeViewClosed()

#End Region

    ''' <summary>
    ''' Gives the base form the key that identifies this view.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "ViewSupportTicket"
    End Sub

#Region "Form Functions"

    Private Delegate Sub dnewEvent(ByVal raisedBy As String, ByVal email As String, ByVal issueDetail As String, ByVal attachmentText As String)
    ''' <summary>
    ''' Initialise the form variables
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()


        ' Failures while applying the logo and icon are ignored, so a styling problem does not
        ' stop the form from opening.
        Try
            tbMain.Ribbon.ApplicationMenuButtonImage = LogoMenu()
            Me.Icon = StyleManager.Icon()

        Catch ex As Exception

        End Try

        'Add to pending Forms so that all can be closed upon application logout
        mdlShare.SupportTicketForms.Add(Me)

    End Sub

#End Region

    ''' <summary>
    ''' Display this form with the support ticket values
    ''' </summary>
    ''' <param name="supportTicket">Support Ticket</param>
    ''' <remarks></remarks>
    Public Sub Display(ByVal supportTicket As dtoSupportTicket)

        'If the webservice is busy then cancel the operation and wait
        'until it has stopped
        If bwWebService.IsBusy = True Then
            ' RunWorkerAsync throws while the worker is busy, so a fetch still running for an
            ' earlier ticket is cancelled and waited out first. IsBusy clears only when the
            ' completion message posted to this thread runs, so messages are pumped while waiting.
            bwWebService.CancelAsync()
            Do While bwWebService.IsBusy = True
                Application.DoEvents()
                Threading.Thread.Sleep(100)
            Loop
        End If

        m_SupportTicket = supportTicket

        dgSupportTickets.ActiveRow = Nothing
        ' Nothing of a previously displayed ticket stays on view, or in the list that is printed,
        ' when this ticket's fetch fails or returns no events.
        listOfSupportTicketEvents = New List(Of Tortenix.Manager.DataObject.dtoSupportTicketEvent)
        dgSupportTickets.DataSource = Nothing
        TortenixRichTextDisplay.DisplayText = ""
        ' Every ticket tool starts disabled; RunWorkerCompleted enables the fitting ones only
        ' after events have been loaded, so nothing can act on a ticket whose events are still
        ' loading.
        tbMain.Tools("OpenTicket").SharedProps.Enabled = False
        tbMain.Tools("CloseTicket").SharedProps.Enabled = False
        tbMain.Tools("NewEvent").SharedProps.Enabled = False
        tbMain.Tools("ShowAttachment").SharedProps.Enabled = False


        txtTicketNo.Text = m_SupportTicket.Ticket
        txtIssueSummary.Text = m_SupportTicket.IssueSummary
        txtRaisedBy.Text = m_SupportTicket.RaisedBy

        ' Panel 0 stays "Not Connected" unless the fetch returns at least one event.
        sbMain.Panels.Item(0).Text = "Not Connected"
        ' The request carries the ticket id, but DoWork reads m_SupportTicket.TicketId itself; the
        ' info object routes the request type and carries Success and Message back.
        bwWebService.RunWorkerAsync(New SupportTicketWebserviceInfo(SupportTicketWebserviceInfo.WebServiceRequestEnum.GetSupportTicketEvent, m_SupportTicket.TicketId))

        ' The timer drives the cycling progress bar until RunWorkerCompleted stops it.
        TimerWebService.Enabled = True
        TimerWebService.Start()
        Me.Show()
        Me.Activate()

    End Sub

    ''' <summary>
    ''' Handles the older Closing event. With no upload running, the close is always cancelled and
    ''' the form hidden instead, so the instance and its entry in mdlShare.SupportTicketForms remain
    ''' for the next Display call. During an upload, Yes cancels the worker and lets the close go
    ''' ahead unless FormClosing cancels it; No or Cancel keep the form open.
    ''' </summary>
    Private Sub frmSupportTicketViewMgr_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If UploadInProgress = True Then
            Dim ans As DialogResult = CoreFunctions.Prompt("Attachment Upload In Progress - Would you like to abort?", "Close Form", MessageBoxButtons.YesNoCancel)
            If ans = Windows.Forms.DialogResult.Yes Then

                bwWebService.CancelAsync()
            Else
                e.Cancel = True
            End If
        Else
            e.Cancel = True
            Me.Hide()
            RaiseEvent SupportTickeViewClosed()
        End If

    End Sub

    ''' <summary>
    ''' Runs only when a close has not been cancelled by either closing handler.
    ''' </summary>
    Private Sub frmSupportTicketView_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        'Remove from pendingFomrs
        mdlShare.SupportTicketForms.Remove(Me)

    End Sub

    ''' <summary>
    ''' Dispatches toolbar clicks by tool key. The Close, CloseTicket and successful OpenTicket
    ''' cases end with Me.Close, which the Closing handler normally turns into a hide.
    ''' </summary>
    Private Sub tbMain_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbMain.ToolClick

        Select Case e.Tool.Key

            Case "Close"
                Me.DialogResult = DialogResult.Cancel
                Me.Close()

            Case "CloseTicket"

                ' The closing event is recorded as type "U" with the current user's contact
                ' details, and its event time, Viewed and Notified are all set to now.
                Dim newTicketEvent As New dtoSupportTicketEvent
                newTicketEvent.LoginName = Tortenix.CoreV4.Common.CurrenttblUser.tblContact.Email
                newTicketEvent.EventType = "U"
                newTicketEvent.HasAttachment = False
                newTicketEvent.TicketId = m_SupportTicket.TicketId
                newTicketEvent.TicketEventId = Guid.NewGuid
                newTicketEvent.ContactNo = Tortenix.CoreV4.Common.curConfiguration.TelNo
                newTicketEvent.ContactName = Tortenix.CoreV4.Common.CurrenttblUser.tblContact.FirstName & " " & Tortenix.CoreV4.Common.CurrenttblUser.tblContact.LastName
                newTicketEvent.ContactEmail = Tortenix.CoreV4.Common.CurrenttblUser.tblContact.Email
                newTicketEvent.EventDetail = "Ticket Closed"
                newTicketEvent.TicketEventDateTime = Now
                newTicketEvent.Viewed = Now
                newTicketEvent.Notified = Now

                'Update the Ticket status to closed
                m_SupportTicket.TicketStatus = "C"
                m_SupportTicket.ClosedDate = Now

                ' The event is added to the local list as well as saved, so printing from this
                ' form afterwards includes it without a new fetch.
                listOfSupportTicketEvents.Add(newTicketEvent)

                ' The event is inserted before the ticket is updated; both calls use one
                ' TortenixSupportTicket instance, which Using disposes.
                Using psupportTicket As TortenixSupportTicket = New TortenixSupportTicket
                    psupportTicket.InsertSupportTicketEvent(newTicketEvent)
                    psupportTicket.UpdateSupportTicket(m_SupportTicket)
                End Using

                ' The owner learns the new status before the form hides.
                RaiseEvent StatusChanged(m_SupportTicket.TicketId, m_SupportTicket.TicketStatus)
                Me.Close()

            ' Re-opening is allowed only when the ticket was last updated no more than five
            ' minutes ago. Checked at 10:05, a LastUpdateDateTime of 10:01 passes, while 09:59
            ' shows the message instead.
            Case "OpenTicket"
                'The only way to open a ticket is to create a new event within 5 minutes of the ticket being closed

                If m_SupportTicket.LastUpdateDateTime >= DateAdd(DateInterval.Minute, -5, Now) Then
                    'Re-open ticket
                    Dim newTicketEvent As New dtoSupportTicketEvent
                    newTicketEvent.LoginName = Tortenix.CoreV4.Common.CurrenttblUser.tblContact.Email
                    newTicketEvent.EventType = "U"
                    newTicketEvent.TicketId = m_SupportTicket.TicketId
                    newTicketEvent.TicketEventId = Guid.NewGuid
                    newTicketEvent.ContactNo = Tortenix.CoreV4.Common.curConfiguration.TelNo
                    newTicketEvent.ContactName = Tortenix.CoreV4.Common.CurrenttblUser.tblContact.FirstName & " " & Tortenix.CoreV4.Common.CurrenttblUser.tblContact.LastName
                    newTicketEvent.ContactEmail = Tortenix.CoreV4.Common.CurrenttblUser.tblContact.Email
                    newTicketEvent.EventDetail = "Ticket Re-opened."

                    listOfSupportTicketEvents.Add(newTicketEvent)

                    newTicketEvent.TicketEventDateTime = Now
                    newTicketEvent.Viewed = Now
                    newTicketEvent.Notified = Now

                    'Update the Ticket status to open
                    m_SupportTicket.TicketStatus = "U"
                    ' ClosedDate goes back to Date.MinValue as the status returns to "U".
                    m_SupportTicket.ClosedDate = Date.MinValue

                    Using psupportTicket As TortenixSupportTicket = New TortenixSupportTicket
                        psupportTicket.InsertSupportTicketEvent(newTicketEvent)
                        psupportTicket.UpdateSupportTicket(m_SupportTicket)
                    End Using

                    RaiseEvent StatusChanged(m_SupportTicket.TicketId, m_SupportTicket.TicketStatus)
                    Me.Close()
                Else
                    'Error message
                    ShowInformation("Tickets may only be re-opened immediately after being closed.  If you have further questions relating to the subject of this ticket please create a new Ticket.", "Re-Open Ticket")
                End If

            Case "NewEvent"

                ' The new-event form gets the ticket id and status. Its SupportTicketEventCreated
                ' event is routed to SupportTicketEventCreated below, which saves any status
                ' change and refreshes the grid.
                Dim frmNewEvent As New frmSupportTicketNewEvent
                frmNewEvent.Display(m_SupportTicket.TicketId, m_SupportTicket.TicketStatus)
                AddHandler frmNewEvent.SupportTicketEventCreated, AddressOf Me.SupportTicketEventCreated

            Case "ShowAttachment"

                ' Only rows flagged HasAttachment open the viewer; AfterRowActivate enables and
                ' disables the tool to match. The viewer gets the row's event object and an empty
                ' attachment list, and is disposed once its modal dialog returns.
                If dgSupportTickets.ActiveRow.Cells("HasAttachment").Value = True Then
                    Dim attachment As New frmSupportTicketAttachment

                    attachment.Display(dgSupportTickets.ActiveRow.ListObject, frmSupportTicketAttachment.AttachmentDisplayMode.ViewTicket, New List(Of dtoSupportTicketAttachment))

                    attachment.ShowDialog()
                    attachment.Dispose()
                End If

            Case "Print"

                PrintTicket()

        End Select

    End Sub

    ''' <summary>
    ''' Advances the progress bar by one per tick and wraps it back to 1 on reaching Maximum. With
    ''' Maximum 10 it runs up to 10 and then restarts at 1, showing activity without a real
    ''' percentage.
    ''' </summary>
    Private Sub TimerAttachments_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerWebService.Tick

        sbMain.Panels("Progress").ProgressBarInfo.Value += 1
        If sbMain.Panels("Progress").ProgressBarInfo.Value = sbMain.Panels("Progress").ProgressBarInfo.Maximum Then
            sbMain.Panels("Progress").ProgressBarInfo.Value = 1
        End If

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Any exception is caught and turned into Success False with its
    ''' message, so RunWorkerCompleted receives a SupportTicketWebserviceInfo in e.Result. The
    ''' fetched list is stored straight into the shared field, which the completion handler reads
    ''' back on the UI thread.
    ''' </summary>
    Private Sub bwAttachments_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwWebService.DoWork

        Dim wsInfo As SupportTicketWebserviceInfo = e.Argument

        Try
            Select Case wsInfo.WebServiceRequest

                Case SupportTicketWebserviceInfo.WebServiceRequestEnum.GetSupportTicketEvent

                    Using psupportTicket As TortenixSupportTicket = New TortenixSupportTicket
                        ' Replaces the field with the list returned by the service; no control is
                        ' touched here because this is not the UI thread.
                        listOfSupportTicketEvents = psupportTicket.GetSupportTicketEvents(m_SupportTicket.TicketId, "U")
                    End Using

                    wsInfo.Success = True
            End Select

        Catch ex As Exception

            wsInfo.Success = False
            wsInfo.Message = ex.Message
        End Try

        e.Result = wsInfo

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork. It stops the progress animation first, so the bar clears
    ''' whatever the outcome, then either reports a failure in a message box or binds the events.
    ''' </summary>
    Private Sub bwAttachments_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwWebService.RunWorkerCompleted

        TimerWebService.Stop()
        UploadInProgress = False
        sbMain.Panels("Progress").ProgressBarInfo.Value = 0
        sbMain.Panels("StatusText").Text = ""

        Dim wsInfo As SupportTicketWebserviceInfo = e.Result

        Select Case wsInfo.WebServiceRequest
            Case SupportTicketWebserviceInfo.WebServiceRequestEnum.GetSupportTicketEvent
                If wsInfo.Success = False Then
                    ShowMessage(wsInfo.Message, "Create Event")
                Else

                    ' With no events the grid stays empty, the status stays "Not Connected" and
                    ' the ticket tools stay as Display disabled them.
                    If listOfSupportTicketEvents.Count > 0 Then
                        dgSupportTickets.DataSource = listOfSupportTicketEvents
                        sbMain.Panels(0).Text = "Connected"

                        'enable CloseTicket tool if ticket has not been closed
                        If m_SupportTicket.TicketStatus = "C" Then
                            ' A closed ticket ("C") can only be re-opened; any other status allows
                            ' closing or adding an event.
                            tbMain.Tools("OpenTicket").SharedProps.Enabled = True
                            tbMain.Tools("CloseTicket").SharedProps.Enabled = False
                            tbMain.Tools("NewEvent").SharedProps.Enabled = False
                        Else
                            tbMain.Tools("OpenTicket").SharedProps.Enabled = False
                            tbMain.Tools("CloseTicket").SharedProps.Enabled = True
                            tbMain.Tools("NewEvent").SharedProps.Enabled = True
                        End If

                        ' Ids, contact details, bookkeeping columns and the event text are hidden;
                        ' the event text is shown in the rich text display instead, and the date,
                        ' contact name and attachment flag remain visible.
                        dgSupportTickets.DisplayLayout.Bands(0).Columns("TicketEventId").Hidden = True
                        dgSupportTickets.DisplayLayout.Bands(0).Columns("TicketId").Hidden = True
                        dgSupportTickets.DisplayLayout.Bands(0).Columns("ContactEmail").Hidden = True
                        dgSupportTickets.DisplayLayout.Bands(0).Columns("ContactNo").Hidden = True
                        dgSupportTickets.DisplayLayout.Bands(0).Columns("EventDetail").Hidden = True
                        dgSupportTickets.DisplayLayout.Bands(0).Columns("LoginName").Hidden = True
                        dgSupportTickets.DisplayLayout.Bands(0).Columns("Viewed").Hidden = True
                        dgSupportTickets.DisplayLayout.Bands(0).Columns("Notified").Hidden = True
                        dgSupportTickets.DisplayLayout.Bands(0).Columns("EventType").Hidden = True

                        ' Swap exchanges the positions of the contact name and date columns.
                        dgSupportTickets.DisplayLayout.Bands(0).Columns("ContactName").Swap(dgSupportTickets.DisplayLayout.Bands(0).Columns("TicketEventDateTime"))
                        dgSupportTickets.DisplayLayout.Bands(0).Columns("TicketEventDateTime").Format = "dd-MMM-yy hh:mm tt"
                        dgSupportTickets.DisplayLayout.Bands(0).Columns("TicketEventDateTime").Width = 120
                        dgSupportTickets.DisplayLayout.Bands(0).Columns("TicketEventDateTime").Header.Caption = "Date/Time"
                        dgSupportTickets.DisplayLayout.Bands(0).Columns("ContactName").Header.Caption = "Contact Name"
                        dgSupportTickets.DisplayLayout.Bands(0).Columns("HasAttachment").Header.Caption = "Attachment"
                        dgSupportTickets.DisplayLayout.Bands(0).Columns("HasAttachment").Width = 60
                        ' The date column is sorted with the descending flag set, so the newest
                        ' event is at the top.
                        dgSupportTickets.DisplayLayout.Bands(0).SortedColumns.Add("TicketEventDateTime", True)
                        ' Activating the first row after sorting raises AfterRowActivate, which
                        ' shows that event's text and sets the attachment tool.
                        dgSupportTickets.DisplayLayout.Rows(0).Activate()

                    End If
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Mirrors the active row into the form. ShowAttachment is enabled only for rows flagged
    ''' HasAttachment, and the event's EventDetail is shown in the rich text display; any failure,
    ''' such as having no active row, leaves the tool disabled.
    ''' </summary>
    Private Sub dgSupportTickets_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgSupportTickets.AfterRowActivate

        Try
            Dim row As UltraGridRow
            row = dgSupportTickets.ActiveRow

            If row.Cells("HasAttachment").Value = False Then
                tbMain.Tools("ShowAttachment").SharedProps.Enabled = False

            Else
                tbMain.Tools("ShowAttachment").SharedProps.Enabled = True
            End If

            TortenixRichTextDisplay.DisplayText = row.ListObject.EventDetail
        Catch ex As Exception
            tbMain.Tools("ShowAttachment").SharedProps.Enabled = False
        End Try

    End Sub

#Region "Print Functionality"
    ''' <summary>
    ''' Print document whose BeginPrint and PrintPage events are handled below; each page comes from
    ''' a separate PrintPage call.
    ''' </summary>
    Private WithEvents docToPrint As New UltraPrintDocument
    ''' <summary>
    ''' True only while docToPrint.Print runs inside PrintTicket; FormClosing refuses to close the
    ''' form meanwhile.
    ''' </summary>
    Private isPrinting As Boolean = False

    ''' <summary>
    ''' Character index into the current event's text where the next page continues; reset at
    ''' BeginPrint and after each finished event.
    ''' </summary>
    Dim checkPrint As Integer
    ''' <summary>
    ''' Set when a page ended because an attachment did not fit; cleared once the event is finished.
    ''' </summary>
    Private HasMoreAttachments As Boolean = False
    ''' <summary>
    ''' Index of the event being printed. It only advances when an event is finished, so a following
    ''' page resumes the same event.
    ''' </summary>
    Private PrintedEventNo As Integer
    ''' <summary>
    ''' How many attachments of the current event are already printed. The attachment loop skips
    ''' that many on the next page, and the count returns to 0 when the event is done.
    ''' </summary>
    Private PrintedAttachmentNo As Integer

    ''' <summary>
    ''' Kind of attachment, chosen from the file extension, which decides whether it is drawn as an
    ''' image, as text or by name only.
    ''' </summary>
    Private Enum enumAttachmentType
        Image = 0
        Text = 1
        Other = 2
    End Enum

    ''' <summary>
    ''' Starts each print from the first event, shows the print dialog, copies the chosen printer
    ''' settings to docToPrint and prints; cancelling the dialog prints nothing.
    ''' </summary>
    Private Sub PrintTicket()

        PrintedEventNo = 0

        Me.PrintDialog1.AllowSelection = False
        Me.docToPrint.PrinterSettings.PrintRange = Printing.PrintRange.AllPages
        Me.PrintDialog1.Document = Me.docToPrint

        If Me.PrintDialog1.ShowDialog() = DialogResult.OK Then

            Me.docToPrint.PrinterSettings = Me.PrintDialog1.PrinterSettings
            isPrinting = True

            Me.docToPrint.Print()
            isPrinting = False

        End If
    End Sub

    Private Sub docToPrint_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles docToPrint.BeginPrint
        ' Each print job begins at the start of the first event's text.
        checkPrint = 0
    End Sub

    ''' <summary>
    ''' Draws one page. Each page begins with the title and ticket fields and continues with the
    ''' event at PrintedEventNo. When the event text or an attachment does not fit, the position is
    ''' kept in the form fields, HasMorePages is set and the method returns; the next call redraws
    ''' the header and the event line and carries on from there.
    ''' </summary>
    Private Sub docToPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles docToPrint.PrintPage

        Dim blackBrush As New SolidBrush(Color.Black)
        Dim backFormat As New StringFormat
        Dim iFont As Font = New Font("Arial", 12)
        Dim myRect As Rectangle
        ' Vertical position where the next item is drawn, starting 40 from the top.
        Dim currentY As Integer = 40
        Dim printRTB As TortenixRichTextDisplay = New TortenixRichTextDisplay
        ' Called on every way out of this page, so the drawing objects are not left for the
        ' finalizer.
        Dim releasePrintObjects As Action = Sub()
                                                blackBrush.Dispose()
                                                backFormat.Dispose()
                                                iFont.Dispose()
                                                printRTB.Dispose()
                                            End Sub

        backFormat.Alignment = StringAlignment.Near
        backFormat.LineAlignment = StringAlignment.Center
        backFormat.Trimming = StringTrimming.None

        'Print Title
        myRect = New Rectangle(30, currentY, 400, 30)
        e.Graphics.DrawString("Tortenix Support Ticket", iFont, blackBrush, myRect, backFormat)
        currentY += 30
        ' The 12-point title font is replaced with 8 points for the rest of the page. The old font
        ' is disposed here because releasePrintObjects only disposes the font held at the end.
        iFont.Dispose()
        iFont = New Font("Arial", 8)

        ' Display ticket No header
        myRect = New Rectangle(30, currentY, 100, 20)
        e.Graphics.DrawString("TicketNo:", iFont, blackBrush, myRect, backFormat)
        'Display ticket No
        myRect = New Rectangle(200, currentY, 100, 20)
        e.Graphics.DrawString(txtTicketNo.Text, iFont, blackBrush, myRect, backFormat)
        currentY += 25

        ' Display Issue Summary header
        myRect = New Rectangle(30, currentY, 200, 20)
        e.Graphics.DrawString("Issue Summary:", iFont, blackBrush, myRect, backFormat)
        'Display Issue Summary
        myRect = New Rectangle(200, currentY, 800, 20)
        e.Graphics.DrawString(txtIssueSummary.Text, iFont, blackBrush, myRect, backFormat)
        currentY += 25

        ' Display Raised by header
        myRect = New Rectangle(30, currentY, 100, 20)
        e.Graphics.DrawString("Raised By:", iFont, blackBrush, myRect, backFormat)
        'Display Raised By
        myRect = New Rectangle(200, currentY, 800, 20)
        e.Graphics.DrawString(txtRaisedBy.Text, iFont, blackBrush, myRect, backFormat)
        currentY += 35

        ' Records where events start on every page: 40 + 30 + 25 + 25 + 35 = 155. It marks the
        ' most room an attachment could get on a fresh page.
        Dim maxY As Integer = currentY

        'looping through events
        Do While PrintedEventNo < listOfSupportTicketEvents.Count Or HasMoreAttachments = True

            ' The event header is drawn again whenever a page resumes the same event, so a
            ' continued event still shows its number, date, contact and type.
            Dim evt As dtoSupportTicketEvent = listOfSupportTicketEvents(PrintedEventNo)

            ' The event text is loaded into an off-screen rich text control, which supplies the
            ' character positions and page printing used below.
            printRTB.DisplayText = evt.EventDetail

            ' Display event no header
            myRect = New Rectangle(30, currentY, 100, 20)
            e.Graphics.DrawString("Event " & PrintedEventNo + 1, iFont, blackBrush, myRect, backFormat)

            'Display event no (date)
            myRect = New Rectangle(100, currentY, 100, 20)
            e.Graphics.DrawString(Format(evt.TicketEventDateTime, "dd/MM/yy hh:mm"), iFont, blackBrush, myRect, backFormat)

            'Display event no (contact name)
            myRect = New Rectangle(230, currentY, 300, 20)
            e.Graphics.DrawString(evt.ContactName, iFont, blackBrush, myRect, backFormat)

            'Display event no (User/Support/Note)
            myRect = New Rectangle(330, currentY, 300, 20)
            ' Types "U", "S" and "N" print as User, Support and Note; any other type prints no
            ' label.
            Select Case evt.EventType
                Case "U"
                    e.Graphics.DrawString("User", iFont, blackBrush, myRect, backFormat)
                Case "S"
                    e.Graphics.DrawString("Support", iFont, blackBrush, myRect, backFormat)
                Case "N"
                    e.Graphics.DrawString("Note", iFont, blackBrush, myRect, backFormat)
            End Select

            currentY += 35

            'Display note details
            If checkPrint < printRTB.TextLength Then

                ' The start position is taken before printing, so the height the text used can be
                ' measured afterwards.
                Dim startPos As Point = printRTB.GetPositionFromCharIndex(checkPrint)

                ' Print the body text of the RichTextBox to the page.
                checkPrint = printRTB.Print(checkPrint, printRTB.TextLength, e, currentY)

                ' Check for more pages

                If checkPrint < printRTB.TextLength Then
                    ' The text ran past this page. The next call resumes at checkPrint within the
                    ' same event, and the attachments wait until the text is finished.
                    e.HasMorePages = True
                    releasePrintObjects()
                    Exit Sub
                Else

                    ' Adjust the top margin.

                    Dim endPos As Point = printRTB.GetPositionFromCharIndex(printRTB.TextLength)
                    ' Adds the height of the printed text, from the first to the last character
                    ' position, plus 50 of spacing. For example, a start at Y 10 and an end at Y
                    ' 210 move currentY down by 250.
                    currentY = currentY + (endPos.Y - startPos.Y + 50)
                End If

            End If

            'Display attachments (only if no more note text to print
            Dim PageMaxImageSize As Integer = 0
            Dim TextPrint As String = ""
            Dim ImagePrint As Image = Nothing

            ' Attachments are fetched from the service during printing, once for each page that
            ' reaches this event, and the status panel says so meanwhile.
            If evt.HasAttachment = True Then

                Me.sbMain.Panels.Item(0).Text = "Downloading Attachment - Please Wait...."
                Dim dtocounter As Integer = 0
                Dim dtoList As List(Of dtoSupportTicketAttachment)
                Using server As TortenixSupportTicket = New TortenixSupportTicket
                    dtoList = server.GetSupportTicketsAttachments(evt.TicketEventId)
                End Using

                For Each dto In dtoList

                    ' Attachments printed on earlier pages are skipped by counting: with
                    ' PrintedAttachmentNo at 2, the first two are passed over and drawing starts
                    ' with the third.
                    dtocounter += 1

                    'Don't repeat attachments already printed
                    'only check attachments once pagenumber > lastpage
                    'Else do nothing.
                    If dtocounter > PrintedAttachmentNo Then
                        ' Each attachment has its own Try, so one that fails to decode prints an
                        ' error line and the rest still print.
                        Try

                            Dim attachmentType As enumAttachmentType = enumAttachmentType.Other
                            Dim pageImageWidth As Integer = 0

                            Select Case System.IO.Path.GetExtension(dto.AttachmentName).ToLower
                                Case ".bmp", ".gif", ".jpg", ".jpeg", ".png"

                                    attachmentType = enumAttachmentType.Image
                                    Dim myStream As New System.IO.MemoryStream(dto.Attachment)
                                    ' A bitmap needs its stream open for as long as it is used,
                                    ' so a copy that does not need it is kept instead.
                                    Using streamImage As New System.Drawing.Bitmap(myStream)
                                        ImagePrint = New System.Drawing.Bitmap(streamImage)
                                    End Using
                                    myStream.Close()

                                    'If page width > 450 then resize to 450 width and resize height proportionally 
                                    pageImageWidth = ImagePrint.Width
                                    ' Images wider than 450 are scaled to 450 wide and keep their
                                    ' aspect ratio, so 900 by 600 becomes 450 by 300; narrower
                                    ' images keep their own size.
                                    If pageImageWidth > 450 Then

                                        pageImageWidth = 450
                                        PageMaxImageSize = (450 / ImagePrint.Width) * ImagePrint.Height

                                    Else

                                        PageMaxImageSize = ImagePrint.Height

                                    End If

                                Case ".txt", ".log", ".sql", ".xml"

                                    attachmentType = enumAttachmentType.Text
                                    Dim enc As New System.Text.UTF8Encoding
                                    ' Text attachments are decoded as UTF-8 and measured at 450
                                    ' wide in the current font to get the height they need.
                                    TextPrint = enc.GetString(dto.Attachment)

                                    'Get height of text area - this could possibly be more than the page so might 
                                    'need checking in the future.
                                    PageMaxImageSize = e.Graphics.MeasureString(TextPrint, iFont, 450).Height

                                Case Else

                                    ' Any other type prints only a name line, given 20 of height.
                                    PageMaxImageSize = 20
                            End Select

                            'Check if Attachment is too big
                            If maxY + PageMaxImageSize > e.PageBounds.Height Then
                                ' An attachment taller than a fresh page could hold from maxY down
                                ' is cut to the space left below currentY, so it is squeezed onto
                                ' this page. With page height 1100, maxY 155 and currentY 400, a
                                ' 1000-high image is cut to 700.
                                PageMaxImageSize = e.PageBounds.Height - currentY
                            End If

                            ' An attachment that would fit a fresh page but not the space left
                            ' here moves to the next page. With page height 1100 and currentY 700,
                            ' a 500-high one ends the page; PrintedAttachmentNo has not counted
                            ' it, so the next call tries it again.
                            If currentY + PageMaxImageSize > e.PageBounds.Height Then

                                HasMoreAttachments = True
                                e.HasMorePages = True
                                releasePrintObjects()
                                Exit Sub

                            Else

                                Select Case attachmentType

                                    Case enumAttachmentType.Image

                                        ' Drawn at the left margin, stretched to the computed
                                        ' width and height.
                                        myRect = New Rectangle(e.MarginBounds.Left, currentY, pageImageWidth, PageMaxImageSize)
                                        e.Graphics.DrawImage(ImagePrint, myRect)
                                        currentY = currentY + PageMaxImageSize + 10

                                    Case enumAttachmentType.Text

                                        myRect = New Rectangle(e.MarginBounds.Left, currentY, 450, PageMaxImageSize)
                                        e.Graphics.DrawString(TextPrint, iFont, blackBrush, myRect, backFormat)
                                        currentY = currentY + PageMaxImageSize + 10

                                    Case enumAttachmentType.Other
                                        myRect = New Rectangle(e.MarginBounds.Left, currentY, 450, 20)
                                        e.Graphics.DrawString("(Attachment:" & dto.AttachmentName & ")", iFont, blackBrush, myRect, backFormat)
                                        currentY = currentY + 30

                                End Select
                            End If
                        Catch ex As Exception
                            ' The error message is drawn in whichever rectangle was set last.
                            e.Graphics.DrawString("(Error - " & ex.Message & ")", iFont, blackBrush, myRect, backFormat)
                        Finally
                            ' The image is disposed after each attachment, whether it was drawn,
                            ' deferred or failed.
                            If ImagePrint IsNot Nothing Then
                                ImagePrint.Dispose()
                                ImagePrint = Nothing
                            End If
                        End Try
                        ' Counts the attachment as done, including one that printed an error.
                        PrintedAttachmentNo += 1
                    End If

                Next

                PrintedAttachmentNo = 0

            End If
            ' The event is finished, so the text position and attachment flag are reset for the
            ' next event. HasMorePages stays False unless a later event stops the page early.
            checkPrint = 0
            HasMoreAttachments = False
            e.HasMorePages = False

            PrintedEventNo += 1

        Loop

        ' Reached once every event is printed, with HasMorePages False so the print job ends.
        releasePrintObjects()

    End Sub

#End Region

    ''' <summary>
    ''' Handles an event created in frmSupportTicketNewEvent. A note (type "N") is only added to the
    ''' list. Any other type also takes the status passed back, sets TicketClassification to "U",
    ''' saves the ticket and raises ticketUpdated. DataBind then refreshes the grid from the longer
    ''' list, and errors are shown in a message box.
    ''' </summary>
    Private Sub SupportTicketEventCreated(ByVal newTicketEvent As Tortenix.Manager.DataObject.dtoSupportTicketEvent, ByVal newTicketStatus As String)
        Try
            If newTicketEvent.EventType <> "N" Then
                m_SupportTicket.TicketStatus = newTicketStatus
                m_SupportTicket.TicketClassification = "U"

                'Update the SupportTicket with the new data
                Using psupportTicket As TortenixSupportTicket = New TortenixSupportTicket
                    psupportTicket.UpdateSupportTicket(m_SupportTicket)
                End Using

                'Raise event to indicate success and update listview
                RaiseEvent ticketUpdated(m_SupportTicket)

            End If

            listOfSupportTicketEvents.Add(newTicketEvent)
            dgSupportTickets.DataBind()

        Catch ex As Exception
            ShowMessage(ex.Message, "Create Event")
        End Try

        ' The form is closed, and so hidden, even when saving fails, once the error has been
        ' shown.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Cancels any close while a print is running; it runs alongside the Closing handler, which
    ''' hides the form instead of closing it.
    ''' </summary>
    Private Sub frmSupportTicketView_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Check if printing
        If isPrinting Then
            ShowMessage("Please wait for the Print Ticket process to finish before you close the form", "Close Form")
            e.Cancel = True
        End If


    End Sub
End Class
