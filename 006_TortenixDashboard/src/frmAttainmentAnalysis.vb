' Lets the user pick a provision type, years and provision periods, then builds a SQL query and
' opens it in the Insight analysis viewer. The ribbon buttons select one of two tabs, and
' StartProcess reads the selected tab index to choose which query to build. Tab 1 counts pupils by
' school type, subject and assessment. Tab 2 lists each pupil's progression between a From period
' and a To period. The ValueChanged handlers keep the year and period lists in step with the
' chosen provision type, storing its period type in ProvisionPeriodType, which the year handlers
' check before reloading periods.
Imports Tortenix.CoreV4
Imports Tortenix.DataProxy
Imports System.Text
Imports Tortenix.Insight
Public Class frmAttainmentAnalysis

    Inherits frmProcessBase

    ''' <summary>
    ''' Holds the PeriodType cell of the selected provision type row. The year handlers reload
    ''' period lists only while it equals "T", so it stays empty until a provision type in the list
    ''' has been picked.
    ''' </summary>
    Private Property ProvisionPeriodType As String
    Dim ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager ' Specifies the toolbar manager for the main container


    ''' <summary>
    ''' Overrides the base hook so m_FunctionKey holds this form's key string.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "frmAttainmentAnalysis"
    End Sub

    ''' <summary>
    ''' Runs the base initialisation on Load, after the constructor has already filled the combos
    ''' and wired their handlers.
    ''' </summary>
    Private Sub frmPupilAssessmentAnalysis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.InitialiseFunction()
    End Sub

    Public Sub New()

        MyBase.New()
        InitializeComponent()

        'The ribbon is the container for the toolbar, this code makes the home tab the active tab when the form is opened 
        Dim rbTab As Infragistics.Win.UltraWinToolbars.RibbonTab
        ' The final True argument makes Home the active tab. Its toolbars manager is kept in
        ' ContainerToolBarManager.
        rbTab = AddRibbonTab("Home", "Home", True)
        ContainerToolBarManager = rbTab.Ribbon.ToolbarsManager
        ' Merges tools whose keys start with "Analysis_" into the Home tab, which is why
        ' ToolBarClick matches keys carrying that prefix.
        MergeRibbon("Analysis_", rbTab, tbManager, 0)

        ' Handlers are added in code rather than with Handles, so they are attached before the
        ' lookups below populate the combos.
        AddHandler Me.cbxProvisionType.ValueChanged, AddressOf cbxProvisionType_ValueChanged
        AddHandler Me.cbxPeriodYear.ValueChanged, AddressOf cbxPeriodYear_ValueChanged
        AddHandler Me.cbxPeriodYearTo.ValueChanged, AddressOf cbxPeriodYearTo_ValueChanged

        ComboLookup.LookupProvisionType(cbxProvisionType)
        ComboLookup.LookupYears(cbxPeriodYear)
        ComboLookup.LookupYears(cbxPeriodYearTo)
        ' The year combos must be filled first, because the period lookups take the current year
        ' value as a filter.
        ComboLookup.LookupProvisionPeriod(cbxProvisionPeriod, cbxProvisionType.Value, cbxPeriodYear.Value)
        ComboLookup.LookupProvisionPeriod(cbxProvisionPeriodTo, cbxProvisionType.Value, cbxPeriodYearTo.Value)

    End Sub


    Public Overrides Function ToolBarClick(e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        ' The base form gets the first chance at the click; only tools it does not handle reach
        ' the cases below.
        If MyBase.ToolBarClick(e) Then Return True
        ' Each analysis button only switches tab. The chosen tab index is what later decides the
        ' query StartProcess builds.
        Select Case DirectCast(e, Infragistics.Win.UltraWinToolbars.ToolEventArgs).Tool.Key
            Case "Analysis_CurrentAssessments"
                Me.tcMain.Tabs(1).Selected = True
                Return True
            Case "Analysis_ProgressionAnalysis"
                Me.tcMain.Tabs(2).Selected = True
                Return True
        End Select
        ' Returning False tells the caller that this form did not handle the tool.
        Return False

    End Function

    Public Overrides Function StartProcess() As Boolean

        Dim strSQL As String = ""

        ' Tab index 1 maps to GetAnalysis1SQL and index 2 to GetAnalysis2SQL. Any other tab, such
        ' as index 0, shows a prompt and returns False without opening the viewer.
        Select Case Me.tcMain.SelectedTab.Index
            Case 1
                strSQL = GetAnalysis1SQL()
            Case 2
                strSQL = GetAnalysis2SQL()
            Case Else
                ShowMessage("Please select either Current Assessments or Progression Analysis from the menu", " ")
                Return False
        End Select

        Dim o As New Tortenix.Insight.frmAnalysis
        ' The SQL is passed to the Insight form with the ViewDefinitionOnly option. A False result
        ' from Display only raises an error message, and the method still returns True.
        If Not o.Display(strSQL, Tortenix.CoreV4.TortenixInsightOptionEnum.ViewDefinitionOnly) Then
            ShowErrorMessage("There is a problem performing this action", "Open Insight")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Counts pupils for the provision type and date range picked in TortenixDateRange1.
    ''' </summary>
    Private Function GetAnalysis1SQL() As String

        ' The inner query is DISTINCT over school type, subject, assessment and PupilId, and the
        ' outer query counts its rows. A pupil with several matching provisions in the same group
        ' is therefore counted once. For example, two provisions for one pupil in Maths at the
        ' same assessment yield a Pupil Count of 1.
        Dim sb As New StringBuilder

        sb.AppendLine("select")
        sb.AppendLine("	SchoolTypeDsc as [School Type],")
        sb.AppendLine("	SubjectDsc as [Subject],")
        sb.AppendLine("	AssessmentCode as [Assessment],")
        sb.AppendLine("	count(*) as [Pupil Count]")
        sb.AppendLine("from")
        sb.AppendLine("(")
        sb.AppendLine("	select Distinct")
        sb.AppendLine("		SchoolTypeDsc,")
        sb.AppendLine("		SubjectDsc,")
        sb.AppendLine("		AssessmentCode,")
        sb.AppendLine("		PupilId")
        sb.AppendLine("	from")
        sb.AppendLine("		tblProvision inner join tblActivityPlan")
        sb.AppendLine("			on	tblProvision.ActivityPlan = tblActivityPlan.ActivityPlan")
        sb.AppendLine("		inner join tblProvisionPeriod")
        sb.AppendLine("			on	tblProvision.ProvisionPeriod = tblProvisionPeriod.ProvisionPeriod")
        sb.AppendLine("		inner join tblSchool")
        ' The school is reached through the activity plan's venue contact id, so only provisions
        ' whose venue is a school row appear.
        sb.AppendLine("			on	tblActivityPlan.VenueContactId = tblSchool.SchoolId")
        sb.AppendLine("		inner join tblPupilProvision")
        sb.AppendLine("			on	tblProvision.Provision = tblPupilProvision.Provision")
        sb.AppendLine("		inner join tblPupilTuitionDetail")
        sb.AppendLine("			on	tblPupilProvision.PupilTuitionDetail = tblPupilTuitionDetail.PupilTuitionDetail")
        sb.AppendLine("		inner join tblPupilTuition")
        sb.AppendLine("			on	tblPupilTuitionDetail.PupilTuitionId = tblPupilTuition.PupilTuitionId")
        sb.AppendLine("		inner join tblSchoolType")
        sb.AppendLine("			on	tblSchool.SchoolType = tblSchoolType.SchoolType")
        sb.AppendLine("		inner join tblAssessment")
        sb.AppendLine("			on	tblPupilProvision.Assessment = tblAssessment.Assessment")
        sb.AppendLine("		inner join tblSubject")
        sb.AppendLine("			on	tblPupilProvision.Subject = tblSubject.Subject")
        sb.AppendLine("	where")
        ' The range is half-open: StartDate must be on or after FromDate and strictly before
        ' ToDatePlusOne. Dates are embedded as quoted text in the VB "Medium Date" format.
        sb.AppendLine("		tblProvision.StartDate >= '" & Format(TortenixDateRange1.FromDate, "Medium Date") & "'")
        sb.AppendLine("		and")
        sb.AppendLine("		tblProvision.StartDate < '" & Format(TortenixDateRange1.ToDatePlusOne, "Medium Date") & "'")
        sb.AppendLine("		and")
        ' The provision type comes from the date range control, not from cbxProvisionType.
        sb.AppendLine("		tblProvisionPeriod.ProvisionType = '" & TortenixDateRange1.ProvisionType.ToString & "'")
        sb.AppendLine(") a")
        sb.AppendLine("group by")
        sb.AppendLine("	SchoolTypeDsc,")
        sb.AppendLine("	AssessmentCode,")
        sb.AppendLine("	[SubjectDsc]")
        sb.AppendLine("order by")
        sb.AppendLine("	SchoolTypeDsc,")
        sb.AppendLine("	AssessmentCode,")
        sb.AppendLine("	[SubjectDsc]")

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Builds one row per pupil provision in the To period (cbxPeriodYearTo, cbxProvisionPeriodTo)
    ''' for the selected provision type. It adds the same pupil tuition's assessment from the From
    ''' period (cbxPeriodYear, cbxProvisionPeriod) and the difference between the two values.
    ''' </summary>
    Private Function GetAnalysis2SQL() As String

        Dim strReturnSQL As String
        Dim sb As New StringBuilder

        sb.AppendLine("select	ActivityPlanDsc,")
        sb.AppendLine(" venue.ContactName as VenueName,")
        ' Area, Department and Funding follow the same pattern. When dbo.isSchool gives 1, the
        ' value is looked up through tblSchool. When it gives 0 and dbo.isCentre gives 1, it is
        ' looked up through tblCentre. When both give 0, an empty string is returned.
        sb.AppendLine("	Area = Case dbo.isSchool(Venue.ContactCategory)")
        sb.AppendLine("		when 1 then (select tblArea.AreaDsc from tblSchool Inner Join tblArea on tblschool.Area = tblArea.Area where tblSchool.SchoolID = Venue.ContactID)")
        sb.AppendLine("		when 0 then (Case dbo.isCentre(Venue.ContactCategory)")
        sb.AppendLine("                             When 1 then (Select tblArea.AreaDsc From tblCentre Inner Join tblArea On tblCentre.Area = tblArea.Area Where tblCentre.CentreID = Venue.ContactID)")
        sb.AppendLine("								When 0 Then ''")
        sb.AppendLine("                             End)")
        sb.AppendLine("	end,")
        sb.AppendLine("	Department = Case dbo.isSchool(Venue.ContactCategory)")
        sb.AppendLine("		when 1 then (select tblDepartment.DepartmentDsc from tblSchool Inner Join tblDepartment on tblschool.Department = tblDepartment.Department where tblSchool.SchoolID = Venue.ContactID)")
        sb.AppendLine("		when 0 then (Case dbo.isCentre(Venue.ContactCategory)")
        sb.AppendLine("                             When 1 then (Select tblDepartment.DepartmentDsc From tblCentre Inner Join tblDepartment On tblCentre.Department = tblDepartment.Department Where tblCentre.CentreID = Venue.ContactID)")
        sb.AppendLine("								When 0 Then ''")
        sb.AppendLine("                             End)")
        sb.AppendLine("	end,")
        sb.AppendLine("	Funding = Case dbo.isSchool(Venue.ContactCategory)")
        sb.AppendLine("		when 1 then (select tblFunding.FundingDsc from tblSchool Inner Join tblFunding on tblschool.Funding = tblFunding.Funding where tblSchool.SchoolID = Venue.ContactID)")
        sb.AppendLine("		when 0 then (Case dbo.isCentre(Venue.ContactCategory)")
        sb.AppendLine("                             When 1 then (Select tblFunding.FundingDsc From tblCentre Inner Join tblFunding On tblCentre.Funding = tblFunding.Funding Where tblCentre.CentreID = Venue.ContactID)")
        sb.AppendLine("								When 0 Then ''")
        sb.AppendLine("                             End)")
        sb.AppendLine("	end,")

        sb.AppendLine("	SubjectDsc,")
        ' Takes the first two characters of the venue contact's postcode, or an empty string when
        ' the lookup yields NULL. The pupil version below has no ISNULL wrapper.
        sb.AppendLine("	IsNUll((Select SubString(PostCode,1,2) from tblContact where tblContact.ContactID = Venue.ContactID),'') As VenuePostCodeArea,")
        sb.AppendLine("	Pupil.FirstName,")
        sb.AppendLine("	Pupil.LastName,")
        ' Because tblEthnicGroup is left outer joined, pupils with no ethnic group stay in the
        ' result and show 'Not Specified'.
        sb.AppendLine("	ISNULL(EthnicGroupDsc, 'Not Specified') AS [EthnicGroup],")
        sb.AppendLine("	Gender,")
        sb.AppendLine("	SubString(Pupil.postCode,1,2) as PupilPostCodeArea,")
        ' Teacher names come from a database function given the provision and its start and end
        ' dates.
        sb.AppendLine("	dbo.getProvisionsTeachers(tblProvision.Provision,tblProvision.StartDate,tblProvision.EndDate) as Teachers,")
        sb.AppendLine("	AssessmentCode,")
        sb.AppendLine("	NQEQUIV,")

        ' This subquery is correlated with the outer row. Its FROM list aliases pupil tuition
        ' detail as D, so the unaliased tblPupilTuitionDetail and tblActivity refer to the outer
        ' query's tables. It therefore finds the same pupil tuition's assessment in the From
        ' period and yields '' when none exists.
        sb.AppendLine("	isnull((")
        sb.AppendLine("		select	top 1  AssessmentCode")
        sb.AppendLine("		from	tblActivityPlan,")
        sb.AppendLine("				tblProvisionType,")
        sb.AppendLine("				tblProvisionPeriod,")
        sb.AppendLine("				tblProvision,")
        sb.AppendLine("				tblPupilProvision,")
        sb.AppendLine("				tblPupilTuitionDetail D,")
        sb.AppendLine("				tblAssessment")
        sb.AppendLine("			where	tblActivityPlan.ProvisionType=tblProvisionType.ProvisionType")
        sb.AppendLine("			and		tblProvisionType.ProvisionType=tblProvisionPeriod.ProvisionType")
        sb.AppendLine("			and		tblProvision.ProvisionPeriod=tblProvisionPeriod.ProvisionPeriod")
        sb.AppendLine("			and		tblActivityPlan.Activity=tblActivity.Activity")
        sb.AppendLine("			and		tblActivityPlan.ActivityPlan=tblProvision.Activityplan")
        sb.AppendLine("			and		tblProvision.Provision=tblPupilProvision.Provision")
        sb.AppendLine("			and		tblPupilProvision.PupilTuitionDetail=D.PupilTuitionDetail")
        ' Each embedded value has its single quotes doubled, so a quote inside the value stays
        ' within the SQL string literal.
        sb.AppendLine("			and		tblProvisionPeriod.PeriodYear='" & cbxPeriodYear.Value.ToString.Replace("'", "''") & "'")
        sb.AppendLine("			and		tblProvisionPeriod.ProvisionPeriod='" & cbxProvisionPeriod.Value.ToString.Replace("'", "''") & "'")
        sb.AppendLine("			and		tblPupilProvision.Assessment=tblAssessment.Assessment")
        sb.AppendLine("			and		d.PupilTuitionID=tblPupilTuitionDetail.PupilTuitionID")
        sb.AppendLine("		)")
        sb.AppendLine("		,'') as PreviousAssessment,")
        sb.AppendLine("		AssessmentValue,")

        ' This subquery has the same correlation as PreviousAssessment but returns the numeric
        ' AssessmentValue, and defaults to 0 when no From-period row exists.
        sb.AppendLine("				isnull((")
        sb.AppendLine("		select	top 1 AssessmentValue")
        sb.AppendLine("		from	tblActivityPlan,")
        sb.AppendLine("			tblProvisionType,")
        sb.AppendLine("				tblProvisionPeriod,")
        sb.AppendLine("				tblProvision,")
        sb.AppendLine("				tblPupilProvision,")
        sb.AppendLine("				tblPupilTuitionDetail D,")
        sb.AppendLine("				tblAssessment")
        sb.AppendLine("			where	tblActivityPlan.ProvisionType=tblProvisionType.ProvisionType")
        sb.AppendLine("			and		tblProvisionType.ProvisionType=tblProvisionPeriod.ProvisionType")
        sb.AppendLine("			and		tblProvision.ProvisionPeriod=tblProvisionPeriod.ProvisionPeriod")
        sb.AppendLine("			and		tblActivityPlan.Activity=tblActivity.Activity")
        sb.AppendLine("			and		tblActivityPlan.ActivityPlan=tblProvision.Activityplan")
        sb.AppendLine("			and		tblProvision.Provision=tblPupilProvision.Provision")
        sb.AppendLine("			and		tblPupilProvision.PupilTuitionDetail=D.PupilTuitionDetail")
        sb.AppendLine("			and		tblProvisionPeriod.PeriodYear='" & cbxPeriodYear.Value.ToString.Replace("'", "''") & "'")
        sb.AppendLine("			and		tblProvisionPeriod.ProvisionPeriod='" & cbxProvisionPeriod.Value.ToString.Replace("'", "''") & "'")
        sb.AppendLine("			and		tblPupilProvision.Assessment=tblAssessment.Assessment")
        sb.AppendLine("			and		d.PupilTuitionID=tblPupilTuitionDetail.PupilTuitionID")
        sb.AppendLine("		)")
        sb.AppendLine("		,0) as PreviousAssessmentValue,")


        ' Progression is the current value minus the From-period value, with 0 used when no
        ' earlier value exists. For example, 7 minus 4 gives 3, while 7 with no earlier record
        ' gives 7.
        sb.AppendLine("		AssessmentValue-")
        sb.AppendLine("		isnull((")
        sb.AppendLine("		select top 1 AssessmentValue")
        sb.AppendLine("		from	tblActivityPlan,")
        sb.AppendLine("				tblProvisionType,")
        sb.AppendLine("				tblProvisionPeriod,")
        sb.AppendLine("				tblProvision,")
        sb.AppendLine("				tblPupilProvision,")
        sb.AppendLine("				tblPupilTuitionDetail D,")
        sb.AppendLine("				tblAssessment")
        sb.AppendLine("			where	tblActivityPlan.ProvisionType=tblProvisionType.ProvisionType")
        sb.AppendLine("			and		tblProvisionType.ProvisionType=tblProvisionPeriod.ProvisionType")
        sb.AppendLine("			and		tblProvision.ProvisionPeriod=tblProvisionPeriod.ProvisionPeriod")
        sb.AppendLine("			and		tblActivityPlan.Activity=tblActivity.Activity")
        sb.AppendLine("			and		tblActivityPlan.ActivityPlan=tblProvision.Activityplan")
        sb.AppendLine("			and		tblProvision.Provision=tblPupilProvision.Provision")
        sb.AppendLine("			and		tblPupilProvision.PupilTuitionDetail=D.PupilTuitionDetail")
        sb.AppendLine("			and		tblProvisionPeriod.PeriodYear='" & cbxPeriodYear.Value.ToString.Replace("'", "''") & "'")
        sb.AppendLine("			and		tblProvisionPeriod.ProvisionPeriod='" & cbxProvisionPeriod.Value.ToString.Replace("'", "''") & "'")
        sb.AppendLine("			and		tblPupilProvision.Assessment=tblAssessment.Assessment")
        sb.AppendLine("			and		d.PupilTuitionID=tblPupilTuitionDetail.PupilTuitionID")
        sb.AppendLine("		)")
        sb.AppendLine("		,0) as Progression")
        ' Tables are joined by comma lists with conditions in the WHERE clause. tblContact appears
        ' twice, aliased as Pupil and Venue, so pupil and venue details come from separate rows.
        sb.AppendLine("from	tblActivityPlan,")
        sb.AppendLine("		tblProvisionPeriod,")
        sb.AppendLine("		tblProvisionType,")
        sb.AppendLine("		tblActivity,")
        sb.AppendLine("		tblActivityGroup,")
        sb.AppendLine("		tblProvision,")
        sb.AppendLine("		tblPupilProvision,")
        sb.AppendLine("		tblPupilTuitionDetail,")
        sb.AppendLine("		tblPupilTuition,")
        sb.AppendLine("     tblContact As Pupil,")
        sb.AppendLine("		tblAssessment,")
        sb.AppendLine("		tblSubject,")
        sb.AppendLine("     tblContact As Venue,")
        sb.AppendLine("		tblPupil LEFT OUTER JOIN tblEthnicGroup ON tblPupil.EthnicGroup = tblEthnicGroup.EthnicGroup")
        sb.AppendLine("where	tblActivityPlan.ProvisionType=tblProvisionType.ProvisionType")
        sb.AppendLine("and		tblProvisionType.ProvisionType=tblProvisionPeriod.ProvisionType")
        sb.AppendLine("and		tblProvision.ProvisionPeriod=tblProvisionPeriod.ProvisionPeriod")
        sb.AppendLine("and		tblActivityPlan.Activity=tblActivity.Activity")
        sb.AppendLine("and		tblActivity.ActivityGroup=tblActivityGroup.ActivityGroup")
        sb.AppendLine("and		tblActivityPlan.ActivityPlan=tblProvision.Activityplan")
        ' Restricts rows to activities whose group has ActivityType 'T'.
        sb.AppendLine("and		tblActivityGroup.ActivityType='T'")
        sb.AppendLine("and		tblProvision.Provision=tblPupilProvision.Provision")
        sb.AppendLine("and		tblPupilProvision.PupilTuitionDetail=tblPupilTuitionDetail.PupilTuitionDetail")
        sb.AppendLine("and		tblPupilTuitionDetail.PupilTuitionID=tblPupilTuition.PupilTuitionID")
        sb.AppendLine("and		tblPupilTuition.PupilID=tblPupil.PupilID")
        sb.AppendLine("And		Pupil.ContactID = tblPupil.PupilID")
        sb.AppendLine("and		tblActivityPlan.VenueContactID = Venue.ContactID")
        sb.AppendLine("and		tblPupilProvision.Assessment=tblAssessment.Assessment")
        sb.AppendLine("and		tblPupilProvision.Subject=tblSubject.Subject")
        ' The outer rows use the To year and period, while the subqueries above use the From year
        ' and period. This split is what makes the comparison between two periods.
        sb.AppendLine("and		tblProvisionPeriod.PeriodYear='" & cbxPeriodYearTo.Value.ToString.Replace("'", "''") & "'")
        sb.AppendLine("and		tblProvisionPeriod.ProvisionPeriod='" & cbxProvisionPeriodTo.Value.ToString.Replace("'", "''") & "'")
        sb.AppendLine("and		tblProvisionType.ProvisionType= '" & cbxProvisionType.Value.ToString.Replace("'", "''") & "'")
        strReturnSQL = sb.ToString

        Return strReturnSQL
    End Function

    Private Sub SetCurrentYear()

        Dim dCurrentDate As Date = Now.Date

    End Sub

    ''' <summary>
    ''' Picks a default period in each list: the first row whose ToDate is after today. If no row
    ''' qualifies, it picks the last row. An empty list keeps its current value. For example, with
    ''' periods ending 31 Dec, 31 Mar and 31 Jul and today 15 Feb, the 31 Mar row is chosen.
    ''' </summary>
    Private Sub SetCurrentPeriod()

        Dim rwEnum As Infragistics.Win.UltraWinGrid.RowEnumerator
        Dim rwRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        rwEnum = cbxProvisionPeriod.Rows.GetEnumerator
        While rwEnum.MoveNext
            rwRow = rwEnum.Current
            If rwRow.Cells("ToDate").Value > Now.Date Then
                cbxProvisionPeriod.Value = rwRow.Cells("ID").Value
                ' Jumps past the fallback for the From list once a match is set, so the last-row
                ' default applies only when no row qualified.
                GoTo PeriodTo
            End If
        End While

        'If we got here and the value has not been set then set it to the last row
        If cbxProvisionPeriod.Rows.Count <> 0 Then
            cbxProvisionPeriod.Value = cbxProvisionPeriod.Rows(cbxProvisionPeriod.Rows.Count - 1).Cells("ID").Value
        End If

