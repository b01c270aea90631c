' Builds the SQL for five analyses and opens the chosen query's results in a new frmAnalysis
' window. Each ribbon tool merged in by the constructor selects one page of tcMain. The user sets
' that page's options, then StartProcess reads the selected page's index to pick the matching
' GetAnalysisNSQL builder. Each builder reads only the controls on its own page. The school type
' list on page 1 is filled from the SchoolType proxy the first time its tool is clicked and is
' kept in listSchoolTypeLookup after that.
Imports Tortenix.Insight
Imports SOUL.DataAccess
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports System.Text
Public Class frmKS2IVTAnalysis

    ''' <summary>
    ''' Toolbars manager of the ribbon that owns the Home tab, obtained in the constructor from the
    ''' tab that AddRibbonTab returns.
    ''' </summary>
    Dim ContainerToolBarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

    ''' <summary>
    ''' Cached school type lookup; it stays Nothing until the Analysis_SchoolsWithKS2Pupils tool is
    ''' first clicked, and that Nothing state is what stops lvSchoolTypes from being filled twice.
    ''' </summary>
    Dim listSchoolTypeLookup As List(Of dtoSchoolTypeLookup)

    ''' <summary>
    ''' Supplies the key this form identifies itself by, through the inherited m_FunctionKey field.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "KS2IVTAnalysis"
    End Sub

    ''' <summary>
    ''' Hands load-time setup to the inherited InitialiseFunction once the form loads.
    ''' </summary>
    Private Sub frmPupilAssessmentAnalysis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call Me.InitialiseFunction()
    End Sub

    ''' <summary>
    ''' Creates a Home ribbon tab and merges this form's tbManager tools into it at position 0; the
    ''' "Analysis_" prefix passed to MergeRibbon matches the start of every tool key that
    ''' ToolBarClick handles.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim Child_toolBarTab As Infragistics.Win.UltraWinToolbars.RibbonTab = AddRibbonTab("Home", "Home", True)

        'get the tree toolbar manager
        Me.ContainerToolBarManager = Child_toolBarTab.Ribbon.ToolbarsManager

        'Merge the manager ribbon with this one
        Tortenix.CoreV4.CoreFunctions.MergeRibbon("Analysis_", Child_toolBarTab, Me.tbManager, 0)

    End Sub

    ''' <summary>
    ''' Returns True when a click is handled, either by the base class first or by one of the five
    ''' analysis tools here; any other key returns False so the caller can deal with it.
    ''' </summary>
    Public Overrides Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        If MyBase.ToolBarClick(e) Then
            Return True
        End If

        Select Case e.Tool.Key
            Case "Analysis_SchoolsWithKS2Pupils"
                ' The lookup is fetched and the list view filled only on the first click, so
                ' repeated clicks keep existing items and their check states instead of adding
                ' duplicates.
                If listSchoolTypeLookup Is Nothing Then
                    listSchoolTypeLookup = New List(Of dtoSchoolTypeLookup)
                    ' The proxy is disposed by Using as soon as the lookup list has been read, and
                    ' it is opened with the shared connection key.
                    Using myActivityProxy As New SchoolType(CoreV4.Common.ConnectionKey)
                        listSchoolTypeLookup = myActivityProxy.SchoolTypeLookup(False)
                    End Using
                    Dim ID As dtoSchoolTypeLookup
                    For Each ID In listSchoolTypeLookup
                        ' Each item's key is the school type ID as text, which GetAnalysis1SQL
                        ' later compares against tblSchool.SchoolType.
                        lvSchoolTypes.Items.Add(ID.ID.ToString, ID.SchoolTypeDsc)
                    Next
                End If

                ' Tab indexes 1 to 5 line up with the Case branches in StartProcess; tab 0 is the
                ' page that asks the user to pick an option.
                Me.tcMain.Tabs(1).Selected = True
                Return True
            Case "Analysis_SchoolsWithKS2IVTActivity"
                Me.tcMain.Tabs(2).Selected = True
                Return True
            Case "Analysis_PupilsReceivingKS2IVT"
                Me.tcMain.Tabs(3).Selected = True
                Return True
            Case "Analysis_PupilsContinuing"
                Me.tcMain.Tabs(4).Selected = True
                Return True
            Case "Analysis_PupilsInGroups"
                Me.tcMain.Tabs(5).Selected = True
                Return True
        End Select

        Return False

    End Function
    ''' <summary>
    ''' Picks the SQL builder for the selected tab and shows the result in a new frmAnalysis; it
    ''' returns False only for tab 0, and True otherwise even when Display reports a problem.
    ''' </summary>
    Public Overrides Function StartProcess() As Boolean

        Dim strSQL As String = ""

        ' Index 0 means no analysis tool has been clicked yet, so the user is prompted and nothing
        ' runs.
        Select Case tcMain.SelectedTab.Index
            Case 0
                'Nothing selected
                CoreFunctions.ShowMessage("Please select an Analysis Option from the menu", "KS2 IVT Analysis")
                Return False
            Case 1
                strSQL = GetAnalysis1SQL()
            Case 2
                strSQL = GetAnalysis2SQL()
            Case 3
                strSQL = GetAnalysis3SQL()
            Case 4
                strSQL = GetAnalysis4SQL()
            Case 5
                strSQL = GetAnalysis5SQL()
        End Select

        ' A new analysis window is created for every run, so earlier results stay open alongside
        ' new ones.
        Dim myFrmAnalysis As New frmAnalysis

        If Not myFrmAnalysis.Display(strSQL, TortenixInsightOptionEnum.NormalMode) Then
            CoreFunctions.ShowErrorMessage("There is a problem performing this action", "Open Insight")
        End If

        Return True
    End Function
    ''' <summary>
    ''' Lists non-archived schools with their type, area, department and funding, narrowed to the
    ''' school types checked in lvSchoolTypes.
    ''' </summary>
    Private Function GetAnalysis1SQL() As String
        Dim sqlSB As StringBuilder = New StringBuilder
        sqlSB.AppendLine("Select   tblSchoolType.SchoolTypeDsc,")
        sqlSB.AppendLine("tblContact.ContactName,")
        ' Keeps the first four characters of the postcode, while the other analyses keep two.
        sqlSB.AppendLine("substring(tblContact.PostCode,1,4) AS PostCodeArea,")
        sqlSB.AppendLine("tblSchool.PupilCount,	")
        sqlSB.AppendLine("tblArea.AreaDsc,tblDepartment.DepartmentDsc,tblFunding.FundingDsc")
        sqlSB.AppendLine("from tblSchool")
        sqlSB.AppendLine("inner join tblContact on tblSchool.SchoolID = tblContact.ContactID ")
        sqlSB.AppendLine("inner join tblSchoolType on tblSchool.SchoolType = tblSchoolType.SchoolType ")
        sqlSB.AppendLine("inner join tblArea on tblSchool.Area = tblArea.Area ")
        sqlSB.AppendLine("inner join tblDepartment on tblSchool.Department = tblDepartment.Department ")
        sqlSB.AppendLine("inner join tblFunding on tblSchool.Funding = tblFunding.Funding")
        sqlSB.AppendLine("where tblSchool.Archive = 0")

        ' Builds an OR chain of school type tests: with items keyed 3 and 7 checked it becomes
        ' "tblSchool.SchoolType = '3' or tblSchool.SchoolType = '7'".
        Dim schoolTypeFilter As String = ""

        Dim uli As Infragistics.Win.UltraWinListView.UltraListViewItem
        For Each uli In Me.lvSchoolTypes.Items
            If uli.CheckState = CheckState.Checked Then
                If Not schoolTypeFilter = "" Then
                    schoolTypeFilter = schoolTypeFilter & " or "
                End If
                ' Single quotes in the key are doubled so the value stays inside its SQL string
                ' literal.
                schoolTypeFilter = schoolTypeFilter & "tblSchool.SchoolType = '" & uli.Key.Replace("'", "''") & "'"
            End If
        Next

        ' With nothing checked no filter is added, so every non-archived school is listed; the
        ' parentheses keep the OR chain from binding with the Archive test.
        If Not schoolTypeFilter = "" Then
            sqlSB.AppendLine("and (" & schoolTypeFilter & ")")
        End If

        Return sqlSB.ToString

    End Function

    ''' <summary>
    ''' Lists schools that host activity plans of ActivityType 'W' in the year chosen on
    ''' optKS2IVTActivity, one row per school and plan combination.
    ''' </summary>
    Private Function GetAnalysis2SQL() As String

        Dim sqlSB As StringBuilder = New StringBuilder

        sqlSB.AppendLine("select")
        sqlSB.AppendLine(" tblContact.ContactName,")
        sqlSB.AppendLine(" ActivityPlanDsc,")
        sqlSB.AppendLine(" AreaDsc,")
        sqlSB.AppendLine(" DepartmentDsc,")
        sqlSB.AppendLine(" FundingDsc,")
        sqlSB.AppendLine(" SubString(tblContact.PostCode,1,2) as PostCodeArea")

        ' Tables are listed with commas and joined through the WHERE clause, so any row without a
        ' match in every table drops out, just as with inner joins.
        sqlSB.AppendLine("from tblActivityPlan,")
        sqlSB.AppendLine(" tblProvisionPeriod,")
        sqlSB.AppendLine(" tblSchool inner join tblContact on tblSchool.SchoolID = tblContact.ContactID,")
        sqlSB.AppendLine(" tblActivity,")
        sqlSB.AppendLine(" tblArea,")
        sqlSB.AppendLine(" tblDepartment,")
        sqlSB.AppendLine(" tblFunding,")
        sqlSB.AppendLine(" tblActivityGroup,")
        sqlSB.AppendLine(" tblProvision")
        sqlSB.AppendLine("where tblProvision.ProvisionPeriod = tblProvisionPeriod.ProvisionPeriod")
        sqlSB.AppendLine("and		tblActivityPlan.ActivityPlan=tblProvision.Activityplan")
        sqlSB.AppendLine("and		tblActivityPlan.Activity=tblActivity.Activity")
        sqlSB.AppendLine("and		tblActivityPlan.VenueContactID=tblSchool.SchoolID")
        sqlSB.AppendLine("and		tblSchool.Area=tblArea.Area")
        sqlSB.AppendLine("and		tblSchool.Department=tblDepartment.Department")
        sqlSB.AppendLine("and		tblSchool.Funding=tblFunding.Funding")
        sqlSB.AppendLine("and		tblActivity.ActivityGroup=tblActivityGroup.ActivityGroup")
        sqlSB.AppendLine("and		tblActivityGroup.ActivityType='W'")
        ' The option value is appended without quotes, so PeriodYear is compared as a number.
        sqlSB.AppendLine("and      PeriodYear=" & optKS2IVTActivity.Value())
        ' Grouping on every selected column collapses the repeated rows produced when a plan has
        ' several provisions into one row per combination.
        sqlSB.AppendLine("group by tblContact.ContactName,ActivityPlanDsc,AreaDsc,DepartmentDsc,FundingDsc,SubString(tblContact.PostCode,1,2)")

        Return sqlSB.ToString

    End Function
    ''' <summary>
    ''' Lists pupils taking part in ActivityType 'W' provisions for the year on optKS2IVTPupils,
    ''' with school and pupil details and the provision's teachers.
    ''' </summary>
    Private Function GetAnalysis3SQL() As String

        Dim sqlSB As StringBuilder = New StringBuilder

        sqlSB.AppendLine("select")
        sqlSB.AppendLine(" SchoolContact.ContactName,")
        sqlSB.AppendLine(" ActivityPlanDsc,")
        sqlSB.AppendLine(" AreaDsc,")
        sqlSB.AppendLine(" DepartmentDsc,")
        sqlSB.AppendLine(" FundingDsc,")
        sqlSB.AppendLine(" subString(SchoolContact.postCode,1,2) as SchoolPostCodeArea,")
        sqlSB.AppendLine(" PupilContact.FirstName,")
        sqlSB.AppendLine(" PupilContact.LastName,")
        ' Pupils without a matching ethnic group get an empty string instead of NULL.
        sqlSB.AppendLine(" isnull(EthnicGroupDsc,'') as EthnicGroupDsc,")
        sqlSB.AppendLine(" Gender,")
        sqlSB.AppendLine(" SubString(PupilContact.postCode,1,2) as PupilPostCodeArea,")
        ' The teacher list comes from a database function called per provision with its start and
        ' end dates; the same expression is repeated in the GROUP BY because a grouped query can
        ' only select grouped expressions or aggregates.
        sqlSB.AppendLine(" dbo.getProvisionsTeachers(tblProvision.Provision,tblProvision.StartDate,tblProvision.EndDate) as Teachers")

        sqlSB.AppendLine(" from tblActivityPlan,")
        sqlSB.AppendLine(" tblProvisionType,")
        sqlSB.AppendLine(" tblProvisionPeriod,")
        sqlSB.AppendLine(" tblSchool inner join tblContact SchoolContact on tblSchool.SchoolID = SchoolContact.ContactID,")
        sqlSB.AppendLine(" tblActivity,")
        sqlSB.AppendLine(" tblArea,")
        sqlSB.AppendLine(" tblDepartment,")
        sqlSB.AppendLine(" tblFunding,")
        sqlSB.AppendLine(" tblActivityGroup,")
        sqlSB.AppendLine(" tblProvision,")
        sqlSB.AppendLine(" tblPupilProvision,")
        sqlSB.AppendLine(" tblPupilTuitionDetail,")
        sqlSB.AppendLine(" tblPupilTuition,")
        ' The pupil chain runs provision to pupil provision to tuition detail to tuition to pupil,
        ' linking each provision to the pupils enrolled on it.
        sqlSB.AppendLine(" tblPupil inner join tblContact PupilContact on tblPupil.PupilID = PupilContact.ContactID")
        sqlSB.AppendLine(" left join tblEthnicGroup on tblPupil.EthnicGroup=tblEthnicGroup.EthnicGroup")
        sqlSB.AppendLine("where     tblActivityPlan.ProvisionType = tblProvisionType.ProvisionType")
        sqlSB.AppendLine(" and		tblProvisionType.ProvisionType=tblProvisionPeriod.ProvisionType")
        sqlSB.AppendLine(" and		tblProvision.ProvisionPeriod=tblProvisionPeriod.ProvisionPeriod")
        sqlSB.AppendLine(" and		tblActivityPlan.Activity=tblActivity.Activity")
        sqlSB.AppendLine(" and		tblActivityPlan.VenueContactID=tblSchool.SchoolID")
        sqlSB.AppendLine(" and		tblSchool.Area=tblArea.Area")
        sqlSB.AppendLine(" and		tblSchool.Department=tblDepartment.Department")
        sqlSB.AppendLine(" and		tblSchool.Funding=tblFunding.Funding")
        sqlSB.AppendLine(" and		tblActivity.ActivityGroup=tblActivityGroup.ActivityGroup")
        sqlSB.AppendLine(" and		tblActivityPlan.ActivityPlan=tblProvision.Activityplan")
        sqlSB.AppendLine(" and		tblActivityGroup.ActivityType='W'")
        sqlSB.AppendLine(" and		tblProvision.Provision=tblPupilProvision.Provision")
        sqlSB.AppendLine(" and		tblPupilProvision.PupilTuitionDetail=tblPupilTuitionDetail.PupilTuitionDetail")
        sqlSB.AppendLine(" and		tblPupilTuitionDetail.PupilTuitionID=tblPupilTuition.PupilTuitionID")
        sqlSB.AppendLine(" and		tblPupilTuition.PupilID=tblPupil.PupilID")
        sqlSB.AppendLine(" and		(tblPupil.EthnicGroup=tblEthnicGroup.EthnicGroup or tblPupil.EthnicGroup is null)")
        ' The year is taken from this page's own option control, separate from the one used by
        ' analysis 2.
        sqlSB.AppendLine(" and      PeriodYear=" & optKS2IVTPupils.Value())


        sqlSB.AppendLine("group by SchoolContact.ContactName,ActivityPlanDsc,AreaDsc,DepartmentDsc,")
        sqlSB.AppendLine("         FundingDsc, SubString(SchoolContact.postCode, 1, 2), PupilContact.FirstName, PupilContact.LastName,")
        sqlSB.AppendLine("         EthnicGroupDsc, Gender, SubString(PupilContact.postCode, 1, 2),")
        sqlSB.AppendLine("         dbo.getProvisionsTeachers(tblProvision.Provision, tblProvision.StartDate, tblProvision.EndDate)")

        Return sqlSB.ToString

    End Function
    ''' <summary>
    ''' Lists pupils in ActivityType 'W' provisions for the year on optKS2IVTPupilsContinuing and
    ''' flags whether each one went on to a provision of another activity type in the following
    ''' period year.
    ''' </summary>
    Private Function GetAnalysis4SQL() As String

        Dim sqlSB As StringBuilder = New StringBuilder

        sqlSB.AppendLine("select")
        sqlSB.AppendLine(" SchoolContact.ContactName,")
        sqlSB.AppendLine(" ActivityPlanDsc,")
        sqlSB.AppendLine(" AreaDsc,")
        sqlSB.AppendLine(" DepartmentDsc,")
        sqlSB.AppendLine(" FundingDsc,")
        sqlSB.AppendLine(" SubString(SchoolContact.postCode,1,2) as SchoolPostCodeArea,")
        sqlSB.AppendLine(" PupilContact.FirstName,")
        sqlSB.AppendLine(" PupilContact.LastName,")
        sqlSB.AppendLine(" isnull(EthnicGroupDsc,'') as EthnicGroupDsc,")
        sqlSB.AppendLine(" Gender,")
        sqlSB.AppendLine(" SubString(PupilContact.postCode,1,2) as PupilPostCodeArea,")
        sqlSB.AppendLine(" dbo.getProvisionsTeachers(tblProvision.Provision,tblProvision.StartDate,tblProvision.EndDate) as Teachers,")
        ' Continuing is 1 when the correlated subquery finds the same pupil (P.PupilID = outer
        ' tblPupil.PupilID) in a provision of another type; for an outer PeriodYear of 5, only
        ' periods with PeriodYear 6 count.
        sqlSB.AppendLine(" case")
        sqlSB.AppendLine("	    when (")
        sqlSB.AppendLine("	        exists (")
        sqlSB.AppendLine("		        select	*")
        sqlSB.AppendLine("			    from	tblActivityPlan")
        sqlSB.AppendLine("				inner join tblProvisionType on tblActivityPlan.ProvisionType = tblProvisionType.ProvisionType")
        sqlSB.AppendLine("				inner join tblProvisionPeriod CD on tblProvisionType.ProvisionType = CD.ProvisionType")
        sqlSB.AppendLine("				inner join tblProvision on CD.ProvisionPeriod = tblProvision.ProvisionPeriod")
        sqlSB.AppendLine("										and tblActivityPlan.ActivityPlan = tblProvision.ActivityPlan")
        sqlSB.AppendLine("				inner join tblActivity on tblActivityPlan.Activity = tblActivity.Activity")
        sqlSB.AppendLine("				inner join tblActivityGroup on tblActivity.ActivityGroup = tblActivityGroup.ActivityGroup")
        sqlSB.AppendLine("				inner join tblPupilProvision on tblProvision.Provision = tblPupilProvision.Provision")
        sqlSB.AppendLine("				inner join tblPupilTuitionDetail on tblPupilProvision.PupilTuitionDetail = tblPupilTuitionDetail.PupilTuitionDetail")
        sqlSB.AppendLine("				inner join tblPupilTuition on tblPupilTuitionDetail.PupilTuitionID = tblPupilTuition.PupilTuitionID")
        sqlSB.AppendLine("				inner join tblPupil P on tblPupilTuition.PupilID = P.PupilID")
        sqlSB.AppendLine("				inner join tblContact PupilContact on P.PupilID = PupilContact.ContactID")
        sqlSB.AppendLine("			    where	P.PupilID=tblPupil.PupilID")
        ' The +1 refers to the outer query's tblProvisionPeriod, so the match is measured from
        ' each row's own year and not from the selected option.
        sqlSB.AppendLine("				and		CD.PeriodYear=tblProvisionPeriod.PeriodYear+1")
        sqlSB.AppendLine("				and		tblActivityGroup.ActivityType<>'W'")
        sqlSB.AppendLine("			)")
        sqlSB.AppendLine("		) then 1")
        sqlSB.AppendLine("			else 0")
        sqlSB.AppendLine("		end as Continuing,")
        ' Percentage repeats the same test but yields 100 or 0, so an average of this column over
        ' rows gives the share continuing directly, e.g. 3 of 4 pupils gives 75.
        sqlSB.AppendLine("		case")
        sqlSB.AppendLine("			when (")
        sqlSB.AppendLine("		exists (")
        sqlSB.AppendLine("			select	*")
        sqlSB.AppendLine("				from	tblActivityPlan")
        sqlSB.AppendLine("						inner join tblProvisionType on tblActivityPlan.ProvisionType=tblProvisionType.ProvisionType")
        sqlSB.AppendLine("						inner join tblProvisionPeriod CD on tblProvisionType.ProvisionType=CD.ProvisionType")
        sqlSB.AppendLine("						inner join tblActivity on tblActivityPlan.Activity=tblActivity.Activity")
        sqlSB.AppendLine("						inner join tblActivityGroup on tblActivity.ActivityGroup=tblActivityGroup.ActivityGroup")
        sqlSB.AppendLine("						inner join tblProvision on tblProvision.ProvisionPeriod=CD.ProvisionPeriod")
        sqlSB.AppendLine("												and tblActivityPlan.ActivityPlan=tblProvision.Activityplan")
        sqlSB.AppendLine("						inner join tblPupilProvision on tblProvision.Provision=tblPupilProvision.Provision")
        sqlSB.AppendLine("						inner join tblPupilTuitionDetail on tblPupilProvision.PupilTuitionDetail=tblPupilTuitionDetail.PupilTuitionDetail")
        sqlSB.AppendLine("						inner join tblPupilTuition on tblPupilTuitionDetail.PupilTuitionID=tblPupilTuition.PupilTuitionID")
        sqlSB.AppendLine("						inner join tblPupil P on tblPupilTuition.PupilID=P.PupilID")
        sqlSB.AppendLine("						inner join tblContact PupilContact on P.PupilID = PupilContact.ContactID")
        sqlSB.AppendLine("				where	P.PupilID=tblPupil.PupilID")
        sqlSB.AppendLine("				and		CD.PeriodYear=tblProvisionPeriod.PeriodYear+1")
        sqlSB.AppendLine("				and		tblActivityGroup.ActivityType<>'W'")
        sqlSB.AppendLine("			)")
        sqlSB.AppendLine("		) then 100")
        sqlSB.AppendLine("			else 0")
        sqlSB.AppendLine("		end as Percentage")
        sqlSB.AppendLine("	from	")
        sqlSB.AppendLine("		tblActivityPlan")
        sqlSB.AppendLine("		inner join tblProvisionType on tblActivityPlan.ProvisionType=tblProvisionType.ProvisionType")
        sqlSB.AppendLine("		inner join tblProvisionPeriod on tblProvisionType.ProvisionType=tblProvisionPeriod.ProvisionType")
        sqlSB.AppendLine("		inner join tblSchool on tblActivityPlan.VenueContactID=tblSchool.SchoolID")
        sqlSB.AppendLine("		inner join tblContact SchoolContact on tblSchool.SchoolID=SchoolContact.ContactID")
        sqlSB.AppendLine("		inner join tblProvision on tblProvision.ProvisionPeriod=tblProvisionPeriod.ProvisionPeriod")
        sqlSB.AppendLine("								and tblActivityPlan.ActivityPlan=tblProvision.Activityplan")
        sqlSB.AppendLine("		inner join tblActivity on tblActivityPlan.Activity=tblActivity.Activity")
        sqlSB.AppendLine("		inner join tblArea on tblSchool.Area=tblArea.Area")
        sqlSB.AppendLine("		inner join tblDepartment on tblSchool.Department=tblDepartment.Department")
        sqlSB.AppendLine("		inner join tblFunding on tblSchool.Funding=tblFunding.Funding")
        sqlSB.AppendLine("		inner join tblActivityGroup on tblActivity.ActivityGroup=tblActivityGroup.ActivityGroup")
        sqlSB.AppendLine("		inner join tblPupilProvision on tblProvision.Provision=tblPupilProvision.Provision")
        sqlSB.AppendLine("		inner join tblPupilTuitionDetail on tblPupilProvision.PupilTuitionDetail=tblPupilTuitionDetail.PupilTuitionDetail")
        sqlSB.AppendLine("		inner join tblPupilTuition on tblPupilTuitionDetail.PupilTuitionID=tblPupilTuition.PupilTuitionID")
        sqlSB.AppendLine("		inner join tblPupil on tblPupilTuition.PupilID=tblPupil.PupilID")
        sqlSB.AppendLine("		inner join tblContact PupilContact on tblPupil.PupilID=PupilContact.ContactID")
        ' The left join keeps pupils with no ethnic group, and their description shows as an empty
        ' string.
        sqlSB.AppendLine("		left join tblEthnicGroup on tblPupil.EthnicGroup=tblEthnicGroup.EthnicGroup")
        sqlSB.AppendLine("	where	tblActivityGroup.ActivityType='W'")
        ' Only the outer rows are limited to the selected year; the subqueries look one year ahead
        ' of it.
        sqlSB.AppendLine(" and     PeriodYear=" & optKS2IVTPupilsContinuing.Value())
        ' The grouping includes tblPupil.PupilID so that two pupils with the same name and details
        ' stay as separate rows.
        sqlSB.AppendLine("group by PeriodYear,SchoolContact.ContactName,ActivityPlanDsc,AreaDsc,DepartmentDsc,")
        sqlSB.AppendLine("FundingDsc,SubString(SchoolContact.postCode,1,2),PupilContact.FirstName,PupilContact.LastName,")
        sqlSB.AppendLine("	EthnicGroupDsc,Gender,SubString(PupilContact.postCode,1,2),")
        sqlSB.AppendLine("	dbo.getProvisionsTeachers(tblProvision.Provision,tblProvision.StartDate,tblProvision.EndDate),")
        sqlSB.AppendLine("tblPupil.PupilID")

        Return sqlSB.ToString

    End Function
    ''' <summary>
    ''' Lists pupils who are group members on the date chosen in dtpPupilsInGroup, with personal
    ''' details, latest school, group name and subject.
    ''' </summary>
    Private Function GetAnalysis5SQL() As String

        Dim sqlSB As StringBuilder = New StringBuilder

        sqlSB.AppendLine("select")
        sqlSB.AppendLine("tblContact.[LastName],")
        sqlSB.AppendLine("tblContact.[FirstName],")
        sqlSB.AppendLine("tblPupil.[Gender],")
        sqlSB.AppendLine("substring(tblContact.[PostCode],1,2),")
        ' DATEDIFF with year counts the calendar year boundaries crossed, so the age goes up on 1
        ' January rather than on the birthday.
        sqlSB.AppendLine("datediff(year,tblContact.[DOB],getDate()) as Age,")
        ' Ethnic group and funding descriptions are looked up with scalar subqueries and become
        ' empty strings when there is no match.
        sqlSB.AppendLine("isnull((select [EthnicGroupDsc] from tblEthnicGroup where tblEthnicGroup.EthnicGroup = tblPupil.EthnicGroup),'') as EthnicGroup,")
        sqlSB.AppendLine("tblPupil.[SEN],")
        sqlSB.AppendLine("tblPupil.LookedAfterChild,")
        sqlSB.AppendLine("isnull((select [FundingDsc] from tblFunding where tblFunding.Funding = tblPupil.Funding),'') as ChargeCategory,")
        sqlSB.AppendLine("tblPupil.[Adult],")
        ' School is the contact name of the tblPupilSchool row with the latest StartDate for the
        ' pupil, or an empty string when there is none.
        sqlSB.AppendLine("isnull((select ContactName from tblContact where ContactID=(Select top 1 SchoolID from tblPupilSchool where tblPupilSchool.PupilID=tblPupil.PupilID order by StartDate desc )),'') As School,")
        sqlSB.AppendLine("GC.ContactName as GroupName, ")
        sqlSB.AppendLine("tblSubject.SubjectDsc")

        sqlSB.AppendLine("from tblPupil")
        sqlSB.AppendLine("inner join tblContact on tblPupil.PupilId = tblContact.ContactID")
        sqlSB.AppendLine("inner join tblGroupMember on tblPupil.PupilId = tblGroupMember.PupilId")
        sqlSB.AppendLine("inner join tblGroup on tblGroupMember.GroupId = tblGroup.GroupId")
        sqlSB.AppendLine("inner join tblSubject on tblGroupMember.Subject = tblSubject.Subject")
        ' tblContact is joined a second time under the alias GC to give the group's own contact
        ' name, apart from the pupil's contact row.
        sqlSB.AppendLine("inner join tblContact GC on GC.ContactID = tblGroup.GroupID")

        sqlSB.AppendLine("where")
        ' The date is formatted once with the named "Medium Date" format and used for both bounds
        ' through {0}: a membership counts if it started before that date and has no finish date
        ' or finishes on or after it.
        sqlSB.AppendLine(String.Format("StartDate<'{0}' and (FinishDate is Null or FinishDate>='{0}')", Format(dtpPupilsInGroup.Value.date, "Medium Date")))

        Return sqlSB.ToString
    End Function
End Class
