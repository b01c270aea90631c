' Builds a new activity plan for one owner, with one provision row per provision period, and keeps
' each row's session count and durations consistent as the grid is edited. Display stores the
' owner and lists, sets up the form, wires change handlers, loads the default provision type,
' creates a blank plan and then opens a search form. CreateBlankActivityPlan seeds the plan and
' calls CreateProvisionsForEachTerm, which needs m_tblProvisionType to be set already. The
' inAmendDurations flag stops the grid's cell-update handler from reacting to its own writes. The
' Modified property turns the two save tools on or off, and CreateAndNew saves and then starts a
' fresh blank plan on the same form.
Imports Tortenix.CoreV4

Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports Tortenix.DataProxy
Imports Tortenix.Manager.DataObject
Imports Tortenix.Manager.DataProxy
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmPupilActivityPlan
    Inherits Tortenix.CoreV4.frmBase

#Region "Form Variables"

    ''' <summary>
    ''' Guard against re-entry: while True, dgProvision_AfterCellUpdate returns at once. This keeps
    ''' the handler's own cell writes, and the defaults set by InitializeRow, from setting off more
    ''' recalculation.
    ''' </summary>
    Private inAmendDurations As Boolean = False
    ''' <summary>
    ''' Stays True until Display has built the first plan and grid. It is cleared just before
    ''' Modified is raised.
    ''' </summary>
    Private inInitialise As Boolean = True
    Private m_isSchoolCharged As Boolean = False
#End Region

#Region "Form Properties"

    ''' <summary>
    ''' Besides storing m_Modified, setting this turns CreateAndClose and CreateAndNew on or off
    ''' together, so saving is offered only while the flag is True.
    ''' </summary>
    Private Property Modified As Boolean
        Get
            Return m_Modified
        End Get
        Set(value As Boolean)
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
#End Region

#Region "Form Handling"

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Base-class hook that gives m_FunctionKey a default. Display later overwrites it with the key
    ''' the caller passes in.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ActivityPlan"
    End Sub

    Private Sub frmPupilActivityPlan_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Skips the database-backed lookups when the form is opened in the designer.
        If Me.DesignMode Then Return

        htCalendarDate = New Hashtable

        Me.tbManager.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu
        If Not Common.Product Is Nothing Then Me.Icon = StyleManager.Icon

        ' When the parameter is off, the MaxSessions column is hidden. Otherwise it gets a value
        ' list where -1 shows as ∞, 0 shows as NA, and 1 to 40 show as themselves, all as Short
        ' values.
        If Not parameterEducation.tblParameterEducation(Common.ConnectionKey).UseProvisionMaxSessions Then
            Me.dgProvision.DisplayLayout.Bands(0).Columns("MaxSessions").Hidden = True
        Else
            Dim MaxSessionsList As New ValueList
            MaxSessionsList.ValueListItems.Add(CShort(-1), "∞")
            MaxSessionsList.ValueListItems.Add(CShort(0), "NA")
            For i As Int16 = 1 To 40 Step 1
                MaxSessionsList.ValueListItems.Add(i, i)
            Next
            Me.dgProvision.DisplayLayout.Bands(0).Columns("MaxSessions").ValueList = MaxSessionsList
        End If

        ComboLookup.LookupAssessment(Me.cbxAssessment)
        ComboLookup.LookupSubject(Me.cbxSubject)
        ComboLookup.LookupActivity(Me.cbxActivity, "T")
        ComboLookup.LookupRemission(Me.cbxTuitionRemission)
        ComboLookup.LookupSubsidy(Me.cbxSubsidy)
        ComboLookup.LookupProvisionType(Me.cbxProvisionType) 'Only used for the setting of provision type back when we open a form to edit an existing activity plan

        ComboLookup.LookupActivityRate(Me.cbxActivityRate, "P", False)

        ComboLookup.LookupTeacher(Me.cbxTeacher)

        ComboLookup.LookupBillingType(Me.cbxBillingType)

        ' Starts empty on every load of the form.
        AddedActivityPlanList = New List(Of tblActivityPlan)
    End Sub