PeriodTo:
        'Now do the same for the period to
        rwEnum = cbxProvisionPeriodTo.Rows.GetEnumerator
        While rwEnum.MoveNext
            rwRow = rwEnum.Current
            If rwRow.Cells("ToDate").Value > Now.Date Then
                cbxProvisionPeriodTo.Value = rwRow.Cells("ID").Value
                ' Leaving here skips the To list's last-row fallback.
                Exit Sub
            End If
        End While

        'If we got here and the value has not been set then set it to the last row
        If cbxProvisionPeriodTo.Rows.Count <> 0 Then
            cbxProvisionPeriodTo.Value = cbxProvisionPeriodTo.Rows(cbxProvisionPeriodTo.Rows.Count - 1).Cells("ID").Value
        End If

    End Sub

    Private Sub cbxProvisionType_ValueChanged(sender As System.Object, e As System.EventArgs)

        ' Text typed into the combo that matches no list item is ignored, so ProvisionPeriodType
        ' and the lists change only for a real selection.
        If Me.cbxProvisionType.IsItemInList Then

            ProvisionPeriodType = CStr(Me.cbxProvisionType.SelectedRow.Cells("PeriodType").Value)

            ' With period type "T", the year lists are filtered by provision type. Otherwise they
            ' get the general year list.
            If ProvisionPeriodType = "T" Then
                ComboLookup.LookupPeriodYear(cbxPeriodYear, cbxProvisionType.Value)
                ComboLookup.LookupPeriodYear(cbxPeriodYearTo, cbxProvisionType.Value)
            Else
                ComboLookup.LookupYears(cbxPeriodYear)
                ComboLookup.LookupYears(cbxPeriodYearTo)
            End If
            SetCurrentYear()

            ' The period combos and their labels are shown and reloaded only for period type "T".
            ' The period lookups run after the year lookups because they read the new year values.
            ' SetCurrentPeriod then sets a default in both lists.
            If ProvisionPeriodType = "T" Then
                cbxProvisionPeriod.Visible = True
                lblProvisionPeriod.Visible = True
                cbxProvisionPeriodTo.Visible = True
                lblProvisionPeriodTo.Visible = True
                ComboLookup.LookupProvisionPeriod(cbxProvisionPeriod, cbxProvisionType.Value, cbxPeriodYear.Value)
                ComboLookup.LookupProvisionPeriod(cbxProvisionPeriodTo, cbxProvisionType.Value, cbxPeriodYearTo.Value)
                SetCurrentPeriod()
            Else
                cbxProvisionPeriod.Visible = False
                lblProvisionPeriod.Visible = False
                cbxProvisionPeriodTo.Visible = False
                lblProvisionPeriodTo.Visible = False
            End If

        End If
    End Sub

    Private Sub cbxPeriodYear_ValueChanged(sender As System.Object, e As System.EventArgs)
        ' Reloads only when the provision type uses periods and the new year is an item in the
        ' list. Otherwise the period list is left as it was.
        If (Me.ProvisionPeriodType = "T") AndAlso Me.cbxPeriodYear.IsItemInList Then
            If Not cbxProvisionPeriod.DataSource Is Nothing Then
                ' The existing data source is cleared before the lookup refills the period combo
                ' for the new year.
                cbxProvisionPeriod.DataSource.clear()
            End If
            ComboLookup.LookupProvisionPeriod(cbxProvisionPeriod, cbxProvisionType.Value, cbxPeriodYear.Value)
            ' SetCurrentPeriod re-picks defaults in both the From and To period lists, not only
            ' the one whose year changed.
            SetCurrentPeriod()
        End If
    End Sub

    Private Sub cbxPeriodYearTo_ValueChanged(sender As System.Object, e As System.EventArgs)
        ' This handler mirrors cbxPeriodYear_ValueChanged for the To year, reloading only the To
        ' period list before SetCurrentPeriod re-picks defaults in both lists.
        If (Me.ProvisionPeriodType = "T") AndAlso Me.cbxPeriodYearTo.IsItemInList Then
            If Not cbxProvisionPeriodTo.DataSource Is Nothing Then
                cbxProvisionPeriodTo.DataSource.clear()
            End If
            ComboLookup.LookupProvisionPeriod(cbxProvisionPeriodTo, cbxProvisionType.Value, cbxPeriodYearTo.Value)
            SetCurrentPeriod()
        End If
    End Sub

End Class
