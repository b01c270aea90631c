' Moves a pupil's tuition, either one detail or a batch of selected details, from a source
' activity plan to another activity plan picked in a grid, at a transfer date set by the chosen
' leave option. Each Display overload fills the shared fields, works out the academic year and the
' leave options, sets a default date and customer type, fills the grid, and only then attaches the
' change handlers and opens the form modally. Changing the leave option runs RefreshLeaveDate,
' which resets the date window and bounds with handlers detached and then re-queries the grid.
' ApplyChanges validates the choice and transfers each included record through the data layer. It
' then raises PupilsTransferred with the tuition records it processed and closes the form.
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject.UpdateContext
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports System.Text
Imports System.ComponentModel

Partial Public Class frmPupilTransfer
    ''' <summary>
    ''' In single mode this is the detail passed to Display. The batch loop in
    ''' StartTransferPupilProcess reassigns it to each detail in turn, and TransferPupil passes this
    ''' field to the data layer. The cancel option in RefreshLeaveDate reads its StartDate.
    ''' </summary>
    Private m_tblPupilTuitionDetail As tblPupilTuitionDetail
    ''' <summary>
    ''' Start of the date window passed to ActivityPlanLookup. RefreshLeaveDate and
    ''' dtpTransferDate_ValueChanged reset it to the academic year, or move it one year later when
    ''' transferring after the last provision.
    ''' </summary>
    Private m_fromDate As Date
    ''' <summary>
    ''' End of the same window, always one day before the anniversary of m_fromDate when it is
    ''' recomputed.
    ''' </summary>
    Private m_toDate As Date
    Private m_tblActivityPlanFrom As tblActivityPlan
    Private m_tblActivityPlanList As List(Of tblActivityPlan)
    Private m_tblPupilTuitionList As List(Of tblPupilTuition)
    Private m_tblDiaryVenueList As List(Of tblDiaryVenue)
    Private m_PupilName As String
    ''' <summary>
    ''' First day of StartAcademicYearMonth in the year in which the provision's academic year
    ''' began.
    ''' </summary>
    Private m_StartOfAcademicYear As Date
    Private m_ProvisionType As Guid
    Private m_tblProvision As tblProvision
    ''' <summary>
    ''' True when no other provision of the source plan starts after this provision and before the
    ''' next academic year. It decides whether the "end of" option stays and whether the lookup
    ''' window moves into the following year.
    ''' </summary>
    Private m_LastProvisionInYear As Boolean
    ''' <summary>
    ''' Holds the caller's list reference, so IDs added here are visible to the caller. It records
    ''' which activity plans already have provisions loaded.
    ''' </summary>
    Private m_ActivityPlanProvisionsInMemory As List(Of Guid)
    ''' <summary>
    ''' Caller-owned list of activity plan IDs whose pupil tuition is already loaded into
    ''' m_tblPupilTuitionList.
    ''' </summary>
    Private m_ActivityPlanPupilsInMemory As List(Of Guid)
    Private m_fromVenueDsc As String
    ''' <summary>
    ''' Bound to BSPupilBatch for the pupil selection tab. In single mode StartTransferPupilProcess
    ''' replaces it with a one-item list.
    ''' </summary>
    Private m_dtoPupilBatchList As List(Of dtoPupilBatch)


    ''' <summary>
    ''' Toolbars manager of the ribbon the form merges into. The Display overloads use it to show or
    ''' hide the PupilTransferBatch_Transfer group.
    ''' </summary>
    Private ContainerToolBarManager As UltraToolbarsManager


    ''' <summary>
    ''' The key set here is also passed in the UpdateContext when TransferPupil updates a pupil's
    ''' school.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PupilTransfer"
    End Sub
    ''' <summary>
    ''' Merges the ribbon tools prefixed "PupilTransferBatch_" into the Home tab. It fills the
    ''' billing type combo, which lookupActivityPlan later uses as the grid's BillingType editor,
    ''' and the venue combo with non-individual contacts.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim root As Infragistics.Win.UltraWinToolbars.RibbonTab = Me.AddRibbonTab("Home", "Home", True)
        ContainerToolBarManager = root.Ribbon.ToolbarsManager
        CoreFunctions.MergeRibbon("PupilTransferBatch_", root, Me.tbMain, 0)
        ComboLookup.LookupBillingType(Me.cbxBillingType)

        'Populate the venue drop-down
        Using con As New Contact(ConnectionKey)
            ComboLookup.LookupContact(Me.cbxVenue, con.ContactNonIndividualLookup(False, "ContactName", ""))
        End Using

    End Sub
    ''' <summary>
    ''' CheckPupilSchool's result is cast to this enum, so member order fixes the values 0, 1 and 2
    ''' that must match what the data layer returns.
    ''' </summary>
    Public Enum PupilSchoolCheck
        NotAtThisSchool
        NotAtAnySchool
        AtThisSchool
    End Enum
    ''' <summary>
    ''' Set by whichever Display overload ran. StartTransferPupilProcess wraps the single detail in
    ''' a one-item batch when this is SingleTransfer.
    ''' </summary>
    Private Enum TransferType
        SingleTransfer
        BatchTransfer
    End Enum
    Private m_TransferType As TransferType
    ''' <summary>
    ''' Batch entry point: the pupils to move come from dtoPupilBatch, and the form opens on the
    ''' transfer tab with the ribbon group for switching back to pupil selection.
    ''' </summary>
    Public Sub Display(ByVal dtoPupilBatch As List(Of dtoPupilBatch), ByVal tblActivityPlanList As List(Of tblActivityPlan), ByVal tblPupilTuitionList As List(Of tblPupilTuition), ByVal tblDiaryVenueList As List(Of tblDiaryVenue), ByVal tblProvision As tblProvision, ByVal tblActivityPlanFrom As tblActivityPlan, ByVal ActivityPlanProvisionsInMemory As List(Of Guid), ByVal ActivityPlanPupilsInMemory As List(Of Guid))
        m_dtoPupilBatchList = dtoPupilBatch

        'Make sure the ribbon bar part of this form is accessible
        Me.ContainerToolBarManager.Ribbon.Tabs("Home").Groups("PupilTransferBatch_Transfer").Visible = True
        m_fromVenueDsc = tblActivityPlanFrom.VenueDsc
        m_ActivityPlanProvisionsInMemory = ActivityPlanProvisionsInMemory
        m_ActivityPlanPupilsInMemory = ActivityPlanPupilsInMemory
        m_tblProvision = tblProvision
        m_TransferType = TransferType.BatchTransfer
        m_tblActivityPlanList = tblActivityPlanList
        m_tblActivityPlanFrom = tblActivityPlanFrom
        m_tblPupilTuitionList = tblPupilTuitionList
        m_tblDiaryVenueList = tblDiaryVenueList
        m_ProvisionType = tblActivityPlanFrom.ProvisionType
        ' Example: with StartAcademicYearMonth 9 and a provision starting in month 3 of year Y, 3
        ' < 9, so the academic year began on day 1 of month 9 of year Y-1. A provision starting in
        ' month 10 gives month 9 of year Y.
        If tblProvision.StartDate.Month < ParameterEducation.tblParameterEducation(ConnectionKey).StartAcademicYearMonth Then
            m_StartOfAcademicYear = New Date(tblProvision.StartDate.Year - 1, ParameterEducation.tblParameterEducation(ConnectionKey).StartAcademicYearMonth, 1)
        Else
            m_StartOfAcademicYear = New Date(tblProvision.StartDate.Year, ParameterEducation.tblParameterEducation(ConnectionKey).StartAcademicYearMonth, 1)
        End If
        m_fromDate = tblProvision.StartDate
        m_toDate = tblProvision.EndDate
        Me.tcMain.Tabs(1).Selected = True
        ' Items 0 and 3 are relabelled before any RemoveAt, because removals shift the later
        ' indices.
        Me.optLeaveDate.Items(0).DisplayText = "Transfer at start of " & m_tblProvision.ProvisionDsc
        Me.optLeaveDate.Items(3).DisplayText = "Transfer at end of " & m_tblProvision.ProvisionDsc
        ' Assume this is the last provision in the year until a later provision inside the same
        ' academic year proves otherwise.
        m_LastProvisionInYear = True
        For Each Provision As tblProvision In m_tblProvision.tblActivityPlan.tblProvisions
            If Provision.StartDate > m_tblProvision.StartDate AndAlso Provision.StartDate < m_StartOfAcademicYear.AddYears(1) Then
                m_LastProvisionInYear = False
            End If
        Next
        ' The "end of" option (index 3) is offered only when no later provision exists this
        ' academic year.
        If m_LastProvisionInYear = False Then
            Me.optLeaveDate.Items.RemoveAt(3)
        End If
        ' Index 3 is gone or still last here, so index 2 is still the third original item. In
        ' batch mode that item is always removed; the single overload keeps it only for details
        ' created by a previous transfer.
        Me.optLeaveDate.Items.RemoveAt(2)
        ' Setting the value before Addhandlers runs means optLeaveDate_ValueChanged does not fire;
        ' SetUpLeaveDates is called explicitly later.
        Me.optLeaveDate.Value = "S"

        Me.BSPupilBatch.DataSource = m_dtoPupilBatchList

        ' Wording
        Me.lblTitle.Text = "Transfer Selected Pupils..."
        Me.gbxTransfer.Text = String.Format("From {0} at {1}",
                                            tblActivityPlanFrom.ActivityPlanDsc, tblActivityPlanFrom.VenueDsc)

        ' Clamps today into the provision range: today if inside it, the start date if before,
        ' otherwise the end date.
        If Now.Date >= tblProvision.StartDate And Now.Date <= tblProvision.EndDate Then
            'Current date lies between start and end date
            Me.dtpTransferDate.Value = Now.Date
        ElseIf Now.Date < tblProvision.StartDate Then
            'Current date is earlier than the start day (but cannot be earlier than the start of the course)

            Me.dtpTransferDate.Value = tblProvision.StartDate
        Else
            'Dates are down to the day (time is midnight)
            Me.dtpTransferDate.Value = tblProvision.EndDate
        End If
        ' When bit value 8 is set in the venue's contact category, the customer option becomes "S"
        ' and SetUpCustomerList loads schools; otherwise it becomes "C" and centres are loaded.
        If (tblActivityPlanFrom.VenueContactCategory And 8) = 8 Then
            Me.optCustomer.Value = "S"
        Else
            Me.optCustomer.Value = "C"
        End If
        ' Order matters: the customer list must exist before its value is set, and SetUpLeaveDates
        ' resets the dates and re-queries the grid. Handlers are attached last so none of these
        ' programmatic changes fire them. ShowDialog then blocks until the form closes.
        SetUpCustomerList()
        Me.cbxCustomer.Value = tblActivityPlanFrom.VenueContactID
        lookupActivityPlan()
        SetUpLeaveDates()
        Addhandlers()
        Me.ShowDialog()
    End Sub
    ''' <summary>
    ''' Single-pupil entry point: PupilName is used in the title, and the transfer group in the
    ''' ribbon is hidden.
    ''' </summary>
    Public Sub Display(ByVal tblPupilTuitionDetail As tblPupilTuitionDetail, ByVal tblActivityPlanList As List(Of tblActivityPlan), ByVal tblPupilTuitionList As List(Of tblPupilTuition), ByVal tblDiaryVenueList As List(Of tblDiaryVenue), ByVal tblProvision As tblProvision, ByVal tblActivityPlanFrom As tblActivityPlan, ByVal PupilName As String, ByVal ActivityPlanProvisionsInMemory As List(Of Guid), ByVal ActivityPlanPupilsInMemory As List(Of Guid))

        m_ActivityPlanProvisionsInMemory = ActivityPlanProvisionsInMemory
        m_ActivityPlanPupilsInMemory = ActivityPlanPupilsInMemory
        m_tblProvision = tblProvision
        m_TransferType = TransferType.SingleTransfer
        m_tblPupilTuitionDetail = tblPupilTuitionDetail
        m_PupilName = PupilName
        m_tblActivityPlanFrom = tblActivityPlanFrom
        m_tblActivityPlanList = tblActivityPlanList
        m_tblPupilTuitionList = tblPupilTuitionList
        m_tblDiaryVenueList = tblDiaryVenueList
        m_fromVenueDsc = tblActivityPlanFrom.VenueDsc
        m_ProvisionType = tblActivityPlanFrom.ProvisionType
        If tblProvision.StartDate.Month < ParameterEducation.tblParameterEducation(ConnectionKey).StartAcademicYearMonth Then
            m_StartOfAcademicYear = New Date(tblProvision.StartDate.Year - 1, ParameterEducation.tblParameterEducation(ConnectionKey).StartAcademicYearMonth, 1)
        Else
            m_StartOfAcademicYear = New Date(tblProvision.StartDate.Year, ParameterEducation.tblParameterEducation(ConnectionKey).StartAcademicYearMonth, 1)
        End If
        m_fromDate = tblProvision.StartDate
        m_toDate = tblProvision.EndDate
        Me.ContainerToolBarManager.Ribbon.Tabs("Home").Groups("PupilTransferBatch_Transfer").Visible = False

        Me.optLeaveDate.Items(0).DisplayText = "Transfer at start of " & m_tblProvision.ProvisionDsc
        Me.optLeaveDate.Items(3).DisplayText = "Transfer at end of " & m_tblProvision.ProvisionDsc

        m_LastProvisionInYear = True

        For Each Provision As tblProvision In m_tblProvision.tblActivityPlan.tblProvisions
            If Provision.StartDate > m_tblProvision.StartDate AndAlso Provision.StartDate < m_StartOfAcademicYear.AddYears(1) Then
                m_LastProvisionInYear = False
            End If
        Next
        If m_LastProvisionInYear = False Then
            Me.optLeaveDate.Items.RemoveAt(3)
        End If


        ' If the detail came from an earlier transfer and starts after the provision start, the
        ' form defaults to "C" and keeps that option. Otherwise it defaults to "S" and removes
        ' item 2.
        If tblPupilTuitionDetail.TransferredFrom.HasValue AndAlso tblPupilTuitionDetail.StartDate > m_fromDate Then
            Me.optLeaveDate.Value = "C"
        Else
            Me.optLeaveDate.Value = "S"
            Me.optLeaveDate.Items.RemoveAt(2)
        End If
        Me.lblTitle.Text = String.Format("Transfer {0}", PupilName)

        Me.tcMain.Tabs(1).Selected = True
        Me.gbxTransfer.Text = String.Format("From {0} at {1}",
                                            tblActivityPlanFrom.ActivityPlanDsc, tblActivityPlanFrom.VenueDsc)

        If Now.Date >= tblProvision.StartDate And Now.Date <= tblProvision.EndDate Then
            ' Current date lies between start and end date
            Me.dtpTransferDate.Value = Now.Date
        ElseIf Now.Date < tblProvision.StartDate Then
            ' Current date is earlier than the start day (but cannot be earlier than the start of the course)

            Me.dtpTransferDate.Value = tblProvision.StartDate
        Else
            ' Dates are down to the day (time is midnight)
            Me.dtpTransferDate.Value = tblProvision.EndDate
        End If
        If (tblActivityPlanFrom.VenueContactCategory And 8) = 8 Then
            Me.optCustomer.Value = "S"
        Else
            Me.optCustomer.Value = "C"
        End If
        SetUpCustomerList()
        Me.cbxCustomer.Value = tblActivityPlanFrom.VenueContactID
        lookupActivityPlan()
        SetUpLeaveDates()
        Addhandlers()
        Me.ShowDialog()

    End Sub
    ''' <summary>
    ''' Flattens every tuition record's details into one list.
    ''' </summary>
    Private Function GetPupilTuitionDetailsList() As List(Of tblPupilTuitionDetail)
        Return m_tblPupilTuitionList.SelectMany(Function(O) O.tblPupilTuitionDetails).ToList
    End Function
    ''' <summary>
    ''' Flattens the provisions of every detail returned by GetPupilTuitionDetailsList.
    ''' </summary>
    Private Function GetPupilProvisionList() As List(Of tblPupilProvision)
        Return GetPupilTuitionDetailsList().SelectMany(Function(O) O.tblPupilProvisions).ToList
    End Function
    ''' <summary>
    ''' Flattens the billing periods of every tuition record.
    ''' </summary>
    Private Function GetPupilBillingPeriodList() As List(Of tblPupilBillingPeriod)
        Return m_tblPupilTuitionList.SelectMany(Function(O) O.tblPupilBillingPeriods).ToList
    End Function
    ''' <summary>
    ''' Must stay paired with Removehandlers. RefreshLeaveDate detaches these handlers while it sets
    ''' values, so dtpTransferDate_ValueChanged does not rerun and overwrite its date window.
    ''' </summary>
    Private Sub Addhandlers()
        AddHandler cbxCustomer.ValueChanged, AddressOf cbxCustomer_ValueChanged
        AddHandler optCustomer.ValueChanged, AddressOf optCustomer_ValueChanged
        AddHandler optLeaveDate.ValueChanged, AddressOf optLeaveDate_ValueChanged
        AddHandler dtpTransferDate.ValueChanged, AddressOf dtpTransferDate_ValueChanged
    End Sub
    Private Sub Removehandlers()
        RemoveHandler cbxCustomer.ValueChanged, AddressOf cbxCustomer_ValueChanged
        RemoveHandler optCustomer.ValueChanged, AddressOf optCustomer_ValueChanged
        RemoveHandler optLeaveDate.ValueChanged, AddressOf optLeaveDate_ValueChanged
        RemoveHandler dtpTransferDate.ValueChanged, AddressOf dtpTransferDate_ValueChanged
    End Sub
    Private Sub optCustomer_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        SetUpCustomerList()
    End Sub
    ''' <summary>
    ''' Switches the customer combo between schools ("S") and centres (any other value) and
    ''' re-queries the grid for the current customer. The combo is moved to a different vertical
    ''' position for each list.
    ''' </summary>
    Private Sub SetUpCustomerList()
        ' Customer combobox population
        If Me.optCustomer.Value = "S" Then
            ComboLookup.LookupSchool(Me.cbxCustomer)
            lookupActivityPlan()
            Me.cbxCustomer.Top = 57
        Else
            ComboLookup.LookupCentre(Me.cbxCustomer)
            lookupActivityPlan()
            Me.cbxCustomer.Top = 81
        End If
    End Sub
    ''' <summary>
    ''' Only reacts once the entered value matches a list item, so partial typing does not trigger a
    ''' database query.
    ''' </summary>
    Private Sub cbxCustomer_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Lookup activity plan
        If Me.cbxCustomer.IsItemInList Then lookupActivityPlan()
    End Sub
    ''' <summary>
    ''' Rebuilds the destination grid for the selected customer, provision type and the m_fromDate
    ''' to m_toDate window. It keeps the previously active plan selected if that plan is still in
    ''' the new results.
    ''' </summary>
    Private Sub lookupActivityPlan()
        Dim ActivityPlanID As Guid = Guid.Empty
        If Me.gridActivityPlan.ActiveRow IsNot Nothing Then ActivityPlanID = Me.gridActivityPlan.ActiveRow.Cells("ID").Value
        Dim tblActivityPlanList As New List(Of dtoActivityPlanLookup)

        ' Used in the range label when no provision type is set; otherwise the type's own
        ' description replaces it.
        Dim ProvisionTypeDsc As String = "Academic Terms"

        If m_ProvisionType <> Guid.Empty Then
            Using con As New ProvisionType(ConnectionKey)
                ProvisionTypeDsc = con.GetProvisionTypeDsc(m_ProvisionType)
            End Using
        End If
        Using con As New Schedule(ConnectionKey)
            tblActivityPlanList = con.ActivityPlanLookup(CType(Me.cbxCustomer.Value, Guid), Guid.Empty, m_ProvisionType, m_fromDate, m_toDate)

        End Using

        ' Populate the grid with the term activities
        Me.gridActivityPlan.DataSource = tblActivityPlanList

        ' Column setup has to run after the new DataSource is assigned, because rebinding rebuilds
        ' the band's columns.
        With gridActivityPlan.DisplayLayout.Bands(0)
            .Columns("BillingType").EditorComponent = Me.cbxBillingType
            .Columns("VenueID").Hidden = True
            .Columns("VenueRoom").Hidden = True
            .Columns("CurrentTime").Format = "HH:mm"
            .Columns("CourseModuleID").Hidden = True
        End With
        gridActivityPlan.DataBind()
        Call formatGrid()
        ' Example: a window starting in year Y shows "Displaying Activities for <type> Y/Y+1".
        ' After the window shifts to the next academic year it shows Y+1/Y+2.
        Me.lblActivityPlanRange.Text = String.Format("Displaying Activities for {0} {1}/{2}", ProvisionTypeDsc, Me.m_fromDate.Year, Me.m_fromDate.Year + 1)

        ' Now find the active row and highlight it.
        If ActivityPlanID <> Guid.Empty Then
            For Each grow As UltraGridRow In Me.gridActivityPlan.Rows
                If grow.Cells("ID").Value = ActivityPlanID Then
                    Me.gridActivityPlan.ActiveRow = grow
                    Exit For
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Hides key and grouping columns, sets readable captions, and enables row filtering and
    ''' single-column header sorting.
    ''' </summary>
    Private Sub formatGrid()

        With gridActivityPlan.DisplayLayout.Bands(0)
            .Columns("ID").Hidden = True
            .Columns("Activity").Hidden = True
            .Columns("ActivityGroup").Hidden = True
            .Columns("ActivityGroupDsc").Hidden = True
            .Columns("ChargeBasis").Hidden = True
            .Columns("ActivityPlanDsc").Header.Caption = "Activity Plan"
            .Columns("BillingType").Header.Caption = "Billing Type"
            .Columns("StartDate").Header.Caption = "Start"
            .Columns("EndDate").Header.Caption = "End"
            .Columns("ActivityDsc").Header.Caption = "Activity"
            .Columns("CurrentTeacher").Header.Caption = "Teacher"
            .Columns("CurrentDay").Header.Caption = "Day"
            .Columns("CurrentTime").Header.Caption = "Time"
            .Columns("VenueDsc").Header.Caption = "Venue"
            .Columns("VenueRoomDsc").Header.Caption = "Venue Room"
        End With

        Me.gridActivityPlan.DisplayLayout.Override.AllowRowFiltering = DefaultableBoolean.True
        Me.gridActivityPlan.DisplayLayout.Override.HeaderClickAction = HeaderClickAction.SortSingle
    End Sub
    ''' <summary>
    ''' Validation applies only to real transfers. Choosing "C" (cancel last transfer) skips every
    ''' check because no destination plan is used.
    ''' </summary>
    Private Function IsTransferOK() As Boolean
        If Me.optLeaveDate.Value <> "C" Then
            If Me.gridActivityPlan.ActiveRow Is Nothing Then
                CoreFunctions.ShowErrorMessage("You must select a new activity plan for the pupil transfer", "Pupil Transfer")
                Return False
            ElseIf Me.gridActivityPlan.ActiveRow.Cells("ID").Value = m_tblActivityPlanFrom.ActivityPlan Then
                CoreFunctions.ShowErrorMessage("The source and destination activity plans must not be the same", "Pupil Transfer")
                Return False
            ElseIf Me.gridActivityPlan.ActiveRow.Cells("EndDate").Value IsNot Nothing AndAlso
            Me.gridActivityPlan.ActiveRow.Cells("EndDate").Value IsNot DBNull.Value AndAlso
            Me.gridActivityPlan.ActiveRow.Cells("EndDate").Value <= Me.dtpTransferDate.Value Then
                CoreFunctions.ShowErrorMessage("The target activity plan ends before the transfer date", "Pupil Transfer")
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Runs validation first; any failure shows its message and leaves the form open with nothing
    ''' changed.
    ''' </summary>
    Private Sub StartTransferPupilProcess()
        If Not IsTransferOK() Then Exit Sub
        If m_TransferType = TransferType.SingleTransfer Then
            m_dtoPupilBatchList = New List(Of dtoPupilBatch)
            m_dtoPupilBatchList.Add(New dtoPupilBatch With {.RecordId = m_tblPupilTuitionDetail.PupilTuitionDetail, .IncludeInBatch = True})
        End If

        Dim ErrorList As New List(Of String)
        Dim tblPupilTuitionList As New List(Of tblPupilTuition)
        ' Only records with IncludeInBatch set are processed; unticked batch rows are skipped.
        For Each dtoPupilBatchitem As dtoPupilBatch In m_dtoPupilBatchList
            If dtoPupilBatchitem.IncludeInBatch Then
                ' Single throws unless exactly one loaded detail has this RecordId. The matched
                ' detail is stored in the field that TransferPupil passes to the data layer.
                m_tblPupilTuitionDetail = (From O In m_tblPupilTuitionList
                                           Select O.tblPupilTuitionDetails).SelectMany(Function(O) O).Where(Function(O) O.PupilTuitionDetail = dtoPupilBatchitem.RecordId).Single
                Dim tblPupilTuition As tblPupilTuition = m_tblPupilTuitionDetail.tblPupilTuition
                ' The tuition record is reported only when TransferPupil returns True; duplicate
                ' rejections add to ErrorList instead.
                If TransferPupil(m_tblPupilTuitionDetail, ErrorList) Then tblPupilTuitionList.Add(tblPupilTuition)
            End If
        Next

        ' All errors from the batch are gathered into one message, one per line, instead of
        ' stopping at the first.
        If ErrorList.Count > 0 Then
            Dim errString As New StringBuilder
            For Each lstr As String In ErrorList
                errString.AppendLine(lstr)
            Next
            CoreFunctions.ShowMessage(errString.ToString, "Pupil Transfer")
        End If
        ' Raised even when no pupil was transferred, in which case the list is empty. Modified is
        ' cleared before Close.
        RaiseEvent PupilsTransferred(tblPupilTuitionList)
        Modified = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' Transfers one pupil and returns False only when the duplicate check rejects it, after adding
    ''' a message to ErrorList.
    ''' </summary>
    Private Function TransferPupil(ByVal tblPupilTuitionDetailOriginal As tblPupilTuitionDetail, ByVal ErrorList As List(Of String)) As Boolean
        Dim tblPupilTuitionOriginal As tblPupilTuition = tblPupilTuitionDetailOriginal.tblPupilTuition ' Hold the original terms value for refreshing at the end.
        Dim PupilID As Guid = tblPupilTuitionDetailOriginal.tblPupilTuition.PupilID
        Dim TuitionBilling As PupilTuition.TuitionBilling = Nothing
        ' The destination is read from the grid's active row, which IsTransferOK requires when the
        ' option is not "C".
        Dim dtoActivityPlanLookupTo As dtoActivityPlanLookup = CType(Me.gridActivityPlan.ActiveRow.ListObject, dtoActivityPlanLookup)
        ' The duplicate check runs only for real transfers and only when the education parameters
        ' disallow duplicate pupil tuition.
        If optLeaveDate.Value <> "C" AndAlso ParameterEducation.tblParameterEducation(ConnectionKey).AllowDuplicatePupilTuition = False Then
            If IsPupilAlreadyInTargetActivityPlan(tblPupilTuitionOriginal, dtoActivityPlanLookupTo, ErrorList) Then
                Return False
            End If

        End If


        ' Ask the user if they want to update Pupil School.
        Dim TransferDate As Date = CType(Me.dtpTransferDate.Value, Date)
        Dim updateschool As Boolean
        ' The pupil's school record is considered only when transferring to a school customer, and
        ' the user is asked before any change.
        If optLeaveDate.Value <> "C" AndAlso optCustomer.Value = "S" Then
            ' The user has a requirement to set a pupil to a school if they are
            ' not already at that School.
            Using con As New Pupil(ConnectionKey)
                ' Example: an AtThisSchool result leaves updateschool False with no prompt, while
                ' NotAtAnySchool asks whether to record the pupil at the chosen school.
                Select Case CType(con.CheckPupilSchool(tblPupilTuitionOriginal.PupilID, CType(Me.cbxCustomer.Value, Guid), TransferDate), PupilSchoolCheck)
                    Case PupilSchoolCheck.AtThisSchool
                        updateschool = False
                    Case PupilSchoolCheck.NotAtAnySchool
                        updateschool = CoreFunctions.Question(String.Format("This pupil is not currently recorded as attending a school. Do you want to record the pupil as attending {0}", Me.cbxCustomer.Text), "Transfer Pupil")
                    Case PupilSchoolCheck.NotAtThisSchool
                        updateschool = CoreFunctions.Question(String.Format("This pupil is currently recorded as attending a different school. Do you want to change this to {0}", Me.cbxCustomer.Text), "Transfer Pupil")
                End Select

                If updateschool Then
                    ' The update is stamped with the current user and this form's function key
                    ' from SetFunctionKey.
                    Dim aUpdateContext As New Tortenix.DataObject.UpdateContext(CurrenttblUser.UserID, Me.m_FunctionKey)
                    con.UpdatePupilSchool(aUpdateContext, tblPupilTuitionOriginal.PupilID, CType(Me.cbxCustomer.Value, Guid), TransferDate)
                End If
            End Using
        End If

        Using con As New PupilTuition(ConnectionKey)
            ' The data layer receives the in-memory plan and venue lists, the destination plan ID
            ' and the chosen transfer date.
            con.TransferPupil(ConnectionKey, Me.m_tblActivityPlanList, Me.m_tblDiaryVenueList, Me.m_tblPupilTuitionDetail, Me.m_tblActivityPlanFrom, dtoActivityPlanLookupTo.ID, CDate(Me.dtpTransferDate.Value), TuitionBilling, False, "")
        End Using
        Return True

    End Function
    ''' <summary>
    ''' Returns True, and adds a message, when the pupil already has tuition in the destination plan
    ''' that is still running on the transfer date.
    ''' </summary>
    Private Function IsPupilAlreadyInTargetActivityPlan(ByVal tblPupilTuition As tblPupilTuition, ByVal dtoActivityPlanLookupTo As dtoActivityPlanLookup, ByVal ErrorList As List(Of String)) As Boolean
        Dim PupilAlreadyInActivityPlan As Boolean = False
        ' Searches in memory first: the details of every loaded tuition record that belong to the
        ' destination plan.
        Dim tblPupilTuitionDetaiList As List(Of tblPupilTuitionDetail) = m_tblPupilTuitionList.SelectMany(Function(O) O.tblPupilTuitionDetails.Where(Function(A) A.ActivityPlan = dtoActivityPlanLookupTo.ID)).ToList
        For Each tblPupilTuitionDetail As tblPupilTuitionDetail In tblPupilTuitionDetaiList
            ' Find the pupil within the tuition details.
            If tblPupilTuitionDetail.tblPupilTuition.PupilID = tblPupilTuition.PupilID Then
                ' A missing EndDate counts as open-ended. An EndDate on or after the transfer date
                ' also counts as still enrolled.
                If tblPupilTuitionDetail.EndDate Is Nothing OrElse tblPupilTuitionDetail.EndDate >= Me.dtpTransferDate.Value Then
                    PupilAlreadyInActivityPlan = True
                End If
            End If
        Next
        ' Find the pupil in the activity plan
        Using Scheduler As New PupilTuition(ConnectionKey)
            ' The database check runs only when the in-memory search found nothing, so loaded data
            ' can short-circuit it.
            If PupilAlreadyInActivityPlan = False Then PupilAlreadyInActivityPlan = Scheduler.IsPupilInActivityPlan(tblPupilTuition.PupilID, dtoActivityPlanLookupTo.ID, Me.dtpTransferDate.Value)
        End Using
        If PupilAlreadyInActivityPlan Then
            ErrorList.Add(String.Format("Pupil: {0} {1} is already in the lesson: {2} at {3}, so has not been transferred.", tblPupilTuition.FirstName, tblPupilTuition.LastName, dtoActivityPlanLookupTo.ActivityPlanDsc, Me.cbxCustomer.Text))
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Entry point for applying the form; all work is in StartTransferPupilProcess.
    ''' </summary>
    Public Overrides Sub ApplyChanges()
        StartTransferPupilProcess()

    End Sub
    ''' <summary>
    ''' Activating a grid row marks the form modified. For real transfers it also selects the first
    ''' customer row if none is selected, then rewrites the caption to show both source and
    ''' destination.
    ''' </summary>
    Private Sub gridActivityPlan_AfterRowActivate(ByVal sender As Object, ByVal e As EventArgs) Handles gridActivityPlan.AfterRowActivate
        Modified = True

        If Me.optLeaveDate.Value <> "C" Then
            If Me.gridActivityPlan.ActiveRow IsNot Nothing Then
                If Me.cbxCustomer.SelectedRow Is Nothing AndAlso Me.cbxCustomer.Rows.Count > 0 Then Me.cbxCustomer.Rows(0).Selected = True

                ' Form wording
                Me.gbxTransfer.Text = String.Format("From {0} at {1} To {2} at {3}",
                                                    m_tblActivityPlanFrom.ActivityPlanDsc, m_fromVenueDsc,
                                                    Me.gridActivityPlan.ActiveRow.Cells("ActivityPlanDsc").Value, Me.cbxCustomer.Text)

            End If
        End If
    End Sub
    ''' <summary>
    ''' Resets the title to the stored pupil name; in batch mode m_PupilName is never set by
    ''' Display.
    ''' </summary>
    Private Sub optTransfer_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.lblTitle.Text = String.Format("Transfer {0}", m_PupilName)
    End Sub
    Private Sub optLeaveDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetUpLeaveDates()
    End Sub
    ''' <summary>
    ''' Shows or hides the destination controls and sets whether the date can be edited for each
    ''' leave option, then recalculates dates through RefreshLeaveDate. Only "D" makes the date
    ''' editable.
    ''' </summary>
    Private Sub SetUpLeaveDates()
        Select Case Me.optLeaveDate.Value

            ' Cancelling needs no destination, so the customer selector, plan grid and range label
            ' are hidden.
            Case "C" ' Cancel Last Transfer
                Me.dtpTransferDate.ReadOnly = True
                Me.optCustomer.Visible = False
                Me.cbxCustomer.Visible = False
                Me.lblActivityPlanRange.Visible = False
                Me.gridActivityPlan.Visible = False
                Me.lblTo.Visible = False

                gbxTransfer.Text = String.Format("Cancel Transfer to {0} at {1}",
                                    m_tblActivityPlanFrom.ActivityPlanDsc, m_fromVenueDsc)
            Case "E", "S" ' End or start of term
                Me.dtpTransferDate.ReadOnly = True
                Me.optCustomer.Visible = True
                Me.cbxCustomer.Visible = True
                Me.lblActivityPlanRange.Visible = True
                Me.gridActivityPlan.Visible = True
                Me.lblTo.Visible = True
                gbxTransfer.Text = String.Format("From {0} at {1}",
                                    m_tblActivityPlanFrom.ActivityPlanDsc, m_fromVenueDsc)

            Case "D" ' Date
                Me.dtpTransferDate.ReadOnly = False
                Me.optCustomer.Visible = True
                Me.cbxCustomer.Visible = True
                Me.lblActivityPlanRange.Visible = True
                Me.gridActivityPlan.Visible = True
                Me.lblTo.Visible = True
                gbxTransfer.Text = String.Format("From {0} at {1}",
                                    m_tblActivityPlanFrom.ActivityPlanDsc, m_fromVenueDsc)
        End Select
        RefreshLeaveDate()
    End Sub
    ''' <summary>
    ''' Example: when the provision ends on day E, this is the last provision in the year, and the
    ''' user picks a date on or after E, the window moves to the next academic year. Otherwise it
    ''' covers the current academic year.
    ''' </summary>
    Private Sub dtpTransferDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.dtpTransferDate.Value >= m_tblProvision.EndDate And m_LastProvisionInYear = True Then

            ' In this case, the last delivery day has passed to it is transferred to the start of the following academic year
            m_fromDate = m_StartOfAcademicYear.AddYears(1)
            m_toDate = m_fromDate.AddYears(1).AddDays(-1)
        Else
            m_fromDate = m_StartOfAcademicYear
            m_toDate = m_StartOfAcademicYear.AddYears(1).AddDays(-1)

        End If


        lookupActivityPlan()

    End Sub
    ''' <summary>
    ''' Recomputes the lookup window, the transfer date and its allowed range for the current leave
    ''' option, with handlers detached so setting the date does not run
    ''' dtpTransferDate_ValueChanged.
    ''' </summary>
    Private Sub RefreshLeaveDate()
        Removehandlers()

        m_fromDate = m_StartOfAcademicYear
        m_toDate = m_StartOfAcademicYear.AddYears(1).AddDays(-1)
        Select Case Me.optLeaveDate.Value
            Case "C" ' Cancel Last Transfer
                ' The bounds are widened first so the new value cannot fall outside the previous
                ' Min/Max range, then narrowed around it. The same pattern repeats in every case.
                Me.dtpTransferDate.MinDate = CDate("01-Jan-1900")
                Me.dtpTransferDate.MaxDate = CDate("31-Dec-2099")
                Me.dtpTransferDate.Value = m_tblPupilTuitionDetail.StartDate
                Me.dtpTransferDate.MinDate = m_tblPupilTuitionDetail.StartDate
                ' Cancelling is pinned to the transferred detail's own start date, with the range
                ' ending one day later.
                Me.dtpTransferDate.MaxDate = m_tblPupilTuitionDetail.StartDate.AddDays(1)

            Case "S" ' Start
                Me.dtpTransferDate.MinDate = CDate("01-Jan-1900")
                Me.dtpTransferDate.MaxDate = CDate("31-Dec-2099")
                Me.dtpTransferDate.Value = m_tblProvision.StartDate
                Me.dtpTransferDate.MinDate = m_tblProvision.StartDate
                ' The range runs one day past the provision end so it matches the date the "E"
                ' option sets.
                Me.dtpTransferDate.MaxDate = m_tblProvision.EndDate.AddDays(1)

            Case "E" ' End
                ' Transferring at the end of the last provision in the year moves the lookup to
                ' the next academic year. Other "E" transfers keep the current year.
                If m_LastProvisionInYear = True Then
                    m_fromDate = m_StartOfAcademicYear.AddYears(1)
                    m_toDate = m_fromDate.AddYears(1).AddDays(-1)
                End If
                Me.dtpTransferDate.MinDate = CDate("01-Jan-1900")
                Me.dtpTransferDate.MaxDate = CDate("31-Dec-2099")
                ' The transfer takes effect on the day after the provision's end date.
                Me.dtpTransferDate.Value = m_tblProvision.EndDate.AddDays(1)
                Me.dtpTransferDate.MinDate = m_tblProvision.StartDate
                Me.dtpTransferDate.MaxDate = m_tblProvision.EndDate.AddDays(1)
            ' Example: today before the provision start gives the start date, and today after it
            ' gives the end date. Unlike "S" and "E", the maximum here is the end date itself.
            Case Else
                Me.dtpTransferDate.MinDate = CDate("01-Jan-1900")
                Me.dtpTransferDate.MaxDate = CDate("31-Dec-2099")
                ' Current date is earlier than the start day (but cannot be earlier than the start of the course)
                ' Dates are down to the day (time is midnight)
                If Now.Date < m_tblProvision.StartDate Then
                    Me.dtpTransferDate.Value = m_tblProvision.StartDate
                ElseIf Now.Date > m_tblProvision.EndDate Then
                    Me.dtpTransferDate.Value = m_tblProvision.EndDate
                Else
                    ' Current date is between the start and end date
                    Me.dtpTransferDate.Value = Now.Date
                End If
                Me.dtpTransferDate.MinDate = m_tblProvision.StartDate
                Me.dtpTransferDate.MaxDate = m_tblProvision.EndDate
        End Select

        ' The grid is re-queried with the new window before handlers are reattached.
        lookupActivityPlan()

        Addhandlers()
    End Sub
    ''' <summary>
    ''' Makes sure the destination plan, its provisions for the academic year, and its pupil tuition
    ''' are in the shared in-memory lists. Each part is loaded at most once per plan ID, tracked in
    ''' the caller-owned ID lists.
    ''' </summary>
    Private Sub EnsureDestinationActivityPlanTuitionLoaded(ByVal ActivityPlan As Guid)
        ' Check to see if it is already in the list of activity plans in memory
        Dim tblActivityPlan As tblActivityPlan = Nothing
        tblActivityPlan = (From O As tblActivityPlan In m_tblActivityPlanList Where O.ActivityPlan = ActivityPlan Select tblActivityPlanTemp = O).FirstOrDefault
        If tblActivityPlan Is Nothing Then
            ' It may not be in memory , if not, need to load the activity plan.
            Using ScheduleControl As New Schedule(ConnectionKey)
                tblActivityPlan = ScheduleControl.GetActivityPlan(ActivityPlan)
            End Using
            ' A plan loaded here is added to the shared list with HideActivityPlan set, which
            ' marks it apart from the plans the caller had already loaded.
            m_tblActivityPlanList.Add(tblActivityPlan)
            tblActivityPlan.HideActivityPlan = True
        End If
        ' Check to see if the activityplan provisions are loaded, if not need to load them.
        If Not m_ActivityPlanProvisionsInMemory.Contains(ActivityPlan) Then
            Using con As New Schedule(ConnectionKey)
                con.GetScheduleProvisionsByActivityPlan(tblActivityPlan, m_StartOfAcademicYear, m_StartOfAcademicYear.AddYears(1).AddDays(-1), True)
            End Using
            ' Now need to add the activityplan guid to the array so it is not loaded again.
            m_ActivityPlanProvisionsInMemory.Add(ActivityPlan)
        End If

        Try
            ' Also need to check if the Pupil tuition for the destination activity plan has been loaded, if not need to load it.
            If Not m_ActivityPlanPupilsInMemory.Contains(ActivityPlan) Then
                ' Need to load the students, otherwise the duplicated pupil check may not work as intended.
                Using con As New PupilTuition(ConnectionKey)
                    ' Tuition for the destination plan is added into m_tblPupilTuitionList, which
                    ' the in-memory duplicate search in IsPupilAlreadyInTargetActivityPlan reads.
                    con.GetPupilTuitionByActivityPlan(tblActivityPlan.ActivityPlan, m_tblPupilTuitionList, m_StartOfAcademicYear, m_StartOfAcademicYear.AddYears(1).AddDays(-1))
                End Using
                ' Add Activityplan guid to array.
                m_ActivityPlanPupilsInMemory.Add(ActivityPlan)
            End If
            ' Also need to load the provision for all of the values in the grid
            If Not m_ActivityPlanProvisionsInMemory.Contains(ActivityPlan) Then
                Using con As New Schedule(ConnectionKey)
                    con.GetScheduleProvisionsByActivityPlan(tblActivityPlan, m_StartOfAcademicYear, m_StartOfAcademicYear.AddYears(1).AddDays(-1), True)
                End Using

                ' Now need to add the activityplan guid to the array so it is not loaded again.
                m_ActivityPlanProvisionsInMemory.Add(ActivityPlan)
            End If


        Catch ex As Exception
            ' Load failures inside the Try are reported to the user and not rethrown, so the
            ' caller goes on with whatever was loaded.
            CoreFunctions.ShowErrorMessage(ex.Message, "Ensure Destination Activity Plan Tuition Loaded")
        End Try


    End Sub
    ''' <summary>
    ''' Handles the batch ribbon tools and returns True when this form handled the key, or False so
    ''' other handlers can process it.
    ''' </summary>
    Public Overrides Function ToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "PupilTransferBatch_SelectPupils"
                Me.tcMain.Tabs(0).Selected = True
                Me.SetToolVisibility("PupilTransferBatch_SelectPupils", False)
                Me.SetToolVisibility("PupilTransferBatch_TransferPupils", True)
                Return True
            Case "PupilTransferBatch_TransferPupils"
                ' Commits pending grid edits so the IncludeInBatch ticks reach m_dtoPupilBatchList
                ' before they are read.
                Me.dgPupils.UpdateData()
                Dim IsOneSelected As Boolean = False
                For Each dtoPupilBatchRecord As dtoPupilBatch In m_dtoPupilBatchList
                    If dtoPupilBatchRecord.IncludeInBatch = True Then
                        IsOneSelected = True
                        Exit For
                    End If
                Next
                ' With nothing ticked the form stays on the selection tab; True still reports the
                ' click as handled.
                If IsOneSelected = False Then
                    CoreFunctions.ShowErrorMessage("Please select one or more pupils to transfer", "Pupil Transfer Batch")
                    Return True
                End If
                Me.tcMain.Tabs(1).Selected = True
                Me.SetToolVisibility("PupilTransferBatch_SelectPupils", True)
                Me.SetToolVisibility("PupilTransferBatch_TransferPupils", False)
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Raised once per apply with the tuition records whose pupils went through TransferPupil
    ''' successfully.
    ''' </summary>
    Protected Friend Event PupilsTransferred(ByVal tblPupilTuitionList As List(Of tblPupilTuition))
End Class
