' Sets up and switches the layout of a schedule user control built on an Infragistics ribbon
' toolbar and grids. InitSchedule loads the parameter table, provision types, teachers, venue
' rooms and combo lookups. It also builds one ribbon filter button per provision type, configures
' the activity-plan, provision, schedule and waiting-list grids, attaches event handlers and
' finally sets isInitialised. doFormLayout then hides every Schedule ribbon group and re-shows
' only those that belong to the chosen view, calling SetProvisionsVisibility to collapse or expand
' the provisions panel. m_tblParameterEducation and m_ownerType are shared across these methods,
' and doFormLayout reads the parameter table, so InitSchedule has to run before any layout switch.
Imports Tortenix.CoreV4

Partial Public Class TortenixSchedule
    Inherits System.Windows.Forms.UserControl

#Region "User Layout"
    ''' <summary>
    ''' ToolKey names the view tool the user picked; the whole switch runs between BeginUpdate and a
    ''' Finally EndUpdate, so toolbar updating is resumed even when a step throws.
    ''' </summary>
    Private Sub doFormLayout(ByVal ToolKey As String)
        Try
            ContainerToolBarManager.BeginUpdate()

            'Ensure appropriate toolbar groups are visible / invisible
            Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_NewActivity").Visible = False
            Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_Activities").Visible = False
            Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_Requirements").Visible = False
            Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_Pupils").Visible = False
            Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_WaitingList").Visible = False
            Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_DiaryDateRange").Visible = False
            Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_DiaryEntry").Visible = False
            Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_DiaryItems").Visible = False
            Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_DiaryView").Visible = False
            Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_Filter").Visible = False

            'Set all buttons required to begin
            Me.ContainerToolBarManager.Tools("Schedule_Activities").SharedProps.Visible = True
            Me.ContainerToolBarManager.Tools("Schedule_Diary").SharedProps.Visible = True
            Me.ContainerToolBarManager.Tools("Schedule_Pupils").SharedProps.Visible = True
            Me.ContainerToolBarManager.Tools("Schedule_NonWorkingTime").SharedProps.Visible = True
            Me.ContainerToolBarManager.Tools("Schedule_WaitingList").SharedProps.Visible = True

            'Set all buttons not required to begin
            Me.ContainerToolBarManager.Tools(ToolKey).SharedProps.Visible = False
            Me.ContainerToolBarManager.Tools("Schedule_CreateMakeUpLesson").SharedProps.Visible = False
            Me.ContainerToolBarManager.Tools("Schedule_RemoveMakeUpLesson").SharedProps.Visible = False
            ' These parameter flags only ever hide the tools here; nothing in this method makes
            ' them visible again.
            If Not m_tblParameterEducation.UseCourses Then
                Me.ContainerToolBarManager.Tools("Schedule_ModuleActivity").SharedProps.Visible = False
            End If
            If Not m_tblParameterEducation.UseActivityGroups Then
                Me.ContainerToolBarManager.Tools("Schedule_NewAllowance").SharedProps.Visible = False
            End If

            'Set buttons according to what tool has been selected.
            Select Case ToolKey
                Case "Schedule_Activities"

                    Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_NewActivity").Visible = True
                    Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_Filter").Visible = True

                    ' Show both Activity plan and provisions
                    Me.SplitSchedule_Detail.Panel1Collapsed = False
                    ' The detail tab is chosen before SetProvisionsVisibility runs because that
                    ' method shows the Requirements and DiaryItems groups only when the DiaryList
                    ' tab is selected.
                    Me.tcDetail.SelectedTab = tcDetail.Tabs("DiaryList")

                    ' Handle switch between Activity Plan / Provisions
                    If Me.SplitActivityPlan_Detail.Panel2Collapsed = True Then
                        SetProvisionsVisibility(False)
                    Else
                        ' IsDataRow excludes group-by rows, which appear when courses are used
                        ' because the grid is then grouped by CourseID and CourseModuleID, and
                        ' which have no ActivityPlan cell.
                        If Not Me.dgActivityPlan.ActiveRow Is Nothing _
                        AndAlso Me.dgActivityPlan.ActiveRow.IsDataRow Then
                            Me.EnsureProvisionsLoadedForActivityPlan(Me.dgActivityPlan.ActiveRow.Cells("ActivityPlan").Value)
                        End If
                        SetProvisionsVisibility(True)
                    End If

                    ' Schedule_Activities is only visible if there are rows in the grid
                    If Me.dgActivityPlan.Rows.GetFilteredInNonGroupByRows.Length > 0 Then
                        Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_Activities").Visible = True
                    End If

                Case "Schedule_Diary"

                    Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_DiaryDateRange").Visible = True
                    Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_DiaryEntry").Visible = True
                    Me.ContainerToolBarManager.Tools("Schedule_EmailDiaryEntry").SharedProps.Enabled = False
                    ' For owner type "T", InitSchedule removes Schedule_TextDiaryEntry from the
                    ' Tools collection, so it is only touched for other owner types.
                    If Not m_ownerType = "T" Then
                        Me.ContainerToolBarManager.Tools("Schedule_TextDiaryEntry").SharedProps.Enabled = False
                    End If
                    Me.ContainerToolBarManager.Tools("Schedule_ExtractDiaryEntry").SharedProps.Enabled = False
                    Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_DiaryView").Visible = True

                Case "Schedule_Pupils"

                    ' only show provision
                    Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_Pupils").Visible = True
                    ' Collapsing Panel1 leaves only the detail side of the split, here on the
                    ' Tuition tab.
                    Me.SplitSchedule_Detail.Panel1Collapsed = True
                    Me.tcDetail.SelectedTab = tcDetail.Tabs("Tuition")
                    SetProvisionsVisibility(True)

                Case "Schedule_NonWorkingTime"
                    ' Only the main tab changes; no ribbon group is re-shown for this view, so all
                    ' groups stay hidden.
                    Me.tcMainDisplay.SelectedTab = Me.tcMainDisplay.Tabs("NonWorkingTime")

                Case "Schedule_WaitingList"
                    Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_WaitingList").Visible = True
                    ' only show provision
                    Me.SplitSchedule_Detail.Panel1Collapsed = True
                    Me.tcDetail.SelectedTab = Me.tcDetail.Tabs("WaitingList")
                    ' Unlike the Activities case there is no IsDataRow check, and provisions are
                    ' shown only when some row is active.
                    If Not Me.dgActivityPlan.ActiveRow Is Nothing Then
                        If Not Me.dgActivityPlan.ActiveRow.Cells Is Nothing Then
                            EnsureProvisionsLoadedForActivityPlan(Me.dgActivityPlan.ActiveRow.Cells("ActivityPlan").Value)
                        End If
                        SetProvisionsVisibility(True)
                    End If

            End Select

        Catch ex As Exception
            ' Any exception is shown to the user, and the ribbon is left in whatever partly
            ' applied state it reached.
            Tortenix.CoreV4.CoreFunctions.ShowErrorMessage(String.Format("Layout Error: {0}", ex.Message), "Do Form Layout")
        Finally
            Me.ContainerToolBarManager.EndUpdate()
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Runs once to fill lookups, build filter buttons and configure the grids. Unlike doFormLayout
    ''' it has no Try, so an exception propagates and isInitialised stays unset.
    ''' </summary>
    Private Sub InitSchedule()

        Dim ProvisionTypes As List(Of Tortenix.DataObject.dtoProvisionTypeLookup)
        Using objProvisionType As New ProvisionType(Tortenix.CoreV4.Common.ConnectionKey)

            ProvisionTypes = objProvisionType.ProvisionTypeLookup(False, False, "")

        End Using

        m_tblParameterEducation = ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey)
        LookupAcademicYears()

        'Populate CurrentProvisionType with the first item from ProvisionTypes, if any provision types defined.
        If ProvisionTypes.Count = 1 Then
            CurrentProvisionType = ProvisionTypes(0).ID.Value
            m_CurrentProvisionTypeDsc = ProvisionTypes(0).ProvisionTypeDsc
        ElseIf ProvisionTypes.Count > 1 Then
            Dim bcnt As Integer = 0
            For Each item As Tortenix.DataObject.dtoProvisionTypeLookup In ProvisionTypes
                If CurrentProvisionType = Guid.Empty Then
                    CurrentProvisionType = item.ID.Value
                    m_CurrentProvisionTypeDsc = item.ProvisionTypeDsc
                End If
                ' bcnt is incremented before the Mod, so images rotate starting at the second one:
                ' item 1 gives 1 Mod 4 = 1 and image 2, item 3 gives image 4, item 4 gives 4 Mod 4
                ' = 0 and image 1, and item 5 gives image 2 again.
                bcnt += 1

                ' tool key
                Dim ToolKey As String = "Schedule_ProvisionTypeFilter_" & item.ID.ToString

                'set provision type filter ribbon buttons
                Dim ProvisionTypeFilter As New Infragistics.Win.UltraWinToolbars.ButtonTool(ToolKey)
                ProvisionTypeFilter.SharedProps.Caption = item.ProvisionTypeDsc
                ProvisionTypeFilter.SharedProps.Tag = item
                Dim small As New Infragistics.Win.Appearance, large As New Infragistics.Win.Appearance
                Select Case bcnt Mod 4
                    Case 0
                        small.Image = My.Resources.ProvisionTypeFilter1_32
                        large.Image = My.Resources.ProvisionTypeFilter1_32
                    Case 1
                        small.Image = My.Resources.ProvisionTypeFilter2_32
                        large.Image = My.Resources.ProvisionTypeFilter2_32
                    Case 2
                        small.Image = My.Resources.ProvisionTypeFilter3_32
                        large.Image = My.Resources.ProvisionTypeFilter3_32
                    Case Else
                        small.Image = My.Resources.ProvisionTypeFilter4_32
                        large.Image = My.Resources.ProvisionTypeFilter4_32
                End Select


                'Add tool to collection
                ProvisionTypeFilter.SharedProps.AppearancesLarge.Appearance = large
                ProvisionTypeFilter.SharedProps.AppearancesSmall.Appearance = small
                ' The tool is registered in the manager's Tools collection first, then placed in
                ' the Filter group, and its group instance is then addressed by the same key to
                ' make it large.
                Me.ContainerToolBarManager.Tools.Add(ProvisionTypeFilter)
                Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_Filter").Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ProvisionTypeFilter})
                Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_Filter").Tools(ToolKey).InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large

            Next
        End If

        ' Add filter to highlight day/time column, it got lost when switching to UltraWinGrid
        Me.dgActivityPlan.DrawFilter = New GridDrawFilter

        'Ensure that days are sorted appropriately.
        Me.dgActivityPlan.DisplayLayout.Bands(0).Columns("CurrentLessonDay").SortComparer = New DayTimeCustomComparer
        Me.dgActivityPlan.DisplayLayout.Bands(0).Columns("CurrentLessonTime").SortComparer = New DayTimeCustomComparer

        ' With courses on, rows are grouped by CourseID, which is hidden from the grouping UI, and
        ' by CourseModuleID, then sorted ascending by day and time. Hiding the GroupByBox stops
        ' users changing that grouping.
        If m_tblParameterEducation.UseCourses Then
            Me.dgActivityPlan.DisplayLayout.Bands(0).Columns("CourseID").Hidden = False
            Me.dgActivityPlan.DisplayLayout.Bands(0).Columns("CourseModuleID").Hidden = False
            ' Group by course ID is automatic and hidden
            Me.dgActivityPlan.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
            ' GroupByMode values are combined with +, so the column keeps the default mode plus
            ' the hidden flag.
            Me.dgActivityPlan.DisplayLayout.Bands(0).Columns("CourseID").GroupByMode = Infragistics.Win.UltraWinGrid.GroupByMode.Default + Infragistics.Win.UltraWinGrid.GroupByMode.Hidden
            Me.dgActivityPlan.DisplayLayout.Bands(0).SortedColumns.Add("CourseID", False, True)
            Me.dgActivityPlan.DisplayLayout.Bands(0).SortedColumns.Add("CourseModuleID", False, True)
            Me.dgActivityPlan.DisplayLayout.Bands(0).SortedColumns.Add("CurrentLessonDay", False, False)
            Me.dgActivityPlan.DisplayLayout.Bands(0).SortedColumns.Add("CurrentLessonTime", False, False)
            Me.dgActivityPlan.DisplayLayout.GroupByBox.Hidden = True
        Else
            Me.dgActivityPlan.DisplayLayout.Bands(0).Columns("CourseID").Hidden = True
            Me.dgActivityPlan.DisplayLayout.Bands(0).Columns("CourseModuleID").Hidden = True
        End If


        ComboLookup.LookupTeacher(Me.cbxTeacher, True)

        ComboLookup.LookupPayScale(Me.cbxPayscale)
        ComboLookup.LookupCourseModule(Me.cbxCourseModule)

        ComboLookup.LookupCourse(Me.cbxCourse)
        ' If the combo ends up on Guid.Empty, or has no value, because CType of Nothing to Guid
        ' gives Guid.Empty, the text is blanked so no course appears selected.
        If CType(Me.cbxCourse.Value, Guid) = Guid.Empty Then
            Me.cbxCourse.Text = "" ' Remove (selected) default selected course
        End If

        ' Maps teacher ID to "First Last" display name; Hashtable.Add throws on a repeated ID, and
        ' nothing here catches it.
        Me.m_htTeachers = New Hashtable
        Dim teachers As New List(Of Tortenix.DataObject.dtoTeacherLookup)
        Using objT As New Teacher(Tortenix.CoreV4.Common.ConnectionKey)
            teachers = objT.TeacherLookup(True)
        End Using
        For Each o As Tortenix.DataObject.dtoTeacherLookup In teachers
            m_htTeachers.Add(o.ID, String.Format("{0} {1}", o.FirstName, o.LastName))
        Next

        Me.m_htVenueRooms = New Hashtable
        Dim rooms As List(Of Tortenix.DataObject.dtoVenueRoomLookup)
        Using objR As New VenueRoom(Tortenix.CoreV4.Common.ConnectionKey)
            ' Owner type "T" passes Guid.Empty instead of m_ownerId to the room lookup.
            If m_ownerType = "T" Then
                rooms = objR.VenueRoomLookup(False, Guid.Empty)
            Else
                rooms = objR.VenueRoomLookup(False, m_ownerId)
            End If
        End Using
        ' Rooms are sorted by description before being added, mapping room ID to description.
        For Each room As Tortenix.DataObject.dtoVenueRoomLookup In rooms.OrderBy(Function(O) O.RoomDsc).ToList
            m_htVenueRooms.Add(room.ID, room.RoomDsc)
        Next

        ' MaxSessions gets a Short value list in which -1 displays "∞", 0 displays "NA", and 1 to
        ' 40 display themselves; when the parameter is off, the column is simply hidden.
        If ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseProvisionMaxSessions Then
            Dim sessionsList As New Infragistics.Win.ValueList
            sessionsList.ValueListItems.Add(-1S, "∞")
            sessionsList.ValueListItems.Add(0S, "NA")
            For i As Int16 = 1 To 40
                sessionsList.ValueListItems.Add(i, i)
            Next
            Me.dgProvision.DisplayLayout.Bands(0).Columns("MaxSessions").ValueList = sessionsList
        Else
            Me.dgProvision.DisplayLayout.Bands(0).Columns("MaxSessions").Hidden = True
        End If

        ' Set RowStatus visible if UseScheduleStatus
        Me.dgProvision.DisplayLayout.Bands(0).Columns("RowStatus").Hidden = Not ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseScheduleStatus

        ' Add Handlers

        ' grdprovision
        AddHandler dgProvision.InitializeRow, AddressOf dgProvision_InitializeRow
        ' grdschedule
        AddHandler dgSchedule.AfterCellUpdate, AddressOf dgSchedule_AfterCellUpdate
        AddHandler dgSchedule.BeforeCellUpdate, AddressOf dgSchedule_BeforeCellUpdate
        ' The flag is set together with attaching the schedule grid's cell-update handlers, so it
        ' records that they are active.
        Me.m_dgScheduleHandlersEnabled = True

        Me.dgProvision_AddCellUpdateHandlers()

        ' grdproviosn / selection / removal / activityplan
        Me.dgActivityPlan_AddHandlers()

        ' Any existing sort is cleared so the schedule grid sorts ascending on CreateDateTime
        ' alone.
        With Me.dgSchedule
            .DisplayLayout.Bands(0).SortedColumns.Clear()
            .DisplayLayout.Bands(0).SortedColumns.Add("CreateDateTime", False, False)
        End With


        If Not m_tblParameterEducation.UseSubjects Then
            Me.dgWaitingList.DisplayLayout.Bands(0).Columns(("Subject")).Hidden = True
        End If
        ' For owner type "T", the email tools are captioned for venues and both text tools are
        ' removed outright, which is why doFormLayout guards its access to the text entry tool.
        If m_ownerType = "T" Then
            Me.ContainerToolBarManager.Tools("Schedule_EmailDiaryDateRange").SharedProps.Caption = "Email Venues"
            Me.ContainerToolBarManager.Tools("Schedule_EmailDiaryEntry").SharedProps.Caption = "Email Venue"
            Me.ContainerToolBarManager.Tools.Remove(Me.ContainerToolBarManager.Tools("Schedule_TextDiaryEntry"))
            Me.ContainerToolBarManager.Tools.Remove(Me.ContainerToolBarManager.Tools("Schedule_TextDiaryDateRange"))
        Else
            Me.ContainerToolBarManager.Tools("Schedule_EmailDiaryDateRange").SharedProps.Caption = "Email Teachers"
            Me.ContainerToolBarManager.Tools("Schedule_EmailDiaryEntry").SharedProps.Caption = "Email Teachers"
            Me.ContainerToolBarManager.Tools("Schedule_TextDiaryDateRange").SharedProps.Caption = "Text Teachers"
            Me.ContainerToolBarManager.Tools("Schedule_TextDiaryEntry").SharedProps.Caption = "Text Teachers"
        End If

        ' Reached only when every step above succeeds.
        isInitialised = True

    End Sub
    ''' <summary>
    ''' Hiding collapses the provisions panel, hides Requirements and DiaryItems, and sets the
    ''' toggle caption to "Show". Showing sets the caption to "Hide", shows those groups only if the
    ''' DiaryList tab is selected, and refreshes the schedule height. FormatGridRows runs in both
    ''' cases.
    ''' </summary>
    Private Sub SetProvisionsVisibility(ByVal Visible As Boolean)

        ' activity plan 
        Me.SplitActivityPlan_Detail.Panel2Collapsed = Not Visible

        ' ribbon
        If Not Visible Then

            Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_Requirements").Visible = False
            Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_DiaryItems").Visible = False
            Me.ContainerToolBarManager.Tools("Schedule_Provisions").SharedProps.Caption = "Show Provisions"
        Else
            Me.ContainerToolBarManager.Tools("Schedule_Provisions").SharedProps.Caption = "Hide Provisions"
            If Me.tcDetail.Tabs("DiaryList").Selected Then
                Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_DiaryItems").Visible = True
                Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_Requirements").Visible = True
            Else
                Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_DiaryItems").Visible = False
                Me.ContainerToolBarManager.Ribbon.Tabs("Schedule").Groups("Schedule_Requirements").Visible = False
            End If
            RefreshScheduleHeight()
        End If

        'Adjust provision row layout to suit.
        FormatGridRows()

    End Sub
    ''' <summary>
    ''' Owner types "S", "C" and "G" hide the teacher involvement column, and "G" also hides the
    ''' Pupils and NewTuition tools. "T" and any other value change nothing.
    ''' </summary>
    Private Sub SetOwnerTypeLayout()
        Select Case m_ownerType
            Case "S"
                Me.dgProvision.DisplayLayout.Bands(0).Columns("TeacherInvolvementIndicator").Hidden = True
            Case "C"
                Me.dgProvision.DisplayLayout.Bands(0).Columns("TeacherInvolvementIndicator").Hidden = True
            Case "G"
                Me.dgProvision.DisplayLayout.Bands(0).Columns("TeacherInvolvementIndicator").Hidden = True
                ' disable pupils, schedule
                Me.ContainerToolBarManager.Tools("Schedule_Pupils").SharedProps.Visible = False
                Me.ContainerToolBarManager.Tools("Schedule_NewTuition").SharedProps.Visible = False
            Case "T"
        End Select
    End Sub
    ''' <summary>
    ''' Scans only filtered-in, non-group-by rows of the provision grid and passes each one whose
    ''' Provision Guid matches to the row overload, so every matching row is refreshed.
    ''' </summary>
    Private Sub refreshProvisionTeacherInvolvement(tblProvision As Tortenix.DataObject.Models.tblProvision)
        Dim rows As Infragistics.Win.UltraWinGrid.UltraGridRow() = dgProvision.Rows.GetFilteredInNonGroupByRows
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In rows
            If CType(row.Cells("Provision").Value, Guid) = tblProvision.Provision Then
                Me.refreshProvisionTeacherInvolvement(row)
            End If
        Next
    End Sub
End Class