#End Region

#Region "Private Functions"
    ''' <summary>
    ''' For owner type "T", the Teacher column is hidden. For any other owner, the teacher combo is
    ''' reloaded with the extra True argument. The provision type controls are shown in both cases.
    ''' </summary>
    Private Sub setFormLayout(ByVal ByPupilPayer As Boolean)
        If m_ownerType = "T" Then
            'MultiPupil
            Me.dgProvision.DisplayLayout.Bands(0).Columns("Teacher").Hidden = True
            Me.cbxProvisionType.Visible = True
            Me.lblProvisionType.Visible = True
        Else
            'Individual pupil
            ComboLookup.LookupTeacher(Me.cbxTeacher, True)

            Me.cbxProvisionType.Visible = True
            Me.lblProvisionType.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Entry point after construction. The order of the steps matters: the owner fields must be set
    ''' before setFormLayout, and the default provision type must be set before
    ''' CreateBlankActivityPlan reads the combo and builds the provisions.
    ''' </summary>
    Public Sub Display(ByVal FunctionKey As String, ByVal ownerType As String, ByVal ownerId As Guid, ByVal ownerName As String, ByVal AcademicYear As Integer, ByVal DefaultProvisionType As Guid, ByVal tblActivityPlanList As List(Of tblActivityPlan), ByVal tblPupilTuitionList As List(Of tblPupilTuition), ByVal tblDiaryVenueList As List(Of tblDiaryVenue))

        ComboLookup.LookupProvisionType(Me.cbxProvisionType)

        m_AcademicYear = AcademicYear

        m_FunctionKey = FunctionKey
        m_ownerId = ownerId
        m_ownerName = ownerName
        m_ownerType = ownerType
        m_tblActivityPlanList = tblActivityPlanList
        m_tblPupilTuitionList = tblPupilTuitionList
        m_tblDiaryVenueList = tblDiaryVenueList

        ' Both tables are keyed by provision id and filled with Add by
        ' CreateProvisionsForEachTerm. Add throws on a duplicate key, so the tables start empty
        ' here.
        m_htDefaultSessions = New Hashtable
        m_htDefaultMaxSessions = New Hashtable
        chkAutoDiarise.Checked = True

        setFormLayout()
        addhandlers()

        ' An empty Guid skips the lookup and leaves m_tblProvisionType as it was.
        ' CreateProvisionsForEachTerm dereferences it, so the plan can only be built once a
        ' provision type is known.
        If DefaultProvisionType <> Guid.Empty Then
            Using provBO As New ProvisionType(Common.ConnectionKey)
                m_tblProvisionType = provBO.GetProvisionType(DefaultProvisionType)
            End Using

            If Not m_tblProvisionType Is Nothing Then
                Me.cbxProvisionType.Value = DefaultProvisionType
            End If
        End If


        Me.TortenixCoachRoute1.Display(Nothing, Nothing)

        Me.lblTitle.Text = m_ownerName
        ' Reads cbxProvisionType.Value, so the combo must already hold the default type set above.
        CreateBlankActivityPlan()

        UpdateProvisionGrid()

        inInitialise = False

        ' Raised straight after the first build, so both save tools are on from the start.
        Modified = True

        ' A search form opens once the plan exists, and its SearchCompleted event goes to
        ' Searchfrm_SearchComplete. The product key is compared in lower case and decides whether
        ' payers are included in the search.
        Dim Searchfrm As New frmSearch

        AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete

        If Common.Product.Key.ToString.ToLower = "ensemblemanager" Then
            Searchfrm.Display(frmSearch.SearchType.Pupil, False, False)
        Else
            Searchfrm.Display(frmSearch.SearchType.PupilAndPupilPayer, False, False)
        End If

    End Sub

    ''' <summary>
    ''' Called once per Display. Each of these control changes marks the form as modified, except
    ''' the two check boxes, which have their own handlers.
    ''' </summary>
    Private Sub addhandlers()
        AddHandler cbxSubsidy.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxTuitionRemission.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxSubject.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxActivityRate.ValueChanged, AddressOf FormDataChanged
        AddHandler txtNotes.TextChanged, AddressOf FormDataChanged
        AddHandler cbxAssessment.ValueChanged, AddressOf FormDataChanged
        AddHandler chkSubsidy.CheckedChanged, AddressOf chkSubsidy_CheckedChanged
        AddHandler chkTuitionRemission.CheckedChanged, AddressOf chkTuitionRemission_CheckedChanged
        AddHandler Me.TortenixCoachRoute1.FormDataChanged, AddressOf FormDataChanged
    End Sub

    Private Sub FormDataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modified = True
    End Sub

    ''' <summary>
    ''' Keeps each row consistent: OrderedDuration = NoOfSessions × SessionDuration, and
    ''' TeacherDuration follows OrderedDuration. Whichever of the three is edited, a missing value
    ''' is derived from the other two. The guard is held during the Select so that these writes do
    ''' not re-enter.
    ''' </summary>
    Private Sub dgProvision_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgProvision.AfterCellUpdate
        If inAmendDurations Then Exit Sub

        inAmendDurations = True
        Dim provcol As String = e.Cell.Column.Key
        Select Case provcol
            Case "NoOfSessions"
                ' Zero sessions clears all three durations on the row.
                If e.Cell.Value = 0 Then
                    e.Cell.Row.Cells("OrderedDuration").Value = 0
                    e.Cell.Row.Cells("TeacherDuration").Value = 0
                    e.Cell.Row.Cells("SessionDuration").Value = 0
                Else
                    'Check that MaxSessions is not less than NoOfSessions
                    If parameterEducation.tblParameterEducation(Common.ConnectionKey).UseProvisionMaxSessions Then
                        ' Only a positive MaxSessions is a limit; -1 (∞) and 0 (NA) are skipped.
                        ' For example, with MaxSessions 10, entering 12 sessions raises
                        ' MaxSessions to 12.
                        If e.Cell.Row.Cells("MaxSessions").Value > 0 AndAlso e.Cell.Row.Cells("MaxSessions").Value < e.Cell.Value Then
                            e.Cell.Row.Cells("MaxSessions").Value = e.Cell.Value
                        End If
                    End If
                    'If the session duration has been entered, then calculate the ordered duration
                    If e.Cell.Row.Cells("SessionDuration").Value <> 0 Then
                        ' The session duration wins when it is set. For example, 10 sessions × 20
                        ' gives 200 for both ordered and teacher duration.
                        e.Cell.Row.Cells("OrderedDuration").Value = e.Cell.Value * e.Cell.Row.Cells("SessionDuration").Value
                        e.Cell.Row.Cells("TeacherDuration").Value = e.Cell.Value * e.Cell.Row.Cells("SessionDuration").Value
                    Else
                        'If the ordered duration has been entered then calculate the session duration
                        If e.Cell.Row.Cells("OrderedDuration").Value <> 0 Then
                            ' With no session duration but an ordered total, the total is split
                            ' across sessions. For example, 200 / 8 sessions gives 25.
                            e.Cell.Row.Cells("SessionDuration").Value = e.Cell.Row.Cells("OrderedDuration").Value / e.Cell.Value
                        End If
                    End If

                    'rdbDaily is checked then calculate end date
                    If rdoDaily.Checked Then
                        ' For daily plans, the end date is the start date plus one day per
                        ' session. For example, 5 sessions move the end date 5 days past the
                        ' start.
                        e.Cell.Row.Cells("EndDate").Value = CDate(e.Cell.Row.Cells("StartDate").Value).AddDays(CDbl(e.Cell.Value))
                    End If
                End If

            ' Lowering MaxSessions below the current count pulls NoOfSessions down to match and
            ' recomputes the totals. For example, 10 sessions × 20 with MaxSessions set to 8 gives
            ' 8 sessions and 160.
            Case "MaxSessions"
                'Check Max Sessions is >= NoOfSessions
                If e.Cell.Value < e.Cell.Row.Cells("NoOfSessions").Value AndAlso e.Cell.Value > 0 Then
                    e.Cell.Row.Cells("NoOfSessions").Value = e.Cell.Value
                    e.Cell.Row.Cells("OrderedDuration").Value = e.Cell.Row.Cells("NoOfSessions").Value * e.Cell.Row.Cells("SessionDuration").Value
                    e.Cell.Row.Cells("TeacherDuration").Value = e.Cell.Row.Cells("NoOfSessions").Value * e.Cell.Row.Cells("SessionDuration").Value
                End If

            Case "OrderedDuration"
                If e.Cell.Value = 0 Then
                    e.Cell.Row.Cells("NoOfSessions").Value = 0
                    e.Cell.Row.Cells("TeacherDuration").Value = 0
                    e.Cell.Row.Cells("SessionDuration").Value = 0
                Else
                    'If the No of Sessions has been entered, then calculate the session
                    If e.Cell.Row.Cells("NoOfSessions").Value <> 0 Then
                        ' Sessions already entered take precedence. For example, 300 ordered over
                        ' 10 sessions gives a session duration of 30.
                        e.Cell.Row.Cells("SessionDuration").Value = e.Cell.Value / e.Cell.Row.Cells("NoOfSessions").Value
                    Else
                        'If the No of Sessions has NOT been entered but the session duration has then calculate the No of Sessions
                        If e.Cell.Row.Cells("SessionDuration").Value <> 0 Then
                            ' Otherwise the session count is derived. For example, 300 / 30 gives
                            ' 10 sessions.
                            e.Cell.Row.Cells("NoOfSessions").Value = e.Cell.Value / e.Cell.Row.Cells("SessionDuration").Value
                        End If
                    End If
                    ' In this branch the teacher duration always takes the new ordered total.
                    e.Cell.Row.Cells("TeacherDuration").Value = e.Cell.Value
                End If

            Case "SessionDuration"
                If e.Cell.Value = 0 Then
                    e.Cell.Row.Cells("OrderedDuration").Value = 0
                    e.Cell.Row.Cells("TeacherDuration").Value = 0
                    e.Cell.Row.Cells("SessionDuration").Value = 0
                Else
                    'If no of sessions has been entered, then calculate the ordered duration

                    If e.Cell.Row.Cells("NoOfSessions").Value <> 0 Then
                        ' For example, a session duration of 25 with 8 sessions gives 200 for both
                        ' totals.
                        e.Cell.Row.Cells("OrderedDuration").Value = e.Cell.Value * e.Cell.Row.Cells("NoOfSessions").Value
                        e.Cell.Row.Cells("TeacherDuration").Value = e.Cell.Value * e.Cell.Row.Cells("NoOfSessions").Value
                    Else
                        'If no of sessions has NOT been entered, but the ordered duration has, then calculate the no of sessions
                        If e.Cell.Row.Cells("OrderedDuration").Value <> 0 Then
                            e.Cell.Row.Cells("NoOfSessions").Value = e.Cell.Row.Cells("OrderedDuration").Value / e.Cell.Value

                        End If

                    End If

                End If

            ' Copies the value only to rows below the edited one; earlier rows keep their own
            ' values.
            Case "Teacher", "StartTime"
                'Copy down only
                Dim dr As UltraGridRow
                For Each dr In dgProvision.Rows
                    If dr.Index > e.Cell.Row.Index Then
                        dr.Cells(e.Cell.Column.Key).Value = e.Cell.Value
                    End If
                Next

            Case "StartDay"
                ' A StartDay of 0 clears the start time on this row and on every later row, as
                ' well as copying the 0 down.
                If e.Cell.Value = 0 Then
                    e.Cell.Row.Cells("StartTime").Value = DBNull.Value
                    Dim dr As UltraGridRow
                    For Each dr In dgProvision.Rows
                        If dr.Index > e.Cell.Row.Index Then
                            dr.Cells(e.Cell.Column.Key).Value = e.Cell.Value
                            dr.Cells("StartTime").Value = DBNull.Value

                        End If
                    Next

                Else
                    Dim dr As UltraGridRow
                    For Each dr In dgProvision.Rows
                        If dr.Index > e.Cell.Row.Index Then
                            dr.Cells(e.Cell.Column.Key).Value = e.Cell.Value
                        End If
                    Next

                End If

        End Select
        ' The guard is released before the copy below. As a result, each value written into
        ' another row fires this handler again for that row and recalculates its totals from its
        ' own session count. Because those rows are not row 0, they do not copy any further.
        inAmendDurations = False

        ' Only edits on the first row spread to every other data row. For example, setting row 0's
        ' SessionDuration to 30 sets 30 on each other row, and each of those rows then recomputes
        ' OrderedDuration from its own NoOfSessions.
        If e.Cell.Column.Key = "OrderedDuration" Or e.Cell.Column.Key = "SessionDuration" Then
            If e.Cell.Row.Index = 0 Then
                For Each dr As UltraGridRow In dgProvision.DisplayLayout.Bands("tblProvision").GetRowEnumerator(GridRowType.DataRow)
                    If dr.Index <> 0 Then
                        dr.Cells(e.Cell.Column.Key).Value = e.Cell.Value
                    End If
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' DeleteProvision is offered only while a row is active.
    ''' </summary>
    Private Sub dgProvision_AfterRowActivate(sender As Object, e As EventArgs) Handles dgProvision.AfterRowActivate
        If dgProvision.ActiveRow Is Nothing Then
            tbManager.Tools("DeleteProvision").SharedProps.Enabled = False
        Else
            tbManager.Tools("DeleteProvision").SharedProps.Enabled = True
        End If
    End Sub

    Private Sub dgProvision_BeforeCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeCellUpdateEventArgs) Handles dgProvision.BeforeCellUpdate
        Dim provcol As String = e.Cell.Column.Key
        Select Case provcol
        End Select
    End Sub

    ''' <summary>
    ''' The cell button on OrderedDuration opens the duration dialog with the row's current values
    ''' converted to Short. CShort throws if a cell holds DBNull or a value outside the Short range.
    ''' </summary>
    Private Sub dgProvision_ClickCellButton(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgProvision.ClickCellButton
        Dim provcol As String = e.Cell.Column.Key

        Select Case provcol
            Case "OrderedDuration"
                Dim provisonDuraiton As New frmProvisonDuration
                ' AddressOf binds whichever ProvisionDurationSelect_Complete overload matches the
                ' event's delegate signature.
                AddHandler provisonDuraiton.ProvisionDurationSelected, AddressOf ProvisionDurationSelect_Complete
                provisonDuraiton.Display(CStr(e.Cell.Row.Cells("ProvisionDsc").Value), _
                                  CShort(e.Cell.Row.Cells("NoOfSessions").Value), _
                                  CShort(e.Cell.Row.Cells("SessionDuration").Value), _
                                  CShort(e.Cell.Row.Cells("OrderedDuration").Value), _
                                  CShort(e.Cell.Row.Cells("TeacherDuration").Value))
        End Select
    End Sub

    ''' <summary>
    ''' Writes to the active row, so there must be one. Each write fires AfterCellUpdate in turn,
    ''' and the final OrderedDuration write also resets TeacherDuration to that total.
    ''' </summary>
    Private Sub ProvisionDurationSelect_Complete(ByVal NoOfSessions As Integer, ByVal SessionDuration As Integer, ByVal OrderedDuration As Integer)
        Dim dr As UltraGridRow
        dr = dgProvision.ActiveRow
        dr.Cells("NoOfSessions").Value = NoOfSessions
        dr.Cells("SessionDuration").Value = SessionDuration
        dr.Cells("OrderedDuration").Value = OrderedDuration
        dr = Nothing
    End Sub

    ''' <summary>
    ''' Same as the other overload, but TeacherDuration is written last. It therefore keeps the
    ''' dialog's value instead of the one copied from OrderedDuration.
    ''' </summary>
    Private Sub ProvisionDurationSelect_Complete(ByVal NoOfSessions As Integer, ByVal SessionDuration As Integer, ByVal OrderedDuration As Integer, ByVal TeacherDuration As Integer)
        Dim dr As UltraGridRow
        dr = dgProvision.ActiveRow
        dr.Cells("NoOfSessions").Value = NoOfSessions
        dr.Cells("SessionDuration").Value = SessionDuration
        dr.Cells("OrderedDuration").Value = OrderedDuration
        dr.Cells("TeacherDuration").Value = TeacherDuration
        dr = Nothing

    End Sub

    ''' <summary>
    ''' Only rows seen for the first time get defaults: 10 sessions × 20 = 200 ordered and teacher
    ''' minutes. The guard stops these writes from setting off recalculation.
    ''' </summary>
    Private Sub dgProvision_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dgProvision.InitializeRow
        If Not e.ReInitialize Then
            inAmendDurations = True
            e.Row.Cells("NoOfSessions").Value = 10
            e.Row.Cells("OrderedDuration").Value = 200
            e.Row.Cells("TeacherDuration").Value = 200
            e.Row.Cells("SessionDuration").Value = 20
            inAmendDurations = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the chosen teacher to every data row whose StartDate is later than the active row's.
    ''' Rows with the same start date, including the active row itself, are left unchanged.
    ''' </summary>
    Private Sub cbxTeacher_RowSelected(sender As Object, e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cbxTeacher.RowSelected
        If Not Me.cbxTeacher.Value Is Nothing AndAlso Not dgProvision.ActiveRow Is Nothing Then
            Dim dr As UltraGridRow
            For Each dr In dgProvision.DisplayLayout.Bands("tblProvision").GetRowEnumerator(GridRowType.DataRow)
                If dr.Cells("StartDate").Value > dgProvision.ActiveRow.Cells("StartDate").Value Then
                    dr.Cells("Teacher").Value = cbxTeacher.Value
                End If
            Next
        End If

    End Sub

    Private Sub tbManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key

            Case "CreateAndClose"
                ' Modified is cleared before Close, and the form closes only if SaveDetail returns
                ' True.
                If SaveDetail() Then
                    Modified = False
                    Me.Close()
                End If

            Case "CreateAndNew"
                ' After a successful save, the current plan is replaced by a new blank one built
                ' from the current combo values.
                If SaveDetail() Then 'Recover form rather than close it 
                    CreateBlankActivityPlan()
                End If

            Case "AddProvisionforEachTerm"
                CreateProvisionsForEachTerm()

            Case "AddSingleProvision"
                CreateXtraProvision()

            Case "DeleteProvision"
                ' Nothing happens without a selection. After a delete, the tool stays off until
                ' another row becomes active.
                If Me.dgProvision.Selected.Rows.Count = 0 Then
                    Exit Sub
                Else
                    dgProvision.DeleteSelectedRows()
                    tbManager.Tools("DeleteProvision").SharedProps.Enabled = False
                End If

        End Select
    End Sub
#End Region

#Region "Create Activity Plans"

    ''' <summary>
    ''' Each call replaces m_tblActivityPlan with a new object. The CType to Guid needs the
    ''' provision type combo to hold a value.
    ''' </summary>
    Private Sub CreateBlankActivityPlan()
        m_tblActivityPlan = New tblActivityPlan
        m_tblActivityPlan.ProvisionType = CType(Me.cbxProvisionType.Value, Guid)

        ' For owner type "T", there is no venue contact, and the venue control is shown without an
        ' owner. For other owners, the owner becomes the venue contact.
        If m_ownerType = "T" Then
            m_tblActivityPlan.CustomerContactID = Nothing
            m_tblActivityPlan.VenueContactID = Nothing
            Me.dgProvision.DisplayLayout.Bands(0).Columns("Teacher").Hidden = True
            TortenixVenue1.Display()
        Else
            TortenixVenue1.Display(m_ownerType, m_ownerId, "")
            m_tblActivityPlan.CustomerContactID = Nothing
            m_tblActivityPlan.VenueContactID = m_ownerId
        End If

        m_tblActivityPlan.ActivityRate1 = Me.cbxActivityRate.Value
        '=====Save charge basis=====

        Dim IsPupilCharged? As Boolean = Nothing
        If IsPupilCharged.GetValueOrDefault Then
            m_tblActivityPlan.ChargeBasis = "P"
        Else
            m_tblActivityPlan.ChargeBasis = "T"
        End If

        '=============================
        m_tblActivityPlan.Activity = Me.cbxActivity.Value
        m_tblActivityPlan.ActivityPlanDsc = Me.cbxActivity.Text
        ' Weekly is the default, so edits to NoOfSessions do not move end dates.
        Me.rdoWeekly.Checked = True

        ' Removing before adding means repeated calls, for example through CreateAndNew, leave
        ' exactly one subscription.
        RemoveHandler Me.cbxProvisionType.ValueChanged, AddressOf cbxProvisionType_ValueChanged
        AddHandler Me.cbxProvisionType.ValueChanged, AddressOf cbxProvisionType_ValueChanged

        CreateProvisionsForEachTerm()
    End Sub

    ''' <summary>
    ''' Adds one provision for each period of the current provision type and academic year. An empty
    ''' lookup adds nothing and leaves the grid binding as it was.
    ''' </summary>
    Private Sub CreateProvisionsForEachTerm()
        Dim thisProvision As tblProvision = Nothing

        Dim ProvisionPeriods As List(Of dtoProvisionPeriodLookup)
        Using provBO As New ProvisionType(Common.ConnectionKey)
            ProvisionPeriods = provBO.ProvisionPeriodLookup(m_tblProvisionType.ProvisionType, m_AcademicYear)
        End Using
        If ProvisionPeriods.Count = 0 Then Exit Sub

        'Create provisions
        For Each pp As dtoProvisionPeriodLookup In ProvisionPeriods

            thisProvision = New tblProvision
            With thisProvision
                .ProvisionDsc = pp.ProvisionPeriodDsc
                .StartDate = pp.FromDate
                .EndDate = pp.ToDate
                .ProvisionPeriod = pp.ID
                Me.m_tblActivityPlan.tblProvisions.Add(thisProvision)
                ' Records each period's default session counts under the provision's key for
                ' UpdateDefaultNoOfSessions. Add throws if a key is already present.
                m_htDefaultSessions.Add(thisProvision.Provision, pp.DefaultSessions)
                m_htDefaultMaxSessions.Add(thisProvision.Provision, pp.DefaultMaxSessions)
            End With
        Next

        ' Rebinding makes the grid initialise the new rows, and the 10/20/200 defaults from
        ' InitializeRow apply. UpdateDefaultNoOfSessions runs after that.
        bsProvision.DataSource = Me.m_tblActivityPlan.tblProvisions
        Me.dgProvision.DataSource = bsProvision
        UpdateDefaultNoOfSessions()
    End Sub

    ''' <summary>
    ''' Adds one provision with no provision period and rebinds the grid. It then finds the new row
    ''' by its Provision value and applies the provision type defaults, so m_tblProvisionType must
    ''' be set.
    ''' </summary>
    Private Sub CreateXtraProvision()
        Dim newProvision As New tblProvision
        newProvision.ProvisionDsc = "Single Provision"
        newProvision.ActivityPlan = Me.m_tblActivityPlan.ActivityPlan

        Me.m_tblActivityPlan.tblProvisions.Add(newProvision)
        bsProvision.DataSource = Me.m_tblActivityPlan.tblProvisions
        Me.dgProvision.DataSource = bsProvision

        Dim NoOfSessions As Integer = Me.m_tblProvisionType.DefaultSessions
        'set the first provision NoOfSessions and end date
        For Each dr As UltraGridRow In dgProvision.Rows
            If CType(dr.Cells("Provision").Value, Guid) = newProvision.Provision Then
                'row is new provision
                dr.Cells("NoOfSessions").Value = NoOfSessions
                refreshProvisionEndDates(dr)
                ' SessionDuration is written after NoOfSessions, so AfterCellUpdate derives the
                ' totals from both. For example, 10 default sessions with a default duration of 30
                ' gives 300.
                dr.Cells("SessionDuration").Value = Me.m_tblProvisionType.DefaultDuration
            End If
        Next
    End Sub

#End Region

End Class
