' Implements the scheduling user control that keeps activity plans, diary venues, pupil tuition,
' provision types and waiting-list entries in shared in-memory lists and saves them together.
' Display resets those lists, hands the same list instances to the diary and pupils child
' controls, and then loads the schedule for the academic year selected on the toolbar.
' TransferWaitingToTuition turns a waiting-list entry into a new tuition record held in memory,
' and UpdateBilling recalculates a provision's cost. UpdateSchedule commits pending grid edits and
' then writes every list through the Schedule data object. Flags keep each grid's event handlers
' from being attached more than once.
Imports System.Data.SqlClient
Imports Tortenix.DataProxy
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject.Collections
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars

Partial Public Class TortenixSchedule
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Both child controls raise Modified into the same handler, so an edit in either one marks
    ''' this control as changed; the pupils control can also ask for a save and report changes to
    ''' the activity plan list.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler TortenixScheduleDiary1.Modified, AddressOf modified
        AddHandler TortenixSchedulePupils1.Modified, AddressOf modified
        AddHandler TortenixSchedulePupils1.RequestSave, AddressOf RequestSave
        AddHandler TortenixSchedulePupils1.ActivityPlanListModified, AddressOf ActivityPlanListModified
    End Sub

    ''' <summary>
    ''' Every check that fails shows a message and returns without adding a tuition. Steps that
    ''' already ran are not undone: a changed billing type on the waiting-list entry, or a school
    ''' update written through pupilDao, stays in place.
    ''' </summary>
    Private Sub TransferWaitingToTuition(ByVal Startdate As Date, ByVal tblActivityPlan As tblActivityPlan, ByVal tblPupilWaitingList As tblPupilWaitingList)
        Dim found As Boolean = False
        Dim tblProvision As tblProvision = Nothing
        For Each tblProvision In tblActivityPlan.tblProvisions
            ' The provision window is half-open. For a provision running 1 Sep to 1 Jan, a
            ' Startdate of 31 Dec fits but 1 Jan does not.
            If tblProvision.StartDate <= Startdate AndAlso tblProvision.EndDate > Startdate Then
                found = True
                Exit For
            End If
        Next

        If Not found Then
            Call CoreFunctions.ShowMessage("This Start date does not fit into one of this activity plans provisions or no provisions have been defined", "Create Tuition")
            Exit Sub
        End If

        Using apTuition As New PupilTuition(Common.ConnectionKey)
            Dim tblPupilTuitionList As List(Of tblPupilTuition) = apTuition.GetPupilTuitionByPupilID(tblPupilWaitingList.PupilID, False)
            For Each existingTuition As tblPupilTuition In tblPupilTuitionList
                For Each existingDetail As tblPupilTuitionDetail In existingTuition.tblPupilTuitionDetails
                    ' A detail clashes when it is on the same activity plan and is either
                    ' open-ended or ends on or after Startdate. An existing detail ending 10 Mar
                    ' clashes with a 10 Mar start, while one ending 9 Mar does not.
                    Dim PupilActivtyPlan As Boolean?
                    If existingDetail.ActivityPlan = tblActivityPlan.ActivityPlan Then
                        If existingDetail.EndDate.HasValue Then
                            PupilActivtyPlan = existingDetail.EndDate >= Startdate
                        Else
                            PupilActivtyPlan = True
                        End If
                    Else
                        PupilActivtyPlan = False
                    End If
                    If PupilActivtyPlan OrElse PupilActivtyPlan Is Nothing Then
                        ' A clash only blocks the transfer when the education parameter forbids
                        ' duplicate tuition. Otherwise the pupil can be placed in the same lesson
                        ' again.
                        If Not ParameterEducation.tblParameterEducation(Common.ConnectionKey).AllowDuplicatePupilTuition AndAlso PupilActivtyPlan IsNot Nothing Then
                            CoreFunctions.ShowMessage("This pupil is already in this lesson", "Pupil Tuition")
                            Exit Sub
                        End If
                    End If
                Next
            Next

            ' This compares the category for equality with 8. The school check below tests bit 8
            ' instead, so a category of 12 skips the billing reconciliation but still runs the
            ' school check (12 And 8 = 8).
            If tblActivityPlan.VenueContactCategory = 8 Then
                If tblPupilWaitingList.BillingType <> tblActivityPlan.BillingType Then
                    ' Once a payment has been recorded against the waiting-list entry, its billing
                    ' type cannot be changed. Without a payment, the user may accept the lesson's
                    ' billing type, and that value flows into the new tuition below.
                    If tblPupilWaitingList.PaidWithApplication <> 0 Then
                        CoreFunctions.ShowMessage("You can not add a pupil to a lesson where the pupil's billing type is different from the lesson billing type and a payment has been taken.", "Pupil Tuition")
                        Exit Sub
                    Else
                        Using bt As New BillingType(Common.ConnectionKey)
                            If CoreFunctions.Question(String.Format("You are about to put a pupil in a lesson that has a different billing type to the pupil, this will change the pupils billing type from {0} to {1}. Are you sure you want to continue?", _
                                            bt.GetBillingTypeDsc(tblPupilWaitingList.BillingType), _
                                            bt.GetBillingTypeDsc(tblActivityPlan.BillingType)), "Transfer Waiting to Tuition") Then
                                tblPupilWaitingList.BillingType = tblActivityPlan.BillingType
                            Else
                                Exit Sub
                            End If
                        End Using
                    End If
                End If
            End If
            If (tblActivityPlan.VenueContactCategory And 8) = 8 Then
                Using pupilDao As New Pupil(Common.ConnectionKey)
                    ' VenueContactID must have a value on this path, because .Value is read
                    ' unconditionally for the check, the school name and the update.
                    Dim Check As PupilSchoolCheck = pupilDao.CheckPupilSchool(tblPupilWaitingList.PupilID, tblActivityPlan.VenueContactID.Value, Startdate)
                    ' DialogResult serves only as a yes/no flag here. If Check matches none of the
                    ' three cases, the flag stays at its default of None and no school update is
                    ' made.
                    Dim ChangePupilSchool As System.Windows.Forms.DialogResult
                    Using schoolDao As New School(Common.ConnectionKey)
                        Select Case Check
                            Case PupilSchoolCheck.AtThisSchool
                                ChangePupilSchool = Windows.Forms.DialogResult.No
                            Case PupilSchoolCheck.NotAtAnySchool
                                If CoreFunctions.Question(String.Format("This pupil is not currently recorded as attending a school. Do you want to record the pupil as attending {0}", schoolDao.GetSchoolName(tblActivityPlan.VenueContactID.Value)), "Transfer Waiting to Tuition") Then
                                    ChangePupilSchool = Windows.Forms.DialogResult.Yes
                                Else
                                    ChangePupilSchool = Windows.Forms.DialogResult.No
                                End If
                            Case PupilSchoolCheck.NotAtThisSchool
                                If CoreFunctions.Question(String.Format("This pupil is currently recorded as attending a different school. Do you want to change this to {0}", schoolDao.GetSchoolName(tblActivityPlan.VenueContactID.Value)), "Transfer Waiting to Tuition") Then
                                    ChangePupilSchool = Windows.Forms.DialogResult.Yes
                                Else
                                    ChangePupilSchool = Windows.Forms.DialogResult.No
                                End If
                        End Select
                    End Using
                    If ChangePupilSchool = Windows.Forms.DialogResult.Yes Then
                        ' The school change goes through UpdateContext straight away, before the
                        ' tuition is added to the in-memory list that UpdateSchedule saves later.
                        pupilDao.UpdatePupilSchool(UpdateContext, tblPupilWaitingList.PupilID, tblActivityPlan.VenueContactID.Value, Startdate)
                    End If
                End Using
            End If

            Dim tblPupilTuition As New tblPupilTuition
            ' Tracking is started before any property is set, so every assignment below happens
            ' while tracking is on.
            tblPupilTuition.StartTrackingAll()
            With tblPupilTuition
                .PupilID = tblPupilWaitingList.PupilID
                .StartDate = Startdate
                .LastName = tblPupilWaitingList.PupilLastName
                .FirstName = tblPupilWaitingList.PupilFirstName
                .BillingType = tblPupilWaitingList.BillingType
                ' The waiting-list entry is linked to the new tuition through the ID the new
                ' object already carries.
                tblPupilWaitingList.PupilTuitionID = .PupilTuitionID
            End With

            Dim tblPupilTuitionDetail As New Tortenix.DataObject.Models.tblPupilTuitionDetail
            tblPupilTuitionDetail.ActivityPlan = tblActivityPlan.ActivityPlan
            tblPupilTuitionDetail.StartDate = Startdate
            ' A ChargeBasis of "P" marks the detail as charged per pupil. The detail is parentally
            ' billed only when the activity plan has no customer contact.
            tblPupilTuitionDetail.ChargedPerPupil = (tblActivityPlan.ChargeBasis = "P")
            tblPupilTuitionDetail.ParentalBilled = Not tblActivityPlan.CustomerContactID.HasValue
            tblPupilTuitionDetail.ProvisionType = tblActivityPlan.ProvisionType

            tblPupilTuition.tblPupilTuitionDetails.Add(tblPupilTuitionDetail)

            ' Pupil-level billing values are built only for ChargeBasis "P". For any other basis,
            ' CheckPupilBillingPeriod receives Nothing.
            Dim tuitionBilling As PupilTuition.TuitionBilling = Nothing
            If tblActivityPlan.ChargeBasis = "P" Then
                tuitionBilling = New PupilTuition.TuitionBilling With {.Charge = tblPupilWaitingList.ActivityRate, .Remission = tblPupilWaitingList.Remission, .Debtor = tblPupilWaitingList.Debtor, .PayerName = tblPupilWaitingList.PayerName, .Subsidy = tblPupilWaitingList.Subsidy}
            End If
            Dim tblActivityRate As New tblActivityRate
            Using myActivityRate As New ActivityRate(Common.ConnectionKey)
                ' The lookup replaces the freshly created object and may return Nothing, which is
                ' why LessonType and Duration are guarded below.
                tblActivityRate = myActivityRate.GetActivityRate(tblPupilWaitingList.ActivityRate)
            End Using
            ' If no rate is found, LessonType stays at the Char default (Chr(0)) and Duration
            ' stays Nothing.
            Dim LessonType As Char = Nothing
            If tblActivityRate IsNot Nothing Then
                LessonType = tblActivityRate.LessonType
            End If
            Dim tuitionInfo As New PupilTuition.TuitionInfo With {.Subject = tblPupilWaitingList.Subject, .LessonType = LessonType, .TeachingGroup = " ", .Assessment = tblPupilWaitingList.Assessment, .Duration = If(tblActivityRate IsNot Nothing, tblActivityRate.PupilDuration, Nothing), .Offset = 0}

            ' The checks run in this order against the control's shared lists: provisions first,
            ' then billing period, then attendance for the single detail.
            apTuition.CheckPupilProvisions(tblPupilTuition, True, tuitionInfo, m_tblActivityPlanList)
            apTuition.CheckPupilBillingPeriod(tblPupilTuition, True, tuitionBilling)
            apTuition.CheckPupilAttendance(tblPupilTuitionDetail, m_tblDiaryVenueList, m_tblActivityPlanList)

            ' This list is the same instance given to the child controls in Display, so they see
            ' the new tuition at once. It reaches the database only through UpdateSchedule.
            m_tblPupilTuitionList.Add(tblPupilTuition)
        End Using
        ' modified is called only when every check passed, and only after the data objects have
        ' been disposed.
        Call modified()
    End Sub

    ''' <summary>
    ''' Only provisions whose activity plan has ChargeBasis "T" are recalculated. For those,
    ''' ProvisionCost is always overwritten, and a rate ChargeType other than "S", "H" or "P" sets
    ''' it to 0.
    ''' </summary>
    Private Sub UpdateBilling(ByVal tblProvision As tblProvision)
        If tblProvision.tblActivityPlan.ChargeBasis = "T" Then
            Dim tblActivityPlan = tblProvision.tblActivityPlan
            Dim fundingid As Guid = Nothing
            Using fundingDAO As New Funding(CoreV4.Common.ConnectionKey)
                fundingid = fundingDAO.GetFundingByVenueContactID(tblActivityPlan.VenueContactID.Value)
            End Using
            Dim tblParameterFinance = ParameterFinance.tblParameterFinance(CoreV4.Common.ConnectionKey)
            Dim tblActivityRate As New tblActivityRate
            Using myActivityRate As New ActivityRate(CoreV4.Common.ConnectionKey)
                tblActivityRate = myActivityRate.GetActivityRate(tblActivityPlan.ActivityRate1)
            End Using
            Dim ProvisionCost As Decimal = 0

            Select Case tblActivityRate.ChargeType
                Case "S", "H"
                    ' For "S" and "H", the charge is worked out for each schedule and summed. With
                    ' schedules of 60 min × 10 sessions and 30 min × 5 sessions, there are two
                    ' calls with pupil durations of 600 and 150.
                    For Each tblSchedule In tblProvision.tblSchedules
                        Dim duration As Integer = tblSchedule.Duration
                        Dim sessions As Integer = tblSchedule.NoOfSessions
                        Dim pupilduration As Integer = duration * sessions
                        Dim ChargeBasisDescription As String = ""
                        Dim Message As String = ""
                        Dim SessionCharge As Decimal = 0
                        Dim pupilChargeBasis As String = ""
                        Dim pupils As Integer = 1
                        Using CalculateCharges As New CalculateCharges(CoreV4.Common.ConnectionKey)
                            If Not CalculateCharges.GetActivityRateCharge(tblActivityPlan.ActivityRate1, fundingid, tblProvision.StartDate, duration, SessionCharge, pupilChargeBasis, ChargeBasisDescription, Message, sessions, pupils, pupilduration, tblProvision.tblActivityPlan.ActivityPlanDsc, _
                                                                  tblProvision.ProvisionDsc, tblParameterFinance) Then
                                CoreFunctions.ShowMessage(ChargeBasisDescription, "Get Activity Rate Charge")
                            End If
                            ' SessionCharge is added to the total whether or not
                            ' GetActivityRateCharge reported success. The message only informs the
                            ' user.
                            ProvisionCost = ProvisionCost + SessionCharge
                        End Using
                    Next

                Case "P"

                    ' For "P", there is a single call for the whole provision, using the first
                    ' schedule's duration and the totals across all schedules. The same two
                    ' schedules give Duration 60, TotalSessions 15 and TotalDuration 750. At least
                    ' one schedule must exist.
                    Dim tblSchedule = tblProvision.tblSchedules(0)
                    Dim Duration As Integer = tblSchedule.Duration
                    Dim TotalSessions = tblProvision.tblSchedules.Sum(Function(o) o.NoOfSessions)
                    ' Each session count is converted with CInt before it is multiplied by the
                    ' duration, so every product is an Integer before the sum.
                    Dim TotalDuration As Integer = (From o As tblSchedule In tblProvision.tblSchedules Select (CInt(o.NoOfSessions) * o.Duration)).Sum

                    Dim ChargeBasisDescription As String = ""
                    Dim Message As String = ""
                    Dim SessionCharge As Decimal = 0
                    Dim pupilChargeBasis As String = ""
                    Dim pupils As Integer = 1

                    Using CalculateCharges As New CalculateCharges(CoreV4.Common.ConnectionKey)
                        If Not CalculateCharges.GetActivityRateCharge(tblActivityPlan.ActivityRate1, fundingid, tblProvision.StartDate, Duration, SessionCharge, pupilChargeBasis, ChargeBasisDescription, Message, TotalSessions, pupils, TotalDuration, tblProvision.tblActivityPlan.ActivityPlanDsc, _
                                                              tblProvision.ProvisionDsc, tblParameterFinance) Then
                            CoreFunctions.ShowMessage(ChargeBasisDescription, "Get Activity Rate Charge")
                        End If

                        ProvisionCost = ProvisionCost + SessionCharge
                    End Using


            End Select
            tblProvision.ProvisionCost = ProvisionCost
        End If
    End Sub

    ''' <summary>
    ''' This teacher overload passes owner type "T" and leaves funding, default provision type and
    ''' default calendar as Guid.Empty.
    ''' </summary>
    Public Sub Display(ByVal FunctionKey As String, ByVal TeacherId As Guid, ByVal TeacherName As String, ByVal dRequestSaveCallBack As [Delegate], ByVal dModifiedCallBack As [Delegate], ByVal dShowPopupMenu As [Delegate], ByVal dDisplayActionInProgress As [Delegate])

        Call Display(FunctionKey, "T", TeacherId, Nothing, Nothing, Nothing, TeacherName, dRequestSaveCallBack, dModifiedCallBack, dShowPopupMenu, dDisplayActionInProgress)

    End Sub

    Public Sub Display(ByVal FunctionKey As String, ByVal OwnerType As String, ByVal OwnerId As Guid, ByVal Funding As Guid, ByVal DefaultProvisionType As Guid, ByVal DefaultCalendar As Guid, ByVal OwnerName As String, ByVal dRequestSaveCallBack As [Delegate], ByVal dModifiedCallBack As [Delegate], ByVal dShowPopupMenu As [Delegate], ByVal dDisplayActionInProgress As [Delegate])

        ' Queued UI messages are processed before the slow load starts.
        Application.DoEvents()
        ' A new UpdateContext is created on every Display, and later saves, such as the pupil
        ' school update, use it.
        UpdateContext = New DataObject.UpdateContext(Common.CurrenttblUser.UserID, FunctionKey)

        m_ownerName = OwnerName
        m_dModifiedCallBack = dModifiedCallBack
        m_dRequestSaveCallBack = dRequestSaveCallBack
        m_ownerType = OwnerType
        m_ownerId = OwnerId

        ' Guid.Empty leaves the current provision type unchanged.
        If DefaultProvisionType <> Guid.Empty Then
            Me.CurrentProvisionType = DefaultProvisionType
        End If

        ' The VenueRoom columns are hidden for owner type "S", but this method never shows them
        ' again for other owner types.
        If m_ownerType = "S" Then
            dgActivityPlan.DisplayLayout.Bands(0).Columns("VenueRoom").Hidden = True
            dgProvision.DisplayLayout.Bands(0).Columns("VenueRoom").Hidden = True
        End If

        m_funding = Funding

        m_modified = False

        m_WaitingListState = WaitingListStateEnum.NotLoaded

        m_dDisplayActionInProgress = dDisplayActionInProgress
        Me.Invoke(m_dDisplayActionInProgress, "Loading Activity Plans...")

        ' Every Display creates new lists, which drops any unsaved in-memory data and any
        ' references the child controls held from an earlier call.
        m_tblActivityPlanList = New List(Of tblActivityPlan)
        m_tblPupilTuitionList = New List(Of tblPupilTuition)
        m_tblDiaryVenueList = New List(Of tblDiaryVenue)
        m_tblProvisionTypeList = New List(Of tblProvisionType)
        m_tblPupilWaitingListList = New List(Of tblPupilWaitingList)
        m_ActivityPlanProvisionsInMemory = New List(Of Guid)

        m_tblCalendarExcludeDateList = New List(Of tblCalendarExcludeDate)

        dgActivityPlan.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()

        ' InitSchedule runs only until isInitialised is set, so later Displays reuse the grid
        ' setup.
        If Not isInitialised Then
            Call InitSchedule()
        End If
        m_dShowPopupMenu = dShowPopupMenu

        Call SetOwnerTypeLayout()

        ' Schedule cell handlers are added only when the tab actually changes to Activities or no
        ' tab was active. If Activities is already active, they are not added again.
        If Not Me.tcMainDisplay.ActiveTab Is Nothing Then
            If Me.tcMainDisplay.ActiveTab.Key <> "Activities" Then
                Me.tcMainDisplay.SelectedTab = Me.tcMainDisplay.Tabs("Activities")
                Call dgSchedule_AddCellUpdateHandlers()
            End If
        Else
            Me.tcMainDisplay.SelectedTab = Me.tcMainDisplay.Tabs("Activities")
            Call dgSchedule_AddCellUpdateHandlers()
        End If

        dgActivityPlan.ActiveRow = Nothing
        dgProvision.ActiveRow = Nothing
        dgSchedule.ActiveRow = Nothing

        Dim dateFrom As Date, dateTo As Date
        ' The academic year comes from the toolbar combo value, converted with CInt, and
        ' getAcademicYearRange fills in the from and to dates used for loading.
        Call getAcademicYearRange(CInt(CType(ContainerToolBarManager.Tools("Schedule_AcademicYear").Control, UltraCombo).Value), dateFrom, dateTo)

        m_FromDate = dateFrom
        m_Todate = dateTo

        ' Both child controls must be initialised with the new lists before GetSchedule fills
        ' them, so that all three views share one set of data.
        TortenixScheduleDiary1.Initialise(m_ownerType, m_ownerId, ContainerToolBarManager, m_htTeachers, m_htTaskResultRow, m_tblActivityPlanList, m_tblDiaryVenueList, m_tblPupilTuitionList, m_tblProvisionTypeList, m_tblCalendarExcludeDateList, m_tblParameterEducation)

        TortenixSchedulePupils1.Initialise(m_FromDate, m_Todate, m_tblActivityPlanList, m_tblPupilTuitionList, m_tblDiaryVenueList, m_ActivityPlanProvisionsInMemory, m_tblParameterEducation, ContainerToolBarManager, m_dShowPopupMenu)

        Call GetSchedule()

        doFormLayout("Schedule_Activities")

        ' The first visible data row is activated so the dependent grids show something without
        ' the user having to click.
        If dgActivityPlan.Rows.GetFilteredInNonGroupByRows.Length > 0 Then
            dgActivityPlan.Rows.GetFilteredInNonGroupByRows(0).Activate()
        End If

        Call CalculateScheduleStats()
        DisplayCurrentViewLabel()

        ' An empty message clears the progress text set by the Invoke at the start.
        Me.Invoke(m_dDisplayActionInProgress, "")

        dgActivityPlan.Focus()

    End Sub

    ''' <summary>
    ''' A right-click selects the row under the pointer. On the RowStatus cell, it opens the
    ''' provision status popup, unless the provision's Status is 7.
    ''' </summary>
    Private Sub dgProvision_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgProvision.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim mousePoint As New Point(e.X, e.Y)
            Dim grid As UltraGrid = CType(sender, UltraGrid)
            Dim element As Infragistics.Win.UIElement = grid.DisplayLayout.UIElement.ElementFromPoint(mousePoint)
            Dim cell As UltraGridCell = CType(element.GetContext(GetType(UltraGridCell)), UltraGridCell)
            If cell IsNot Nothing Then
                If Not cell.Row.IsActiveRow Then
                    cell.Row.Activate()
                End If
                If cell.Column.Key = "RowStatus" AndAlso Not CType(cell.Row.ListObject, tblProvision).Status = 7 Then
                    m_dShowPopupMenu.DynamicInvoke("Schedule_PopupProvisionStatus")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Forwards the request to the callback supplied to Display. The pupils control's RequestSave
    ''' event reaches the host through this method.
    ''' </summary>
    Public Sub RequestSave()
        m_dRequestSaveCallBack.DynamicInvoke()
    End Sub

    Public Function UpdateSchedule() As Boolean
        ' Pending edits in every grid and in the pupils control are committed first, so the bound
        ' objects hold the latest values before they are saved.
        dgActivityPlan.UpdateData()
        dgProvision.UpdateData()
        dgSchedule.UpdateData()
        TortenixSchedulePupils1.UpdateData()
        dgWaitingList.UpdateData()

        Try
            Dim ownerIsSchoolOrCustomer As Boolean
            RaiseEvent ProgressPercentage("Saving Schedule Data - Please Wait...", 1)
            ' Rediarising needs every activity plan in memory, so any that are not yet loaded are
            ' loaded before it runs.
            If TortenixNonWorkingTime1.RediariseInMemoryScheduleIsRequired() Then
                EnsureAllActivityPlansLoaded(False)
                TortenixNonWorkingTime1.RediariseInMemorySchedule(m_tblProvisionTypeList, m_tblParameterEducation.UseProvisionMaxSessions)
            End If
            RaiseEvent ProgressPercentage("Saving Schedule", 50)
            ownerIsSchoolOrCustomer = False
            ' Owner types "S" and "C" are treated the same way by the save.
            If m_ownerType = "S" Or m_ownerType = "C" Then
                ownerIsSchoolOrCustomer = True
            End If
            Using scheduleDao As New Schedule(Common.ConnectionKey)
                ' All five lists are saved in a single call, using the UpdateContext created in
                ' Display.
                scheduleDao.UpdateSchedule(UpdateContext, m_tblActivityPlanList, m_tblDiaryVenueList, m_tblPupilTuitionList, m_tblPupilWaitingListList, ownerIsSchoolOrCustomer)
            End Using
            RaiseEvent ProgressPercentage("Saving Non Working Time", 100)
            ' When the non-working-time update fails, the schedule has already been saved, yet the
            ' method returns False and m_modified stays set.
            If Not TortenixNonWorkingTime1.UpdateOk() Then
                Return False
            End If
            RaiseEvent ProgressPercentage("Save Complete.", 0)
            ' The modified flag is cleared only after both saves succeed. Any exception shows the
            ' error and returns False, leaving the flag set.
            m_modified = False
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(String.Format("There was a problem with saving the schedule - {0}", ex.Message), "Update Error")
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Adds up CurrentDuration, in minutes, for visible plans of the current provision type and
    ''' shows the total as h:mm. For example, 135 shows as 2:15 and 125 shows as 2:05.
    ''' </summary>
    Public Sub CalculateScheduleStats()
        Dim totalMinutes As Integer = 0
        Dim hours, minutes As Integer
        Dim durationText As Object
        For Each tblActivityPlan As tblActivityPlan In m_tblActivityPlanList
            If tblActivityPlan.ProvisionType = CurrentProvisionType AndAlso tblActivityPlan.HideActivityPlan = False Then
                totalMinutes += tblActivityPlan.CurrentDuration
            End If
        Next
        hours = totalMinutes \ 60
        minutes = totalMinutes - hours * 60
        ' A zero is added in front of minutes below 10 so the display always has two minute
        ' digits.
        If minutes < 10 Then
            durationText = hours & ":0" & minutes
        Else
            durationText = hours & ":" & minutes
        End If
        lblTotalDuration.Text = String.Format("Total Duration : {0} hours", durationText)
    End Sub

    ''' <summary>
    ''' The flag makes this method safe to call repeatedly. Adding the handlers twice would make
    ''' each grid event run its handler twice.
    ''' </summary>
    Private Sub dgActivityPlan_AddHandlers()
        If Not m_dgActivityPlanHandlersEnabled Then
            AddHandler dgActivityPlan.InitializeRow, AddressOf dgActivityPlan_InitializeRow
            AddHandler dgActivityPlan.AfterCellUpdate, AddressOf dgActivityPlan_AfterCellUpdate
            AddHandler dgActivityPlan.AfterRowActivate, AddressOf dgActivityPlan_AfterRowActivate
            AddHandler dgActivityPlan.BeforeCellUpdate, AddressOf dgActivityPlan_BeforeCellUpdate
            m_dgActivityPlanHandlersEnabled = True
        End If
    End Sub

    ''' <summary>
    ''' Handlers are removed only when the flag says they are attached, which keeps add and remove
    ''' in balance.
    ''' </summary>
    Private Sub dgActivityPlan_RemoveHandlers()
        If m_dgActivityPlanHandlersEnabled Then
            RemoveHandler dgActivityPlan.InitializeRow, AddressOf dgActivityPlan_InitializeRow
            RemoveHandler dgActivityPlan.AfterCellUpdate, AddressOf dgActivityPlan_AfterCellUpdate
            RemoveHandler dgActivityPlan.AfterRowActivate, AddressOf dgActivityPlan_AfterRowActivate
            RemoveHandler dgActivityPlan.BeforeCellUpdate, AddressOf dgActivityPlan_BeforeCellUpdate
            m_dgActivityPlanHandlersEnabled = False
        End If
    End Sub

    ''' <summary>
    ''' Uses the same guard flag pattern for the provision grid's cell update and row activation
    ''' handlers.
    ''' </summary>
    Private Sub dgProvision_AddCellUpdateHandlers()
        If Not m_dgProvisionHandlersEnabled Then
            AddHandler dgProvision.AfterCellUpdate, AddressOf dgProvision_AfterCellUpdate
            AddHandler dgProvision.BeforeCellUpdate, AddressOf dgProvision_BeforeCellUpdate
            AddHandler dgProvision.AfterRowActivate, AddressOf dgProvision_AfterRowActivate
            m_dgProvisionHandlersEnabled = True
        End If
    End Sub

End Class
