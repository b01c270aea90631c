' Drives an activity-plan entry form: the constructor sets up the provision grid from education
' parameters, and Display is the entry point that loads the form. Display stores the caller's
' owner, activity type, year, funding and plan list in fields. It then has setFormLayout arrange
' the controls from those fields, builds a blank plan and fills the provision grid. After that,
' edits in the grid go through dgProvision_AfterCellUpdate, which keeps a row's sessions,
' durations and maximum sessions consistent, copies day and time values down to later rows and
' recomputes the row's charge. The Modified property enables or disables the two create tools.
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4
Imports Tortenix.DataProxy
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Common = Tortenix.CoreV4.Common
Imports Infragistics.Win.Misc

Partial Public Class frmActivityPlan
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' Set while AfterCellUpdate writes to other cells, so that the update events raised by its own
    ''' assignments return at once; every exit path of that handler clears it again.
    ''' </summary>
    Private inAmendDurations As Boolean = False
    ''' <summary>
    ''' Starts as True and is cleared only at the end of Display, once the blank plan and grid have
    ''' been built.
    ''' </summary>
    Private inInitialise As Boolean = True

    Private m_htEndDate As Hashtable
    Private m_endDateList As List(Of Date) = New List(Of Date)
    Private m_ChargeMissing As Boolean = False

    Public Property AddedActivityPlanList As List(Of tblActivityPlan)

    ''' <summary>
    ''' The setter also enables or disables both create tools together, so the create actions are
    ''' available only while the form is marked modified.
    ''' </summary>
    Private Property Modified() As Boolean
        Get
            Return m_Modified
        End Get
        Set(ByVal value As Boolean)
            m_Modified = value
            If m_Modified Then
                tbManager.Tools("CreateAndClose").SharedProps.Enabled = True
                tbManager.Tools("CreateAndNew").SharedProps.Enabled = True
            Else
                tbManager.Tools("CreateAndClose").SharedProps.Enabled = False
                tbManager.Tools("CreateAndNew").SharedProps.Enabled = False
            End If
        End Set
    End Property

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ActivityPlan"
    End Sub

    Sub New()
        InitializeComponent()

        htCalendarDate = New Hashtable

        Me.tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu
        If Tortenix.CoreV4.Common.Product IsNot Nothing Then Me.Icon = StyleManager.Icon()

        ' The status group box is hidden when schedule status is turned off in the education
        ' parameters.
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseScheduleStatus = False Then
            gbxStatus.Visible = False
        End If

        ' The MaxSessions column is either hidden or given a drop-down in which -1 shows as ∞, 0
        ' as NA and 1 to 40 as themselves; every item value is an Int16.
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseProvisionMaxSessions = False Then
            dgProvision.DisplayLayout.Bands(0).Columns("MaxSessions").Hidden = True
        Else
            Dim ValList As New Infragistics.Win.ValueList
            ValList.ValueListItems.Add(CShort(-1), "∞")
            ValList.ValueListItems.Add(CShort(0), "NA")
            For i As Int16 = 1 To 40
                ValList.ValueListItems.Add(i, i)
            Next
            dgProvision.DisplayLayout.Bands(0).Columns("MaxSessions").ValueList = ValList
        End If

        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseProvisionPupilCount = False Then
            dgProvision.DisplayLayout.Bands(0).Columns("PupilCount").Hidden = True
        End If

        Me.AddedActivityPlanList = New List(Of tblActivityPlan)
    End Sub

    ''' <summary>
    ''' Reads m_ownerType, m_ActivityType, m_ownerId and m_ownerName, so Display must set them
    ''' before calling this. For owner type "T" the Teacher column is hidden and the venue combo is
    ''' shown. For other owners the venue combo is hidden, the teacher combo is filled, and venue
    ''' details go to TortenixVenue1 instead.
    ''' </summary>
    Private Sub setFormLayout(ByVal ByPupilPayer As Boolean)

        If m_ownerType = "T" Then
            dgProvision.DisplayLayout.Bands(0).Columns("Teacher").Hidden = True
            cbxVenue.Visible = True
            lblVenue.Visible = True
        Else
            cbxVenue.Visible = False
            lblVenue.Visible = False
            ComboLookup.LookupTeacher(cbxTeacher, True)
        End If

        ' Set Defaults
        pnlAgreement.Visible = False
        pnlSchoolActivityType.Visible = False
        cbxActivityRate.Visible = False
        rdoDraft.Visible = False
        rdoPending.Visible = False
        rdoConfirmed.Checked = True
        ' Draft and Pending start hidden, so Confirmed moves up into Pending's place; the
        ' school-activity case shows both again and puts Confirmed back at 40.
        rdoConfirmed.Top = rdoPending.Top
        rdoByPupilPayer.Checked = ByPupilPayer

        Select Case m_ActivityType
            Case Schedule.ActivityType.SchoolActivity

                ComboLookup.LookupActivity(cbxActivity, "TW")
                ComboLookup.LookupActivityRate(cbxActivityRate, "T", False)

                ComboLookup.LookupSchool(cbxVenue)
                lblVenue.Text = "School:"
                pnlSchoolActivityType.Visible = True

                ' Only non-"T" owners have the venue panel filled, using the school currently
                ' selected in the venue combo.
                If (m_ownerType <> "T") Then
                    TortenixVenue1.Display("S", cbxVenue.Value, "")
                End If

                gbxVenue.Visible = True
                dtpEndDate.Value = Today
                dtpAgreedDate.Value = Now.Date

                rdoDraft.Visible = True
                rdoPending.Visible = True
                rdoConfirmed.Top = 40

                ' The product key is lower-cased before comparing, so any casing of the key
                ' matches here.
                If Tortenix.CoreV4.Common.Product.Key.ToLower = "ensemblemanager" Then
                    dgProvision.DisplayLayout.Bands(0).Columns("RequirementNarrative").Hidden = True
                    dgProvision.DisplayLayout.Bands(0).Columns("ProvisionCost").Hidden = True
                Else
                    pnlAgreement.Visible = True
                End If

                lblModule.Visible = False
                cbxModule.Visible = False
                lblCourse.Visible = False
                cbxCourse.Visible = False


            Case Schedule.ActivityType.CentreActivity
                ComboLookup.LookupActivity(cbxActivity, "TC")
                If Tortenix.CoreV4.Common.Product.Key.ToLower = "ensemblemanager" Then
                    dgProvision.DisplayLayout.Bands(0).Columns("ProvisionCost").Hidden = True
                    dgProvision.DisplayLayout.Bands(0).Columns("RequirementNarrative").Hidden = True
                End If
                ComboLookup.LookupCentre(cbxVenue, m_ownerId)

                If (m_ownerType <> "T") Then
                    TortenixVenue1.Display("S", cbxVenue.Value, "")
                End If

                lblVenue.Text = "Centre:"
                gbxVenue.Visible = True
                rdoByPupilPayer.Visible = False
                rdoByPupil.Visible = False
                rdoByTime.Visible = False

                pnlSchoolActivityType.Visible = True
                ComboLookup.LookupActivityRate(cbxActivityRate, "P", False)

                lblModule.Visible = False
                cbxModule.Visible = False
                lblCourse.Visible = False
                cbxCourse.Visible = False
            ' A group activity passes the owner name to the venue panel, unlike the school and
            ' centre cases.
            Case Schedule.ActivityType.GroupActivity
                ComboLookup.LookupActivity(cbxActivity, "G")
                ComboLookup.LookupGroup(cbxVenue)
                If Tortenix.CoreV4.Common.Product.Key.ToLower = "ensemblemanager" Then
                    dgProvision.DisplayLayout.Bands(0).Columns("ProvisionCost").Hidden = True
                    dgProvision.DisplayLayout.Bands(0).Columns("RequirementNarrative").Hidden = True
                End If
                gbxVenue.Visible = True
                lblModule.Visible = False
                cbxModule.Visible = False
                lblCourse.Visible = False
                cbxCourse.Visible = False
                lblVenue.Text = "Group:"

                If (m_ownerType <> "T") Then
                    TortenixVenue1.Display("G", cbxVenue.Value, m_ownerName)
                End If
            ' An allowance needs no venue, so the panel is marked optional and shown empty while
            ' the venue combo is hidden.
            Case Schedule.ActivityType.Allowance
                ComboLookup.LookupActivity(cbxActivity, "A")
                TortenixVenue1.VenueOptional = True
                TortenixVenue1.Display()
                cbxVenue.Visible = False
                lblVenue.Visible = False

                If Tortenix.CoreV4.Common.Product.Key.ToLower = "ensemblemanager" Then
                    dgProvision.DisplayLayout.Bands(0).Columns("RequirementNarrative").Hidden = True
                    dgProvision.DisplayLayout.Bands(0).Columns("ProvisionCost").Hidden = True
                End If

                lblModule.Visible = False
                cbxModule.Visible = False
                lblCourse.Visible = False
                cbxCourse.Visible = False
            Case Schedule.ActivityType.ModuleActivity
                ' The course list is loaded first because the module list is filtered by the
                ' course combo's current value.
                ComboLookup.LookupCourse(cbxCourse)

                ComboLookup.LookupCourseModule(cbxModule, cbxCourse.Value)
                ComboLookup.LookupActivity(cbxActivity)
                ComboLookup.LookupActivityRate(cbxActivityRate, "T", False)

                ' Moves the controls in a loop: module goes to the activity slot, activity to the
                ' description slot, description to the billing-type slot, and billing type to the
                ' module's first position. That position is saved here because the module controls
                ' are moved before billing type needs it.
                Dim CModulex As Integer = Me.lblModule.Location.X
                Dim CModuley As Integer = Me.lblModule.Location.Y
                Dim CbxModulex As Integer = Me.cbxModule.Location.X
                Dim CbxModuley As Integer = Me.cbxModule.Location.Y

                Dim tmpModulePoint As Point = New Point(CModulex, CModuley)
                Dim tmpcbxModuleoint As Point = New Point(CbxModulex, CbxModuley)

                Me.cbxModule.Location = Me.cbxActivity.Location
                Me.lblModule.Location = Me.UltraLabel1.Location

                Me.cbxActivity.Location = Me.txtDescription.Location
                Me.UltraLabel1.Location = Me.UltraLabel2.Location

                Me.txtDescription.Location = Me.cbxBillingType.Location
                Me.UltraLabel2.Location = Me.lblBillingType.Location

                Me.lblBillingType.Location = tmpModulePoint
                Me.cbxBillingType.Location = tmpcbxModuleoint

                ' The course controls take the place of the venue controls, which this case never
                ' fills.
                Me.cbxCourse.Location = Me.cbxVenue.Location
                Me.lblCourse.Location = Me.lblVenue.Location

        End Select

        ComboLookup.LookupBillingType(cbxBillingType)

        ' This comparison is case-sensitive, unlike the lower-cased checks above. Other products
        ' fill the service-rep list and default it to the current user.
        If Tortenix.CoreV4.Common.Product.Key = "Solo" Then
            cbxServiceRep.Visible = False
            lblAgreedBy.Visible = False
        Else
            ComboLookup.LookupUser(cbxServiceRep, True)
            cbxServiceRep.Value = Common.CurrenttblUser.UserID
        End If

    End Sub

    ''' <summary>
    ''' Entry point after construction. It stores the caller's context before any layout happens,
    ''' because setFormLayout and the later steps read those fields.
    ''' </summary>
    Public Sub Display(ByVal CurProvisionType As Guid, ByVal ActivityType As Schedule.ActivityType, ByVal tblActivityPlanList As List(Of tblActivityPlan), ByVal ownerType As String, ByVal ownerId As Guid, ByVal ownerName As String, ByVal AcademicYear As Integer, ByVal Funding As Guid, Optional ByVal ByPupilPayer As Boolean = True)

        m_AcademicYear = AcademicYear
        m_ActivityType = ActivityType
        m_ownerId = ownerId
        m_tblActivityPlanList = tblActivityPlanList
        m_ownerName = ownerName
        m_ownerType = ownerType
        m_funding = Funding
        ' Fresh tables on each call, so defaults from an earlier Display call are not reused.
        m_htDefaultSessions = New Hashtable
        m_htDefaultMaxSessions = New Hashtable

        chkAutoDiarise.Checked = True

        TortenixVenue1.Display()

        ' The provision type is loaded by its id, and the Using block disposes the data object as
        ' soon as the read returns.
        Using dbProvisionType As New ProvisionType(Common.ConnectionKey)
            m_tblProvisionType = dbProvisionType.GetProvisionType(CurProvisionType)
        End Using

        setFormLayout(ByPupilPayer)

        lblTitle.Text = m_ownerName
        CreateBlankActivityPlan()
        UpdateProvisionGrid()

        ' inInitialise is cleared only after the blank plan and grid exist.
        inInitialise = False

        ' Marking the form modified straight away enables both create tools without waiting for an
        ' edit.
        Modified = True

    End Sub

    ''' <summary>
    ''' Keeps a provision row's cells consistent after a user or code edit, then updates the row's
    ''' charge. Edits to the first row's ordered duration, session duration or pupil count are also
    ''' copied to the other rows.
    ''' </summary>
    Private Sub dgProvision_AfterCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgProvision.AfterCellUpdate
        ' Re-entry guard: the assignments below raise this event again, and without the guard they
        ' would recurse through the other duration cases.
        If inAmendDurations Then Return

        inAmendDurations = True

        Select Case e.Cell.Column.Key
            Case "StartDate"
                refreshProvisionEndDates(e.Cell.Row)
            Case "NoOfSessions"
                ' A null session count leaves the row as it is; the flag must be cleared before
                ' exiting, or every later edit would be ignored.
                If IsDBNull(e.Cell.Value) Then
                    inAmendDurations = False
                    Exit Sub
                End If

                ' Zero sessions zeroes all three durations.
                If e.Cell.Value = 0 Then
                    e.Cell.Row.Cells("OrderedDuration").Value = 0
                    e.Cell.Row.Cells("TeacherDuration").Value = 0
                    e.Cell.Row.Cells("SessionDuration").Value = 0
                Else
                    ' Do not allow sessions > maxsessions
                    If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseProvisionMaxSessions = True Then
                        ' Only a positive maximum is compared, so -1 (∞) and 0 (NA) are never
                        ' changed. A lower maximum is raised to the new count: with a maximum of
                        ' 8, entering 10 sessions sets the maximum to 10.
                        If e.Cell.Row.Cells("MaxSessions").Value > 0 AndAlso e.Cell.Row.Cells("MaxSessions").Value < e.Cell.Value Then
                            e.Cell.Row.Cells("MaxSessions").Value = e.Cell.Value
                        End If
                    End If

                    ' With a known session length, totals follow from it: 10 sessions of 30 give
                    ' ordered and teacher durations of 300.
                    If e.Cell.Row.Cells("SessionDuration").Value <> 0 Then
                        e.Cell.Row.Cells("OrderedDuration").Value = e.Cell.Value * e.Cell.Row.Cells("SessionDuration").Value
                        e.Cell.Row.Cells("TeacherDuration").Value = e.Cell.Value * e.Cell.Row.Cells("SessionDuration").Value
                    Else
                        ' With no session length, it is derived from the ordered total instead:
                        ' 300 over 10 sessions gives 30.
                        If e.Cell.Row.Cells("OrderedDuration").Value <> 0 Then
                            e.Cell.Row.Cells("SessionDuration").Value = e.Cell.Row.Cells("OrderedDuration").Value / e.Cell.Value
                        End If
                    End If
                End If

                ' A new session count can change the end date, just as a new start date does.
                refreshProvisionEndDates(e.Cell.Row)
            Case "MaxSessions"
                ' A positive maximum below the current count pulls the count down: with a maximum
                ' of 8, 10 sessions of 30 become 8 sessions and durations of 240.
                If e.Cell.Value < e.Cell.Row.Cells("NoOfSessions").Value AndAlso e.Cell.Value > 0 Then
                    e.Cell.Row.Cells("NoOfSessions").Value = e.Cell.Value
                    e.Cell.Row.Cells("OrderedDuration").Value = e.Cell.Row.Cells("NoOfSessions").Value * e.Cell.Row.Cells("SessionDuration").Value
                    e.Cell.Row.Cells("TeacherDuration").Value = e.Cell.Row.Cells("NoOfSessions").Value * e.Cell.Row.Cells("SessionDuration").Value
                End If

            Case "OrderedDuration"
                If IsDBNull(e.Cell.Value) Then
                    inAmendDurations = False
                    Exit Sub
                End If

                ' A zero ordered duration zeroes the session count, teacher duration and session
                ' length.
                If e.Cell.Value = 0 Then
                    e.Cell.Row.Cells("NoOfSessions").Value = 0
                    e.Cell.Row.Cells("TeacherDuration").Value = 0
                    e.Cell.Row.Cells("SessionDuration").Value = 0


                Else
                    ' The session count is kept when known: 300 over 12 sessions gives a session
                    ' length of 25. Otherwise the count is derived from the session length: 300 at
                    ' 20 each gives 15 sessions.
                    If e.Cell.Row.Cells("NoOfSessions").Value <> 0 Then
                        e.Cell.Row.Cells("SessionDuration").Value = e.Cell.Value / e.Cell.Row.Cells("NoOfSessions").Value
                    Else
                        If e.Cell.Row.Cells("SessionDuration").Value <> 0 Then
                            e.Cell.Row.Cells("NoOfSessions").Value = e.Cell.Value / e.Cell.Row.Cells("SessionDuration").Value
                        End If
                    End If

                    ' In this case the teacher duration is always set equal to the ordered
                    ' duration.
                    e.Cell.Row.Cells("TeacherDuration").Value = e.Cell.Value
                End If

            Case "SessionDuration"
                ' DBNull converts to an empty string, so this single check covers both a null and
                ' a blank cell.
                If e.Cell.Value.ToString = "" Then
                    inAmendDurations = False
                    Exit Sub
                End If
                If e.Cell.Value = 0 Then
                    e.Cell.Row.Cells("OrderedDuration").Value = 0
                    e.Cell.Row.Cells("TeacherDuration").Value = 0
                    ' Writing this cell again does not re-enter the handler, because the guard is
                    ' still set.
                    e.Cell.Row.Cells("SessionDuration").Value = 0

                Else
                    ' The session count is kept when known: a session length of 45 with 4 sessions
                    ' gives 180. Otherwise the count is derived from the ordered total: 180 at 45
                    ' each gives 4.
                    If e.Cell.Row.Cells("NoOfSessions").Value <> 0 Then
                        e.Cell.Row.Cells("OrderedDuration").Value = e.Cell.Value * e.Cell.Row.Cells("NoOfSessions").Value
                        e.Cell.Row.Cells("TeacherDuration").Value = e.Cell.Value * e.Cell.Row.Cells("NoOfSessions").Value
                    Else
                        If e.Cell.Row.Cells("OrderedDuration").Value <> 0 Then
                            e.Cell.Row.Cells("NoOfSessions").Value = e.Cell.Row.Cells("OrderedDuration").Value / e.Cell.Value
                        End If
                    End If

                End If

            ' The start time is copied only to rows with a higher index; earlier rows are
            ' unchanged. The guard is still set, so the copied rows skip their own recalculation
            ' and charge update.
            Case "StartTime"
                For Each row As UltraGridRow In dgProvision.Rows
                    If row.Index > e.Cell.Row.Index Then row.Cells(e.Cell.Column.Key).Value = e.Cell.Value
                Next

            Case "StartDay"

                ' Only Byte values are handled. Day 0 clears the start time on this row, and also
                ' on every later row, which is set to day 0 as well.
                If TypeOf (e.Cell.Value) Is Byte Then
                    If e.Cell.Value = 0 Then
                        e.Cell.Row.Cells("StartTime").Value = DBNull.Value
                        For Each row As UltraGridRow In dgProvision.Rows
                            If row.Index > e.Cell.Row.Index Then
                                row.Cells(e.Cell.Column.Key).Value = e.Cell.Value
                                row.Cells("StartTime").Value = DBNull.Value
                            End If
                        Next
                    Else
                        For Each row As UltraGridRow In dgProvision.Rows
                            If row.Index > e.Cell.Row.Index Then row.Cells(e.Cell.Column.Key).Value = e.Cell.Value
                        Next
                    End If
                End If
        End Select

        ' The flag is cleared before the charge update and the copying below, so each copied value
        ' goes through the full handler for its own row.
        inAmendDurations = False

        ' The charge is recomputed for the edited row whatever column changed.
        UpdateCharge(e.Cell.Row)

        ' Only first-row edits of these three columns are copied to every other data row. The
        ' session count is not in this list. Each copy re-enters this handler for the target row,
        ' so that row's derived cells and charge are recomputed. Those rows' index is never 0, so
        ' the copying does not repeat.
        If (e.Cell.Column.Key = "OrderedDuration" Or e.Cell.Column.Key = "SessionDuration" OrElse e.Cell.Column.Key = "PupilCount") AndAlso e.Cell.Row.Index = 0 Then
            For Each row As UltraGridRow In dgProvision.DisplayLayout.Bands("tblProvision").GetRowEnumerator(GridRowType.DataRow)
                If row.Index <> 0 Then
                    row.Cells(e.Cell.Column.Key).Value = e.Cell.Value
                End If
            Next
        End If

    End Sub
End Class
