Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy
Imports Tortenix.CoreV4

Partial Public Class frmEvent
    Inherits frmRecordCardBase

#Region "Display and update"

    ''' <summary>
    ''' Modified is cleared after filling because setting the controls raises their change events.
    ''' The schedules tab is loaded when it is first selected.
    ''' </summary>
    Private Sub DisplayData()

        With m_tblEvent
            txtEventTitle.Text = .EventTitle
            txtEventCode.Text = .EventCode
            cbxEventType.Value = .EventType
            cbxEventSection.Value = .EventSection
            cbxEventLevel.Value = .EventLevel
            cbxEventPeriod.Value = .EventPeriod
            cbxLedgerCode.Value = .LedgerCode
            optEventStatus.Value = .EventStatus
            chkAllowOnlineEnrolment.Checked = .AllowOnlineEnrolment
            chkDisplayOnline.Checked = .ShowOnline
            chkGroupBookings.Checked = .GroupBookings
            chkAdultAndChildBooking.Checked = .AdultAndChildBooking
            txtEventShortDsc.Html = .EventShortDsc
            txtEventDsc.Html = .EventFullDsc
            txtEventAudience.Html = .EventAudience
            txtEventAims.Html = .EventAims
            txtRequirements.Html = .EventMinimumRequirements
            txtInstructions.Html = .EventDelegateInstructions
            txtPartner1Dsc.Text = .Partner1Text
            txtPartner2Dsc.Text = .Partner2Text
        End With

        ' The images are held as media records; the picture boxes start empty and only a new or
        ' deleted image is written back.
        m_EventImageHasChanged = False
        m_Partner1ImageHasChanged = False
        m_Partner2ImageHasChanged = False

        Call RefreshRelationships()

        m_ScheduleLoaded = False

        Modified = False

    End Sub

    Private Sub RefreshRelationships()
        If m_tblEvent.tblEventCategoryRelationships Is Nothing Then
            bsRelationships.DataSource = New List(Of tblEventCategoryRelationship)
        Else
            bsRelationships.DataSource = m_tblEvent.tblEventCategoryRelationships.Where(Function(r) Not r.ChangeTracker.State = ObjectState.Deleted).ToList
        End If
    End Sub

    Public Overrides Function ValidateData() As String
        If Trim(txtEventTitle.Text) = "" Then
            Return "Please enter the Event Title"
        End If
        Return ""
    End Function

    Public Overrides Sub UpdateData()

        With m_tblEvent
            .EventTitle = txtEventTitle.Text
            .EventCode = txtEventCode.Text
            .EventType = CType(cbxEventType.Value, Guid)
            .EventSection = CType(cbxEventSection.Value, Guid)
            .EventLevel = CType(cbxEventLevel.Value, Guid)
            .EventPeriod = CType(cbxEventPeriod.Value, Guid)
            .LedgerCode = CType(cbxLedgerCode.Value, Guid)
            .EventStatus = CStr(optEventStatus.Value)
            .AllowOnlineEnrolment = chkAllowOnlineEnrolment.Checked
            .ShowOnline = chkDisplayOnline.Checked
            .GroupBookings = chkGroupBookings.Checked
            .AdultAndChildBooking = chkAdultAndChildBooking.Checked
            .EventShortDsc = txtEventShortDsc.Html
            .EventFullDsc = txtEventDsc.Html
            .EventAudience = txtEventAudience.Html
            .EventAims = txtEventAims.Html
            .EventMinimumRequirements = txtRequirements.Html
            .EventDelegateInstructions = txtInstructions.Html
            .Partner1Text = txtPartner1Dsc.Text
            .Partner2Text = txtPartner2Dsc.Text

            ' A deleted image drops its media reference.
            If m_EventImageHasChanged AndAlso pbxImage.Image Is Nothing Then .EventImage = Nothing
            If m_Partner1ImageHasChanged AndAlso pbxPartner1.Image Is Nothing Then .Partner1Image = Nothing
            If m_Partner2ImageHasChanged AndAlso pbxPartner2.Image Is Nothing Then .Partner2Image = Nothing
        End With

    End Sub

    Public Overrides Function UpdateOK() As Boolean
        Try
            Using proxy As New Events(Tortenix.CoreV4.Common.ConnectionKey)
                proxy.UpdateEvent(UpdateContext, m_tblEvent)
            End Using
            m_EventImageHasChanged = False
            m_Partner1ImageHasChanged = False
            m_Partner2ImageHasChanged = False
            Modified = False
            Return True
        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

#End Region

