' Builds and edits an activity plan's provisions (its dated periods), which are shown in
' dgProvision through bsProvision, bound to m_tblActivityPlan.tblProvisions.
' CreateBlankActivityPlan resets the plan and calls CreateProvisionsForEachTerm to add one
' provision per period; rows added later come from CreateXtraProvision. Binding the list raises
' InitializeRow, which seeds default durations and calls UpdateCharge. The duration dialog
' callbacks also call UpdateCharge after writing their values back. The handlers share the form's
' fields m_tblActivityPlan, m_tblProvisionType, m_ActivityType, m_ownerType and m_ChargeMissing,
' so m_tblProvisionType and m_AcademicYear must be set before any provisions are created.
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy
Imports Tortenix.Manager.DataObject
Imports Tortenix.Manager.DataProxy
Imports Zendevio.Models

Partial Public Class frmActivityPlan
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' Computes the charge for one provision row and stores it in the row's bound tblProvision. It
    ''' only does so when a non-empty activity rate is chosen, the product key is not
    ''' "ensemblemanager", and the activity is a group or centre activity. After one failed rate
    ''' lookup, m_ChargeMissing makes every later call return at once, so the error message appears
    ''' only once.
    ''' </summary>
    Private Sub UpdateCharge(ByVal dr As Infragistics.Win.UltraWinGrid.UltraGridRow)
        If cbxActivityRate.Value IsNot Nothing Then
            Dim ActivityRateID As Guid
            ActivityRateID = cbxActivityRate.Value
            If ActivityRateID <> Guid.Empty Then
                If Common.Product.Key.ToString.ToLower <> "ensemblemanager" Then
                    If m_ActivityType = Schedule.ActivityType.GroupActivity OrElse _
                        m_ActivityType = Schedule.ActivityType.CentreActivity Then
                        If m_ChargeMissing Then
                            Exit Sub    'Don't bother trying to regenerate charges after one rate go missing
                        End If
                        ' The row's ListObject is the tblProvision it is bound to; the implicit
                        ' conversion needs the grid to be bound to tblProvisions, as
                        ' CreateProvisionsForEachTerm and CreateXtraProvision arrange.
                        Dim prov As tblProvision = dr.ListObject
                        Dim fundingID As Guid = Guid.Empty
                        ' For owner type "S" the funding already held in m_funding is used.
                        ' Otherwise it is looked up: the first general funding entry when no venue
                        ' is chosen, or the funding tied to the selected venue contact.
                        Select Case m_ownerType
                            Case "S"
                                'If its an school Activity then me already have the right funding - see Display procedure
                                fundingID = m_funding
                            Case Else
                                Using dbFund As Funding = New Funding(Common.ConnectionKey)
                                    If cbxVenue.Value Is Nothing Then
                                        ' Takes element 0 of the lookup, so at least one funding
                                        ' entry must exist.
                                        fundingID = dbFund.FundingLookup(False)(0).ID
                                    Else
                                        fundingID = dbFund.GetFundingByVenueContactID(cbxVenue.Value)
                                    End If
                                End Using
                        End Select

                        Dim strPrice As String = ""
                        ' These locals, together with dblCharge, are handed to the charge
                        ' calculation, and dblCharge is read back afterwards as the provision
                        ' cost.
                        Dim cSessDur As Integer = 1

                        Dim dblCharge As Double

                        Dim sCostCalc As String = ""
                        Dim sCalcMeth As String = ""

                        Dim cParameterFinance As tblParameterFinance
                        cParameterFinance = ParameterFinance.tblParameterFinance(Common.ConnectionKey)

                        ' The calculation receives the rate, funding, provision start date,
                        ' session duration, number of sessions and the total ordered duration
                        ' (NoOfSessions × OrderedDuration, e.g. 10 × 200 = 2000 with
                        ' InitializeRow's defaults). It also gets both descriptions and the
                        ' finance parameters, and returns whether a rate was found.
                        Using oProxy As CalculateCharges = New CalculateCharges(Common.ConnectionKey)
                            Dim fFoundRate As Boolean = oProxy.GetActivityRateCharge(cbxActivityRate.Value, _
                                fundingID, _
                                prov.StartDate, _
                                dr.Cells("SessionDuration").Value, _
                                dblCharge, _
                                strPrice, _
                                sCostCalc, _
                                sCalcMeth, _
                                dr.Cells("NoOfSessions").Value, _
                                cSessDur, _
                                dr.Cells("NoOfSessions").Value * dr.Cells("OrderedDuration").Value, _
                                txtDescription.Text, _
                                prov.ProvisionDsc, _
                                cParameterFinance)

                            ' The cost is assigned before the found check, so a failed lookup
                            ' still writes whatever dblCharge holds. On failure, sCostCalc
                            ' supplies the message text.
                            prov.ProvisionCost = dblCharge
                            If Not fFoundRate Then
                                CoreFunctions.ShowErrorMessage(sCostCalc, "Get Activity Rate Charge")
                                m_ChargeMissing = True
                            End If
                        End Using
                    End If
                End If
            End If
        End If
    End Sub



    ''' <summary>
    ''' Enables DeleteProvision only while the grid has an active row.
    ''' </summary>
    Private Sub dgProvision_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgProvision.AfterRowActivate
        If dgProvision.ActiveRow Is Nothing Then
            tbManager.Tools("DeleteProvision").SharedProps.Enabled = False
        Else
            tbManager.Tools("DeleteProvision").SharedProps.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Runs before an edited cell value is committed; setting e.Cancel keeps the old value.
    ''' </summary>
    Private Sub dgProvision_BeforeCellUpdate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeCellUpdateEventArgs) Handles dgProvision.BeforeCellUpdate
        Select Case e.Cell.Column.Key
            Case "StartTime"
                ' Unless the plan is daily, a start time can only be entered once the row's
                ' StartDay is non-zero.
                If Not rdoDaily.Checked Then
                    If Not e.NewValue Is DBNull.Value Then
                        If e.Cell.Row.Cells("StartDay").Value = 0 Then
                            ShowErrorMessage("You need to select the lesson day before selecting the lesson time.", "Activity Plan")
                            e.Cancel = True
                        End If
                    End If
                End If
            Case "Teacher"
                ' A typed-in value is not a Guid, so only teachers picked from the dropdown list
                ' are accepted.
                If Not e.NewValue.GetType() Is GetType(Guid) Then
                    ShowErrorMessage("Please select a teacher from the list", "Activity Plan")
                    e.Cancel = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The button on the OrderedDuration cell opens the duration dialog for the row. Allowance
    ''' plans subscribe to TeacherDurationSelected and pass four values. Other plans subscribe to
    ''' ProvisionDurationSelected and also pass TeacherDuration. AddressOf picks the overload of
    ''' ProvisionDurationSelect_Complete that matches each event's delegate.
    ''' </summary>
    Private Sub dgProvision_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles dgProvision.ClickCellButton
        Select Case e.Cell.Column.Key
            Case "OrderedDuration"
                Dim fm As New frmProvisonDuration

                If m_ActivityType = Schedule.ActivityType.Allowance Then
                    AddHandler fm.TeacherDurationSelected, AddressOf ProvisionDurationSelect_Complete
                    fm.Display(CStr(e.Cell.Row.Cells("ProvisionDsc").Value), CShort(e.Cell.Row.Cells("NoOfSessions").Value), CShort(e.Cell.Row.Cells("SessionDuration").Value), CShort(e.Cell.Row.Cells("OrderedDuration").Value))
                Else
                    AddHandler fm.ProvisionDurationSelected, AddressOf ProvisionDurationSelect_Complete
                    fm.Display(CStr(e.Cell.Row.Cells("ProvisionDsc").Value), CShort(e.Cell.Row.Cells("NoOfSessions").Value), CShort(e.Cell.Row.Cells("SessionDuration").Value), CShort(e.Cell.Row.Cells("OrderedDuration").Value), CShort(e.Cell.Row.Cells("TeacherDuration").Value))
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Writes the dialog's values into the active row and recalculates its charge. This relies on
    ''' the active row still being the row the dialog was opened for.
    ''' </summary>
    Private Sub ProvisionDurationSelect_Complete(ByVal NoOfSessions As Integer, ByVal SessionDuration As Integer, ByVal OrderedDuration As Integer)
        With dgProvision.ActiveRow
            .Cells("NoOfSessions").Value = NoOfSessions
            .Cells("SessionDuration").Value = SessionDuration
            .Cells("OrderedDuration").Value = OrderedDuration
        End With
        UpdateCharge(dgProvision.ActiveRow)
    End Sub

    ''' <summary>
    ''' Same as the three-value overload, but also writes back the teacher duration.
    ''' </summary>
    Private Sub ProvisionDurationSelect_Complete(ByVal NoOfSessions As Integer, ByVal SessionDuration As Integer, ByVal OrderedDuration As Integer, ByVal TeacherDuration As Integer)
        With dgProvision.ActiveRow
            .Cells("NoOfSessions").Value = NoOfSessions
            .Cells("SessionDuration").Value = SessionDuration
            .Cells("OrderedDuration").Value = OrderedDuration
            .Cells("TeacherDuration").Value = TeacherDuration
        End With
        UpdateCharge(dgProvision.ActiveRow)
    End Sub

    ''' <summary>
    ''' Defaults are seeded only on a row's first initialization, not on ReInitialize, so refreshes
    ''' never overwrite user-entered durations.
    ''' </summary>
    Private Sub dgProvision_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dgProvision.InitializeRow
        If Not e.ReInitialize Then
            ' inAmendDurations is True only while the four default values are written, and is
            ' cleared before the charge is recalculated.
            inAmendDurations = True
            e.Row.Cells("NoOfSessions").Value = 10
            e.Row.Cells("OrderedDuration").Value = 200
            e.Row.Cells("TeacherDuration").Value = 200
            e.Row.Cells("SessionDuration").Value = 20
            inAmendDurations = False
            UpdateCharge(e.Row)
        End If
    End Sub

    ''' <summary>
    ''' Copies the chosen activity's text into the description, but only for items picked from the
    ''' list and not while the form is initialising.
    ''' </summary>
    Private Sub cbxActivity_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxActivity.ValueChanged
        If Not inInitialise AndAlso cbxActivity.IsItemInList Then
            txtDescription.Text = cbxActivity.Text
        End If
    End Sub

    ''' <summary>
    ''' Start dates are compared rather than grid positions, so the teacher is passed on correctly
    ''' however the rows are sorted.
    ''' </summary>
    Private Sub cbxTeacher_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cbxTeacher.RowSelected
        If Not cbxTeacher.Value Is Nothing AndAlso Not dgProvision.ActiveRow Is Nothing Then
            For Each oRow As UltraGridRow In dgProvision.DisplayLayout.Bands("tblProvision").GetRowEnumerator(GridRowType.DataRow)
                ' Only provisions starting strictly after the active row's get the teacher. The
                ' active row and earlier rows keep theirs; with no active row nothing is copied.
                If oRow.Cells("StartDate").Value > dgProvision.ActiveRow.Cells("StartDate").Value Then
                    oRow.Cells("Teacher").Value = cbxTeacher.Value
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Toolbar dispatch. Both Create commands act only after SaveDetail succeeds. CreateAndClose
    ''' clears Modified before closing. CreateAndNew starts a blank plan and refreshes the provision
    ''' grid.
    ''' </summary>
    Private Sub tbManager_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key
            Case "CreateAndClose"
                If SaveDetail() = True Then
                    Modified = False
                    Close()
                End If
            Case "CreateAndNew"
                If SaveDetail() = True Then
                    CreateBlankActivityPlan()
                    UpdateProvisionGrid()
                End If
            Case "AddProvisionforEachTerm"
                CreateProvisionsForEachTerm()
            Case "AddSingleProvision"
                CreateXtraProvision()
            Case "DeleteProvision"
                ' After deleting, the button stays disabled until AfterRowActivate enables it
                ' again for a new active row.
                If dgProvision.Selected.Rows.Count <> 0 Then
                    dgProvision.DeleteSelectedRows()
                    tbManager.Tools("DeleteProvision").SharedProps.Enabled = False
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Replaces m_tblActivityPlan with a new, fully tracked plan dated today, copying the provision
    ''' and billing types. It then sets the customer and venue contacts from the owner and activity
    ''' type. Finally it fills in activity and description, resets the form fields to weekly with
    ''' empty notes, and generates the term provisions.
    ''' </summary>
    Private Sub CreateBlankActivityPlan()
        m_tblActivityPlan = New tblActivityPlan()
        m_tblActivityPlan.StartTrackingAll()
        m_tblActivityPlan.StartDate = Now.Date
        m_tblActivityPlan.ProvisionType = m_tblProvisionType.ProvisionType
        m_tblActivityPlan.BillingType = cbxBillingType.Value

        Using sProx As New Schedule(Common.ConnectionKey)
            ' For owner "T", both contacts start as Nothing. A school activity not paid by the
            ' pupil payer bills the venue chosen in cbxVenue, with the owner as venue contact;
            ' when it is paid by the pupil payer, both stay Nothing.
            If m_ownerType = "T" Then
                'This activity plan is being created from the teacher dashboard
                m_tblActivityPlan.CustomerContactID = Nothing
                m_tblActivityPlan.VenueContactID = Nothing

                Select Case m_ActivityType
                    Case Schedule.ActivityType.SchoolActivity

                        If rdoByPupilPayer.Checked Then

                        Else
                            m_tblActivityPlan.CustomerContactID = cbxVenue.Value
                            m_tblActivityPlan.VenueContactID = m_ownerId
                        End If
                        TortenixVenue1.Display("S", cbxVenue.Value, "")

                    Case Schedule.ActivityType.GroupActivity

                        TortenixVenue1.Display("G", cbxVenue.Value, cbxVenue.Text)

                    Case Schedule.ActivityType.ExperienceActivity

                    Case Schedule.ActivityType.CentreActivity

                        TortenixVenue1.Display("C", cbxVenue.Value, "")

                    Case Schedule.ActivityType.Allowance

                End Select
            Else
                ' For any other owner, the venue panel shows the owner itself, and group
                ' activities also show the owner's name.
                If m_ActivityType = Schedule.ActivityType.GroupActivity Then
                    TortenixVenue1.Display(m_ownerType, m_ownerId, m_ownerName)
                Else
                    TortenixVenue1.Display(m_ownerType, m_ownerId, "")
                End If

                ' Example: owner "S", a school activity, pupil payer unchecked gives customer =
                ' venue = m_ownerId. A group activity sets GroupID and venue to the owner. Any
                ' other case leaves the customer empty and makes the owner the venue.
                If m_ActivityType = Schedule.ActivityType.SchoolActivity And rdoByPupilPayer.Checked = False Then
                    m_tblActivityPlan.CustomerContactID = m_ownerId
                    m_tblActivityPlan.VenueContactID = m_ownerId
                ElseIf m_ActivityType = Schedule.ActivityType.GroupActivity Then
                    m_tblActivityPlan.GroupID = m_ownerId
                    m_tblActivityPlan.VenueContactID = m_ownerId
                    cbxVenue.Value = m_ownerId
                Else
                    m_tblActivityPlan.CustomerContactID = Nothing
                    m_tblActivityPlan.VenueContactID = m_ownerId
                    cbxVenue.Value = m_ownerId
                End If
            End If
        End Using

        m_tblActivityPlan.Activity = cbxActivity.Value
        m_tblActivityPlan.ActivityPlanDsc = cbxActivity.Text
        txtDescription.Text = cbxActivity.Text
        rdoWeekly.Checked = True
        If m_ownerType = "T" Then
            txtCustomerOrderNo.Text = ""
        End If
        txtProvisionNotes.Text = ""

        ' The term provisions are added to the newly created plan, so the plan must be assigned
        ' first.
        CreateProvisionsForEachTerm()
    End Sub

    ''' <summary>
    ''' Fetches the periods defined for the provision type and academic year and adds one
    ''' tblProvision per period, copying its description, dates and period ID. Each period's default
    ''' and maximum session counts are stored in two hashtables keyed by the new provision's ID.
    ''' When no periods come back, nothing is added and the grid binding is left as it was.
    ''' </summary>
    Private Sub CreateProvisionsForEachTerm()
        Dim aProvision As tblProvision = Nothing
        Dim aList As List(Of dtoProvisionPeriodLookup)
        Using dbProvisionType As ProvisionType = New ProvisionType(Common.ConnectionKey)
            aList = dbProvisionType.ProvisionPeriodLookup(m_tblProvisionType.ProvisionType, CShort(m_AcademicYear))
        End Using

        If aList.Count <> 0 Then
            For Each pn As dtoProvisionPeriodLookup In aList
                aProvision = New tblProvision
                aProvision.ProvisionDsc = pn.ProvisionPeriodDsc
                aProvision.StartDate = pn.FromDate
                aProvision.EndDate = pn.ToDate
                aProvision.ProvisionPeriod = pn.ID

                m_tblActivityPlan.tblProvisions.Add(aProvision)
                m_htDefaultSessions.Add(aProvision.Provision, pn.DefaultSessions)
                m_htDefaultMaxSessions.Add(aProvision.Provision, pn.DefaultMaxSessions)
            Next
            ' Rebinding makes the grid raise InitializeRow for the rows, which seeds durations and
            ' charges; default session counts are applied afterwards.
            bsProvision.DataSource = m_tblActivityPlan.tblProvisions
            dgProvision.DataSource = bsProvision
            UpdateDefaultNoOfSessions()
        End If
    End Sub

    ''' <summary>
    ''' Appends one provision that follows the provision with the latest start date and has the same
    ''' length. For example, if that provision spans 121 days from start to end, the new one starts
    ''' the day after its end date and also spans 121 days. With no provisions, it runs from today
    ''' for three months.
    ''' </summary>
    Private Sub CreateXtraProvision()
        Dim oprov As New tblProvision()

        oprov.ProvisionDsc = "Single Provision"
        oprov.ActivityPlan = m_tblActivityPlan.ActivityPlan
        Dim iNoSess As Integer = m_tblProvisionType.DefaultSessions
        Dim dLastProv As tblProvision = m_tblActivityPlan.tblProvisions.OrderByDescending(Function(O) O.StartDate).FirstOrDefault
        If dLastProv Is Nothing Then
            oprov.StartDate = Now.Date
            oprov.EndDate = oprov.StartDate.AddMonths(3)
        Else
            oprov.StartDate = dLastProv.EndDate.AddDays(1)
            oprov.EndDate = oprov.StartDate.AddDays(DateDiff(DateInterval.Day, dLastProv.StartDate, dLastProv.EndDate))

        End If
        ' The list is rebound to the grid so that the new provision gets a grid row before the
        ' loop below looks for it.
        m_tblActivityPlan.tblProvisions.Add(oprov)
        bsProvision.DataSource = m_tblActivityPlan.tblProvisions
        dgProvision.DataSource = bsProvision

        ' The new row is found by its Provision Guid. NoOfSessions is set before
        ' refreshProvisionEndDates because that method reads it.
        Dim dr As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each dr In dgProvision.Rows
            If CType(dr.Cells("Provision").Value, Guid) = oprov.Provision Then
                dr.Cells("NoOfSessions").Value = iNoSess
                refreshProvisionEndDates(dr)
                dr.Cells("SessionDuration").Value = m_tblProvisionType.DefaultDuration
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only provision types with PeriodType "U" derive the end date: the start date plus
    ''' NoOfSessions intervals of the chosen frequency. For example, weekly with 10 sessions gives
    ''' start + 70 days, and monthly with 3 sessions gives start + 3 months. Other period types, or
    ''' no frequency selected, leave EndDate unchanged.
    ''' </summary>
    Private Sub refreshProvisionEndDates(row As UltraGridRow)
        If m_tblProvisionType.PeriodType = "U" Then
            Dim dStartDate As Date = CDate(row.Cells("StartDate").Value)
            Dim iNo As Integer = CInt(row.Cells("NoOfSessions").Value)
            If rdoDaily.Checked = True Then
                row.Cells("EndDate").Value = dStartDate.AddDays(iNo)
            ElseIf rdoWeekly.Checked = True Then
                row.Cells("EndDate").Value = dStartDate.AddDays(iNo * 7)
            ElseIf rdoBiWeekly.Checked = True Then
                row.Cells("EndDate").Value = dStartDate.AddDays(iNo * 14)
            ElseIf rdoMonthly.Checked = True Then
                row.Cells("EndDate").Value = dStartDate.AddMonths(iNo)
            End If
        End If

    End Sub


End Class
