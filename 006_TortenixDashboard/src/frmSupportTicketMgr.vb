' Shows the current customer's support tickets in a grid, fetched from the support ticket service
' on a background worker, and lets the user open, create, search and filter them. RefreshTickets
' starts one fetch at a time, bwWebService_DoWork calls GetSupportTickets, and the completion
' handler binds the list, sets ActiveConnection and calls ApplyFilter. RefreshDisplay then sets a
' TicketStatus column filter and the enabled state of the view buttons from ShowTickets. As rows
' are bound, InitializeRow closes status "U" tickets that have had no update for two months, at
' most 10 per form instance, and colours rows. Opening and creating tickets are refused while
' ActiveConnection is False.
Imports Tortenix.Manager.DataObject
Imports Tortenix.CoreV4

Public Class frmSupportTicketMgr


    ''' <summary>
    ''' Sets the inherited m_FunctionKey to this form's key.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "SupportTicketManager"
    End Sub
    ''' <summary>
    ''' ShowUnViewed and ShowSearchResults are the only modes in which ApplyFilter hides rows whose
    ''' ID is not in FilterList.
    ''' </summary>
    Public Enum ShowTicketsEnum
        ShowAll
        ShowCurrent
        ShowUnViewed
        ShowSearchResults
    End Enum
    Private ClosedItemsLoaded As Boolean = False
    ''' <summary>
    ''' When True, closing the form asks whether to abort: Yes cancels the worker, and No or Cancel
    ''' keeps the form open.
    ''' </summary>
    Private UploadInProgress As Boolean
    ''' <summary>
    ''' Set by the Closing handler even when the close is cancelled; it blocks new fetches and makes
    ''' worker results be ignored until Activated clears it and restarts a fetch.
    ''' </summary>
    Private FormIsClosing As Boolean = False
    ''' <summary>
    ''' Cleared at the start of each fetch and set True only after a successful result, so it is
    ''' False while a fetch is running.
    ''' </summary>
    Private ActiveConnection As Boolean
    ''' <summary>
    ''' Starts as ShowCurrent, which is why the constructor disables the ShowCurrentTickets button.
    ''' </summary>
    Private ShowTickets As ShowTicketsEnum = ShowTicketsEnum.ShowCurrent
    Private bmFeatureRequest As Bitmap
    Private frmSupportTicketView As frmSupportTicketView
    ''' <summary>
    ''' Passed as the last argument of GetSupportTickets; it starts one year before the form was
    ''' created, and RefreshAll resets it to Nothing.
    ''' </summary>
    Private m_LatestTicketUpdate As DateTime = Now.AddYears(-1)
    Private TortenixSupportTicket As Tortenix.Manager.DataProxy.TortenixSupportTicket
    ''' <summary>
    ''' Counts auto-closed tickets for this form instance and is never reset, so at most 10 tickets
    ''' are ever auto-closed per instance.
    ''' </summary>
    Private NoOfAutomaticClosedTickets As Integer
    ''' <summary>
    ''' Replaced by each successful fetch and used as the grid's data source; it stays Nothing until
    ''' the first fetch succeeds.
    ''' </summary>
    Public LocalListOfSupportTickets As List(Of dtoSupportTicket)
    ''' <summary>
    ''' Ticket IDs to keep visible: filled from ListStatusChangedTickets for ShowUnViewed, or from
    ''' the search results for ShowSearchResults.
    ''' </summary>
    Private FilterList As List(Of Guid)
    Public Sub New()

        InitializeComponent()

        tbMain.Tools("ShowCurrentTickets").SharedProps.Enabled = False

        ' Style and resource failures are swallowed so the form still opens without its icon or
        ' logo.
        Try
            Icon = CoreV4.StyleManager.Icon
            tbMain.Ribbon.ApplicationMenuButtonImage = CoreV4.StyleManager.LogoMenu

            bmFeatureRequest = My.Resources.Preferences16

        Catch ex As Exception

        End Try

        TortenixSupportTicket = New Tortenix.Manager.DataProxy.TortenixSupportTicket

        ' Starts the first fetch straight away; the grid stays empty until the worker completes.
        RefreshDisplay()
        Me.dgSupportTickets.DisplayLayout.RefreshFilters()
        ' Registers this form in the shared list; FormClosed removes it again.
        SupportTicketForms.Add(Me)

    End Sub
    ''' <summary>
    ''' Only the fetch goes through Invoke when called off the UI thread. The fetch is asynchronous,
    ''' so the filter set here applies to whatever rows are bound now and later to the rows that
    ''' arrive.
    ''' </summary>
    Public Sub RefreshDisplay()
        If Me.InvokeRequired Then
            Me.Invoke(New dRefreshTickets(AddressOf RefreshTickets))
        Else
            RefreshTickets()
        End If

        If ShowTickets = ShowTicketsEnum.ShowAll Then
            Me.dgSupportTickets.DisplayLayout.Bands(0).ColumnFilters("TicketStatus").FilterConditions.Clear()
            Me.dgSupportTickets.DisplayLayout.RefreshFilters()
            tbMain.Tools("ShowAllTickets").SharedProps.Enabled = False
            tbMain.Tools("ShowCurrentTickets").SharedProps.Enabled = True
            tbMain.Tools("ShowNotViewed").SharedProps.Enabled = True
        ElseIf ShowTickets = ShowTicketsEnum.ShowCurrent Then
            Me.dgSupportTickets.DisplayLayout.Bands(0).ColumnFilters("TicketStatus").FilterConditions.Clear()
            ' Current mode hides closed tickets: a row with status "C" fails NotEquals "C", while
            ' "U", "S" and "P" rows stay visible.
            Me.dgSupportTickets.DisplayLayout.Bands(0).ColumnFilters("TicketStatus").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.NotEquals, "C")
            Me.dgSupportTickets.DisplayLayout.RefreshFilters()
            tbMain.Tools("ShowAllTickets").SharedProps.Enabled = True
            tbMain.Tools("ShowCurrentTickets").SharedProps.Enabled = False
            tbMain.Tools("ShowNotViewed").SharedProps.Enabled = True
        Else
            Me.dgSupportTickets.DisplayLayout.Bands(0).ColumnFilters("TicketStatus").FilterConditions.Clear()
            Me.dgSupportTickets.DisplayLayout.RefreshFilters()
            tbMain.Tools("ShowAllTickets").SharedProps.Enabled = True
            tbMain.Tools("ShowCurrentTickets").SharedProps.Enabled = True
            tbMain.Tools("ShowNotViewed").SharedProps.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' With ApplicationWillClose, ShowDialog blocks, so the new-ticket form appears only after this
    ''' form is closed. Otherwise Show returns at once and both forms are open.
    ''' </summary>
    Public Sub DisplayAndCreateTicket(ByVal ErrorMsg As String, ByVal ApplicationWillClose As Boolean, ByVal bmp As Bitmap)

        If ApplicationWillClose Then
            Me.ShowDialog()
        Else
            Me.Show()
        End If


        Dim frmNew As New frmSupportTicketNew
        AddHandler frmNew.SupportTicketCreated, AddressOf SupportTicketCreated
        frmNew.DisplayWithInfo(tickettype.Ticket, ErrorMsg, bmp)
    End Sub
    ''' <summary>
    ''' Opens the active row in a single shared view form. Its handlers are attached only when it is
    ''' first created, so reusing it does not attach duplicate handlers.
    ''' </summary>
    Private Sub DisplayEvent()
        If Not ActiveConnection Then
            CoreV4.CoreFunctions.ShowMessage("You do not currently have a connection to the Support Ticket Server - Please try later", "Display Ticket")
            Exit Sub
        End If
        If Me.dgSupportTickets.ActiveRow Is Nothing Then
            Exit Sub
        End If
        ' ListObject is the dtoSupportTicket the grid row is bound to.
        Dim dto As dtoSupportTicket = Me.dgSupportTickets.ActiveRow.ListObject

        If frmSupportTicketView Is Nothing Then
            frmSupportTicketView = New frmSupportTicketView
            AddHandler frmSupportTicketView.StatusChanged, AddressOf frmSupportTicketView_StatusChanged
            AddHandler frmSupportTicketView.SupportTickeViewClosed, AddressOf SupportTickeViewClosed
        End If

        frmSupportTicketView.Display(dto)

    End Sub
    Private Sub SupportTickeViewClosed()
    End Sub

    ''' <summary>
    ''' Walks every grid row and updates the one whose TicketID matches. Closing with "C" also
    ''' stamps ClosedDate with the local time, so the grid reflects the change without a refetch.
    ''' </summary>
    Private Sub frmSupportTicketView_StatusChanged(ByVal TicketID As Guid, ByVal TicketStatus As String)
        Dim rowEnumerator As Infragistics.Win.UltraWinGrid.RowEnumerator
        rowEnumerator = Me.dgSupportTickets.Rows.GetEnumerator
        While rowEnumerator.MoveNext()
            Dim ugr As Infragistics.Win.UltraWinGrid.UltraGridRow = rowEnumerator.Current
            If CType(ugr.Cells("TicketID").Value, Guid) = TicketID Then
                ugr.Cells("TicketStatus").Value = TicketStatus
                If TicketStatus = "C" Then
                    ugr.Cells("ClosedDate").Value = Now
                End If
            End If
        End While
    End Sub
    Private Sub frmSupportTicketView_TicketUpdated(ByVal supportTicket As dtoSupportTicket)

    End Sub

    Private Sub frmSupportTicketMgr_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If UploadInProgress Then
            Dim dlg As DialogResult = CoreFunctions.Prompt("Attachment Upload In Progress - Would you like to abort?", "Close Form", MessageBoxButtons.YesNoCancel)

            ' Both No and Cancel keep the form open; only Yes goes on to cancel the worker.
            If Not dlg = Windows.Forms.DialogResult.Yes Then
                e.Cancel = True
            Else
                bwWebService.CancelAsync()
            End If
        End If
        ' Stopping TimerRefresh here prevents a periodic fetch from starting while the form
        ' closes; RefreshTickets restarts it.
        Me.FormIsClosing = True
        Me.TimerRefresh.Stop()

        ' Waits on the UI thread for at most 10 × 100 ms, about one second, for the worker to
        ' stop, calling CancelAsync again on each pass.
        Dim i As Integer = 0
        While bwWebService.IsBusy And i < 10
            bwWebService.CancelAsync()
            System.Threading.Thread.Sleep(100)
            i += 1
        End While
    End Sub
    ''' <summary>
    ''' Reaching this with FormIsClosing still True means a close was cancelled, so normal
    ''' refreshing resumes.
    ''' </summary>
    Private Sub frmSupportTicketMgr_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Me.FormIsClosing Then
            Me.FormIsClosing = False
            RefreshTickets()
        End If
    End Sub
    Private Sub frmSupportTicketMgr_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        SupportTicketForms.Remove(Me)
    End Sub

    Private Sub tbMain_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbMain.ToolClick

        Select Case e.Tool.Key
            Case "Close"

                Me.Close()

            Case "ShowAllTickets"
                If Not ClosedItemsLoaded Then
                    ClosedItemsLoaded = True
                End If

                Me.ShowTickets = ShowTicketsEnum.ShowAll
                Me.RefreshDisplay()

            Case "ShowCurrentTickets"
                Me.ShowTickets = ShowTicketsEnum.ShowCurrent
                Me.RefreshDisplay()

            Case "ShowNotViewed"
                Me.ShowTickets = ShowTicketsEnum.ShowUnViewed
                ' Fetched synchronously before the refresh, so FilterList is ready when
                ' ApplyFilter runs on completion.
                Using TortenixSupportTcket As New Tortenix.Manager.DataProxy.TortenixSupportTicket
                    FilterList = TortenixSupportTcket.ListStatusChangedTickets(Common.CurrentCustomer.CustomerNo, Common.CurrenttblUser.DomainLoginID)
                End Using
                Me.RefreshDisplay()

            Case "Refresh"

                Me.RefreshDisplay()

            Case "RefreshAll" 'This is the button on the Refresh All menu option

                ' Nothing gives DateTime.MinValue, which the next fetch passes to
                ' GetSupportTickets in place of the initial one-year-back date.
                m_LatestTicketUpdate = Nothing
                Me.RefreshDisplay()

            Case "NewTicket"
                ' New tickets and feature requests are refused until a fetch has succeeded.
                If Not ActiveConnection Then
                    CoreV4.CoreFunctions.ShowMessage("You do not currently have a connection to the Support Ticket Server - Please try later", "New Ticket")
                    Exit Sub
                End If
                Dim frmNew As New frmSupportTicketNew
                AddHandler frmNew.SupportTicketCreated, AddressOf SupportTicketCreated
                frmNew.Display(tickettype.Ticket)

            Case "NewRequest"
                If Not ActiveConnection Then
                    CoreV4.CoreFunctions.ShowMessage("You do not currently have a connection to the Support Ticket Server - Please try later", "New Ticket")
                    Exit Sub
                End If
                Dim frmNew As New frmSupportTicketNew
                AddHandler frmNew.SupportTicketCreated, AddressOf SupportTicketCreated
                frmNew.Display(tickettype.FeatureRequest)

            Case "DisplayTicket"
                Me.DisplayEvent()

            ' Shows the second ribbon group, hides the third and refetches.
            Case "ShowTickets"
                Me.tbMain.Ribbon.Tabs(0).Groups(1).Visible = True
                Me.tbMain.Ribbon.Tabs(0).Groups(2).Visible = False
                RefreshDisplay()

            Case "Group"
                ' Toggles the grid between group-by and plain horizontal layout.
                If Me.dgSupportTickets.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy Then
                    Me.dgSupportTickets.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Horizontal
                Else
                    Me.dgSupportTickets.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
                End If

            Case "Filter"
                ' Toggles whether the user can filter rows in the grid.
                If Me.dgSupportTickets.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True Then
                    Me.dgSupportTickets.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                Else
                    Me.dgSupportTickets.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                End If

            Case "Find"
                ' The refresh timer stays stopped after a search until RefreshTickets next runs.
                ' Only rows already in the grid can be shown, because ApplyFilter hides rows and
                ' does not fetch any.
                Me.TimerRefresh.Stop()
                Dim dlg As New frmTicketSearch
                If dlg.ShowDialog() = DialogResult.OK Then
                    Me.tbMain.Tools("ShowAllTickets").SharedProps.Enabled = True
                    Me.tbMain.Tools("ShowCurrentTickets").SharedProps.Enabled = True
                    Me.tbMain.Tools("ShowNotViewed").SharedProps.Enabled = True
                    FilterList = New List(Of Guid)
                    For Each ticket As Tortenix.Manager.DataObject.dtoSupportTicket In dlg.SearchList
                        FilterList.Add(ticket.TicketId)
                    Next
                    Me.ShowTickets = ShowTicketsEnum.ShowSearchResults
                    Me.dgSupportTickets.DisplayLayout.Bands(0).ColumnFilters("TicketStatus").FilterConditions.Clear()
                    Me.dgSupportTickets.DisplayLayout.RefreshFilters()
                    Me.ApplyFilter()
                End If
        End Select

    End Sub

    Private Sub dgSupportTickets_DoubleClickRow(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgSupportTickets.DoubleClickRow
        Me.DisplayEvent()
    End Sub

    ''' <summary>
    ''' Cycles the progress bar while a fetch runs. With Maximum 100, a tick from 99 reaches 100 and
    ''' resets it to 1, so the bar loops instead of stopping full.
    ''' </summary>
    Private Sub TimerAttachments_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerWebService.Tick
        Me.sbMain.Panels("Progress").ProgressBarInfo.Value += 1
        If Me.sbMain.Panels("Progress").ProgressBarInfo.Value = Me.sbMain.Panels("Progress").ProgressBarInfo.Maximum Then
            Me.sbMain.Panels("Progress").ProgressBarInfo.Value = 1
        End If
    End Sub
    ''' <summary>
    ''' Runs on the worker thread. Only GetSupportTickets is handled, and other request types come
    ''' back unchanged. Exceptions are turned into Success = False plus Message, so the completion
    ''' handler always receives a result.
    ''' </summary>
    Private Sub bwWebService_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwWebService.DoWork
        'perform any time consuming actions in this event handler, and do not release the UI thread

        'get the argument that was passes from "RunWorkerAsync"
        Dim ObjSupportTicketWebserviceInfo As SupportTicketWebserviceInfo = e.Argument
        Try
            Select Case ObjSupportTicketWebserviceInfo.WebServiceRequest

                Case SupportTicketWebserviceInfo.WebServiceRequestEnum.GetSupportTickets

                    Dim ObjDTO As New List(Of dtoSupportTicket)
                    Using TortenixSupportTcket As New Tortenix.Manager.DataProxy.TortenixSupportTicket
                        ' Asks for the current customer's tickets from ten years back, with
                        ' m_LatestTicketUpdate as the last argument.
                        ObjDTO = TortenixSupportTcket.GetSupportTickets(Tortenix.CoreV4.Common.CurrentCustomer.CustomerNo, True, True, True, False, Now.AddYears(-10), m_LatestTicketUpdate)
                    End Using

                    ObjSupportTicketWebserviceInfo.ReturnedData = ObjDTO
                    ObjSupportTicketWebserviceInfo.Success = True

            End Select


        Catch myException As Exception
            ObjSupportTicketWebserviceInfo.Success = False 'there was a proble connecting to the service
            ObjSupportTicketWebserviceInfo.Message = myException.Message
        End Try

        e.Result = ObjSupportTicketWebserviceInfo 'record info to be returned to the UI thread
    End Sub
    ''' <summary>
    ''' Runs on the UI thread. Results are dropped if the form is disposed or closing, and in that
    ''' case the progress timer is left as it is.
    ''' </summary>
    Private Sub bwAttachments_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwWebService.RunWorkerCompleted
        'be sure not to do any time consuming actions in this event handler

        If Not Me.IsDisposed And Not Me.FormIsClosing Then

            TimerWebService.Stop()
            Me.sbMain.Panels("Progress").ProgressBarInfo.Value = 0
            Me.sbMain.Panels("StatusText").Text = "        "

            Dim ObjSupportTicketWebserviceInfo As SupportTicketWebserviceInfo = e.Result

            Select Case ObjSupportTicketWebserviceInfo.WebServiceRequest

                Case SupportTicketWebserviceInfo.WebServiceRequestEnum.GetSupportTickets

                    If Not ObjSupportTicketWebserviceInfo.Success Then
                        ' A failed fetch leaves the grid bound to the previous list.
                        Me.sbMain.Panels(2).Text = "Not Connected"
                        ActiveConnection = False
                    Else
                        Me.sbMain.Panels(2).Text = "Connected"

                        ' Each fetch replaces the whole list, and rebinding makes every row
                        ' visible, so ApplyFilter must run again to re-hide rows.
                        LocalListOfSupportTickets = ObjSupportTicketWebserviceInfo.ReturnedData

                        Me.dgSupportTickets.DataSource = LocalListOfSupportTickets
                        Me.dgSupportTickets.DataBind()
                        ApplyFilter()

                        ActiveConnection = True
                    End If

            End Select
        End If
    End Sub
    ''' <summary>
    ''' Periodic refetch, skipped by RefreshTickets while a fetch is still running.
    ''' </summary>
    Private Sub TimerRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick
        RefreshTickets()
    End Sub

    Private Delegate Sub dAddTicket(ByVal RaisedBy As String, ByVal email As String, ByVal IssueSummary As String, ByVal IssueDetail As String, _
        ByVal Priority As Byte, ByVal AttachmentText As String, ByVal iDataObj As IDataObject)
    ''' <summary>
    ''' Used by RefreshDisplay to marshal RefreshTickets onto the UI thread.
    ''' </summary>
    Private Delegate Sub dRefreshTickets()
    Private Sub RefreshTickets()
        ' This guard keeps to one fetch at a time and stops new fetches while the form is closing.
        If Not Me.bwWebService.IsBusy And Not FormIsClosing Then 'we only want to initiate one retrieve at a time

            Me.TimerRefresh.Stop()

            Me.ActiveConnection = False

            Me.sbMain.Panels(0).Text = "Reading Tickets"

            'use "RunWorkerAsync" to initiate the thread that will perform the action
            If Me.tbMain.Tools("ShowAllTickets").SharedProps.Enabled = True Then
                ' The flag follows the ShowAllTickets button state at the time of the call: False
                ' when the button is enabled, True when it is disabled. RefreshDisplay updates the
                ' button only after this call returns.
                Me.bwWebService.RunWorkerAsync(New SupportTicketWebserviceInfo(False))
            Else
                Me.bwWebService.RunWorkerAsync(New SupportTicketWebserviceInfo(True))
            End If
            ' TimerWebService drives the progress animation until completion stops it.
            ' TimerRefresh is restarted so periodic fetches carry on.
            Me.TimerWebService.Enabled = True
            Me.TimerWebService.Start()
            Me.TimerRefresh.Start()

        End If
    End Sub
    ''' <summary>
    ''' Runs for each row as the grid binds it, so the service calls below are made synchronously on
    ''' the UI thread, one row at a time.
    ''' </summary>
    Private Sub dgSupportTickets_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dgSupportTickets.InitializeRow
        Dim dto As dtoSupportTicket = e.Row.ListObject

        ' A "U" ticket last updated three months ago qualifies, while one updated six weeks ago
        ' does not. The counter check stops this after the tenth closure.
        If dto.TicketStatus = "U" AndAlso dto.LastUpdateDateTime < DateAdd(DateInterval.Month, -2, Now) AndAlso NoOfAutomaticClosedTickets < 10 Then

            Dim dtoEvent As New dtoSupportTicketEvent
            dtoEvent.LoginName = CoreV4.Common.CurrenttblUser.tblContact.Email
            dtoEvent.EventType = "U" 'system Updated
            dtoEvent.HasAttachment = False
            dtoEvent.TicketId = dto.TicketId
            dtoEvent.TicketEventId = Guid.NewGuid
            dtoEvent.ContactNo = CoreV4.Common.curConfiguration.TelNo
            dtoEvent.ContactName = CoreV4.Common.CurrenttblUser.tblContact.FirstName & " " & CoreV4.Common.CurrenttblUser.tblContact.LastName
            dtoEvent.ContactEmail = CoreV4.Common.CurrenttblUser.tblContact.Email
            dtoEvent.EventDetail = "Ticket Closed" & vbCrLf & vbCrLf & "There has been no activity logged against this ticket since " _
                & Format(dto.LastUpdateDateTime, "Medium Date") & ", it has therefore been closed automatically by the system"
            dtoEvent.TicketEventDateTime = Now
            dtoEvent.Viewed = Now
            dtoEvent.Notified = Now

            ' Changes the bound object in place so the row shows as closed at once. Because "C"
            ' has no colour branch below, the row keeps the default colour.
            dto.TicketStatus = "C"
            dto.ClosedDate = Now
            dto.LastUpdateDateTime = Now

            Using TortenixSupportTcket As New Tortenix.Manager.DataProxy.TortenixSupportTicket
                TortenixSupportTcket.InsertSupportTicketEvent(dtoEvent)
                TortenixSupportTcket.UpdateSupportTicket(dto)
            End Using

            NoOfAutomaticClosedTickets += 1

        End If

        ' Statuses other than U, S and P keep the default colour.
        If dto.TicketStatus = "U" Then
            e.Row.Appearance.ForeColor = CoreV4.StyleManager.ForeColourRed
        ElseIf dto.TicketStatus = "S" Then
            e.Row.Appearance.ForeColor = CoreV4.StyleManager.ForeColourGreen
        ElseIf dto.TicketStatus = "P" Then
            e.Row.Appearance.ForeColor = CoreV4.StyleManager.ForeColourBlue
        End If

        ' Only feature requests get an icon and tooltip; other tickets leave the cell as bound.
        If dto.FeatureRequest Then
            e.Row.Cells("TicketIcon").Value = bmFeatureRequest
            e.Row.Cells("TicketIcon").ToolTipText = "Feature Request"
        End If
    End Sub
    ''' <summary>
    ''' In every mode other than ShowUnViewed and ShowSearchResults, all rows are unhidden. In those
    ''' two modes FilterList must already be set, because it is read for every row.
    ''' </summary>
    Private Sub ApplyFilter()
        For Each ugr As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.dgSupportTickets.Rows
            Dim dto As dtoSupportTicket = ugr.ListObject
            If (ShowTickets = ShowTicketsEnum.ShowUnViewed Or ShowTickets = ShowTicketsEnum.ShowSearchResults) AndAlso Not FilterList.Contains(dto.TicketId) Then
                ugr.Hidden = True
            Else
                ugr.Hidden = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds the new ticket to the grid's data without waiting for a fetch.
    ''' </summary>
    Private Sub SupportTicketCreated(ByVal supportTicket As dtoSupportTicket)
        ' When no fetch has succeeded yet, the ticket goes to the binding source. Otherwise it is
        ' appended to the list and the grid is rebound and refiltered, so in ShowUnViewed or
        ' ShowSearchResults the new ticket is hidden, because its ID is not in FilterList.
        If LocalListOfSupportTickets Is Nothing Then
            Me.SupportTicketBindingSource.Add(supportTicket)
        Else
            LocalListOfSupportTickets.Add(supportTicket)
            Me.dgSupportTickets.DataBind()
            ApplyFilter()
        End If
    End Sub

    Private Sub frmSupportTicketMgr_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closes the shared view form with this one. Clearing the field means a later DisplayEvent
        ' creates a fresh view form.
        If Not frmSupportTicketView Is Nothing Then
            frmSupportTicketView.Close()
            frmSupportTicketView = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Passed to frmSupportTicketNew to choose between a normal ticket and a feature request.
    ''' </summary>
    Public Enum tickettype
        Ticket
        FeatureRequest
    End Enum
End Class