#Region "Control events"

    Private m_ScheduleLoaded As Boolean

    ''' <summary>
    ''' Handed to the schedules control, which calls it when a schedule changes.
    ''' </summary>
    Private Sub ModifiedCallBack()
        Modified = True
    End Sub

    Private Sub frmEvent_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.InitialiseFunction()
        Call AddHandlers()
    End Sub

    ''' <summary>
    ''' Added after the first DisplayData, so filling the controls while loading does not set
    ''' Modified.
    ''' </summary>
    Private Sub AddHandlers()
        AddHandler txtEventTitle.TextChanged, AddressOf FormDataChanged
        AddHandler txtEventCode.TextChanged, AddressOf FormDataChanged
        AddHandler cbxEventType.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxEventSection.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxEventLevel.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxEventPeriod.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxLedgerCode.ValueChanged, AddressOf FormDataChanged
        AddHandler optEventStatus.ValueChanged, AddressOf FormDataChanged
        AddHandler chkAllowOnlineEnrolment.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkDisplayOnline.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkGroupBookings.CheckedChanged, AddressOf GroupBookingsChanged
        AddHandler chkAdultAndChildBooking.CheckedChanged, AddressOf AdultAndChildBookingChanged
        AddHandler txtEventShortDsc.HTMLChanged, AddressOf FormDataChanged
        AddHandler txtEventDsc.HTMLChanged, AddressOf FormDataChanged
        AddHandler txtEventAudience.HTMLChanged, AddressOf FormDataChanged
        AddHandler txtEventAims.HTMLChanged, AddressOf FormDataChanged
        AddHandler txtRequirements.HTMLChanged, AddressOf FormDataChanged
        AddHandler txtInstructions.HTMLChanged, AddressOf FormDataChanged
        AddHandler txtPartner1Dsc.TextChanged, AddressOf FormDataChanged
        AddHandler txtPartner2Dsc.TextChanged, AddressOf FormDataChanged
    End Sub

    ''' <summary>
    ''' Each tab shows its own ribbon tabs and hides the others', as on the other record cards.
    ''' The schedules load on the first visit to their tab.
    ''' </summary>
    Private Sub tcEvent_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tcEvent.SelectedTabChanged

        Dim tabKeys() As String = {"Schedule", "ShortDescription", "Description", "Audience", "Aims", "Requirements", "DelegateInstructions"}

        For Each k As String In tabKeys
            If k <> e.Tab.Key Then
                HideRibbonTab(k, "Home")
                If k <> "Schedule" Then HideRibbonTab("Data" & k, "Home")
            End If
        Next

        Select Case e.Tab.Key
            Case "Schedule"
                If Not m_ScheduleLoaded Then
                    TortenixEventSchedule1.Display(m_FunctionKey, m_tblEvent.EventID, chkGroupBookings.Checked, chkAdultAndChildBooking.Checked,
                                                   m_tblParameterEvent.AllocatePlacesToAccess,
                                                   New dModifiedCallBack(AddressOf ModifiedCallBack),
                                                   New dShowPopupMenu(AddressOf ShowPopupMenu))
                    m_ScheduleLoaded = True
                End If
                ShowRibbonTab("Schedule", True)
            Case "ShortDescription", "Description", "Audience", "Aims", "Requirements", "DelegateInstructions"
                ShowRibbonTab(e.Tab.Key, True)
                ShowRibbonTab("Data" & e.Tab.Key, False)
        End Select

    End Sub

    ''' <summary>
    ''' Opens the event category of the row on its own record card.
    ''' </summary>
    Private Sub dgRelationships_DoubleClickRow(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickRowEventArgs) Handles dgRelationships.DoubleClickRow
        If e.Row Is Nothing OrElse e.Row.ListObject Is Nothing Then Exit Sub
        Dim rel As tblEventCategoryRelationship = CType(e.Row.ListObject, tblEventCategoryRelationship)
        Dim frm As New frmEventCategory
        frm.Display(rel.EventCategory)
    End Sub

    Private Sub btnAddImage_Click(sender As Object, e As EventArgs) Handles btnAddImage.Click
        Using dg As New frmGetImage(False)
            ' On cancel the current image is kept.
            If dg.Display(txtEventTitle.Text, pbxImage.Image) <> Windows.Forms.DialogResult.OK Then Exit Sub
            pbxImage.Image = dg.GetImage()
            m_EventImageHasChanged = True
            Modified = True
        End Using
    End Sub

    Private Sub btnDeleteImage_Click(sender As Object, e As EventArgs) Handles btnDeleteImage.Click
        pbxImage.Image = Nothing
        m_EventImageHasChanged = True
        Modified = True
    End Sub

    Private Sub btnPartner1AddImage_Click(sender As Object, e As EventArgs) Handles btnPartner1AddImage.Click
        Using dg As New frmGetImage(False)
            If dg.Display(txtPartner1Dsc.Text, pbxPartner1.Image) <> Windows.Forms.DialogResult.OK Then Exit Sub
            pbxPartner1.Image = dg.GetImage()
            m_Partner1ImageHasChanged = True
            Modified = True
        End Using
    End Sub

    Private Sub btnPartner1DeleteImage_Click(sender As Object, e As EventArgs) Handles btnPartner1DeleteImage.Click
        pbxPartner1.Image = Nothing
        m_Partner1ImageHasChanged = True
        Modified = True
    End Sub

    Private Sub btnPartner2AddImage_Click(sender As Object, e As EventArgs) Handles btnPartner2AddImage.Click
        Using dg As New frmGetImage(False)
            If dg.Display(txtPartner2Dsc.Text, pbxPartner2.Image) <> Windows.Forms.DialogResult.OK Then Exit Sub
            pbxPartner2.Image = dg.GetImage()
            m_Partner2ImageHasChanged = True
            Modified = True
        End Using
    End Sub

    Private Sub btnPartner2DeleteImage_Click(sender As Object, e As EventArgs) Handles btnPartner2DeleteImage.Click
        pbxPartner2.Image = Nothing
        m_Partner2ImageHasChanged = True
        Modified = True
    End Sub

#End Region

End Class
