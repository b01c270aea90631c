' Shows one pupil's tuition in a grid, with lesson plan detail and billing period grids beside it,
' and saves the edited list back through the PupilTuition data object. BuildRibbon must run before
' Display, because Display and the tool handlers use the ContainerToolBarManager that BuildRibbon
' stores. Display loads the list and sets UpdateContext, the callbacks and an empty venue list,
' all of which UpdateTuition later saves with. The m_ShowAll, m_ShowPupilBIlling and
' m_ShowPupilTuitionDetail flags are flipped by ribbon tools and drive the tuition filter and the
' display mode.
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.CoreV4
Imports Tortenix.DataObject


Partial Public Class TortenixPupilTuition

    Inherits System.Windows.Forms.UserControl

    Private WithEvents frmPupilFinish As frmPupilFinish
    Private WithEvents m_frmPupilCourse As frmPupilCourse
    ''' <summary>
    ''' Starts False and is only flipped by the Tuition_ShowBilling tool before the display mode is
    ''' refreshed.
    ''' </summary>
    Private m_ShowPupilBIlling As Boolean = False
    ''' <summary>
    ''' Display sets this True when courses are not used and False when they are; the
    ''' Tuition_ShowTuitionDetail tool flips it afterwards.
    ''' </summary>
    Private m_ShowPupilTuitionDetail As Boolean = False

    Public Sub New()

        MyBase.New()
        ' This call is required by the designer.
        InitializeComponent()

        Me.Dock = DockStyle.Fill

        ' Handlers are attached once here; Display detaches and reattaches them so each grid keeps
        ' a single subscription however often Display is called.
        addhandlers()

        ' Add any initialization after the InitializeComponent() call.

        Me.SplitContainer2.Panel2Collapsed = True

    End Sub

    ''' <summary>
    ''' Returns True when saved and False after showing the error, so a caller can stop on failure;
    ''' it relies on Display having set UpdateContext and both lists.
    ''' </summary>
    Public Function UpdateTuition() As Boolean

        ' UpdateData commits any cell still in edit mode to its bound object, so the save below
        ' includes the last typed value.
        Me.dgTuition.UpdateData()
        Me.dgLessonPlanDetail.UpdateData()

        Try

            Using oData As New PupilTuition(CoreV4.Common.ConnectionKey)
                ' The venue list is the one Display created empty and handed to frmPupilCourse, so
                ' it carries whatever that form added.
                oData.UpdatePupilTuitionList(Me.UpdateContext, m_tblPupilTuitionList, m_tblDiaryVenueList)
            End Using

            Return True

        Catch ex As Exception

            ShowErrorMessage("There was a problem with saving the tuition - " & GetCompleteErrorText(ex), "Update Error")

            Return False

        End Try

    End Function

    Private Sub modified()
        ' Invoke runs the host's callback on the thread that owns this control, which needs the
        ' control's handle to exist.
        Me.Invoke(m_dModifiedCallback)
    End Sub

    ''' <summary>
    ''' AddHandler twice would make each handler run twice per edit, so every call here must be
    ''' matched by removehandlers first.
    ''' </summary>
    Private Sub addhandlers()

        AddHandler dgLessonPlanDetail.AfterCellUpdate, AddressOf dgLessonPlanDetail_AfterCellUpdate
        AddHandler dgTuition.AfterCellUpdate, AddressOf dgTuition_AfterCellUpdate
        AddHandler dgPupilBillingPeriod.AfterCellUpdate, AddressOf dgPupilBillingPeriod_AfterCellUpdate

    End Sub

    Private Sub removehandlers()

        RemoveHandler dgLessonPlanDetail.AfterCellUpdate, AddressOf dgLessonPlanDetail_AfterCellUpdate
        RemoveHandler dgTuition.AfterCellUpdate, AddressOf dgTuition_AfterCellUpdate
        RemoveHandler dgPupilBillingPeriod.AfterCellUpdate, AddressOf dgPupilBillingPeriod_AfterCellUpdate

    End Sub

    ''' <summary>
    ''' Sets all per-pupil state, loads the pupil's tuition and adapts the grid and ribbon to
    ''' product and parameter settings before binding.
    ''' </summary>
    Public Sub Display(FunctionKey As String, tblPupil As Tortenix.DataObject.Models.tblPupil, dModifiedCallback As System.Delegate, dShowPopupMenu As System.Delegate)

        Me.UpdateContext = New DataObject.UpdateContext(CoreV4.Common.CurrenttblUser.UserID, FunctionKey)
        Me.m_ShowAll = True
        Me.m_dModifiedCallback = dModifiedCallback
        Me.m_tblPupil = tblPupil
        Me.m_dShowPopupMenu = dShowPopupMenu

        ' Removing before adding keeps exactly one subscription, since the constructor already
        ' attached the handlers.
        removehandlers()

        Using oData = New PupilTuition(Tortenix.CoreV4.Common.ConnectionKey)
            ' The False argument is passed unchanged to GetPupilTuitionByPupilID.
            Me.m_tblPupilTuitionList = oData.GetPupilTuitionByPupilID(tblPupil.PupilID, False)
        End Using
        ' Each Display starts a new empty venue list, so venues from a previous pupil are not
        ' saved with this one.
        Me.m_tblDiaryVenueList = New List(Of Tortenix.DataObject.Models.tblDiaryVenue)

        addhandlers()

        ContainerToolBarManager.Ribbon.Tabs("Tuition").Groups("Tuition_LessonPlan").Visible = True
        ContainerToolBarManager.Ribbon.Tabs("Tuition").Groups("Tuition_LessonPlanDetail").Visible = True
        ContainerToolBarManager.Tools("Tuition_ToggleAttendance").SharedProps.Caption = "Show Attendance"

        'The following line of code relevent for EM only. 
        If Common.Product.Key.ToString.ToLower = "ensemblemanager" Then
            ' When the product key matches case-insensitively, the charge and payer columns and
            ' the lesson plan detail ribbon group are hidden.
            dgLessonPlanDetail.DisplayLayout.Bands(0).Columns.Item("Charge").Hidden = True
            dgLessonPlanDetail.DisplayLayout.Bands(0).Columns.Item("PayerName").Hidden = True
            ContainerToolBarManager.Ribbon.Tabs("Tuition").Groups("Tuition_LessonPlanDetail").Visible = False
        End If

        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseCoachRoutes = False Then
            dgTuition.DisplayLayout.Bands(0).Columns.Item("CoachRoute").Hidden = True
            dgTuition.DisplayLayout.Bands(0).Columns.Item("CoachRouteStop").Hidden = True
        End If

        ContainerToolBarManager.Tools("Tuition_ShowAll").SharedProps.Caption = "Show Current Tuition"

        Me.bsPupilTuition.DataSource = m_tblPupilTuitionList
        Me.dgTuition.DataSource = Me.bsPupilTuition

        ' With only one billing type to pick, the column carries no choice and is hidden.
        If Me.cbxBillingType.Rows.Count = 1 Then
            Me.dgTuition.DisplayLayout.Bands(0).Columns.Item("BillingType").Hidden = True
        End If

        ' The Origin column stays visible only when the portal parameters hold a header logo.
        If ParameterPortal.tblParameterPortal(Common.ConnectionKey).HeaderLogo Is Nothing Then
            Me.dgTuition.DisplayLayout.Bands(0).Columns.Item("Origin").Hidden = True
        End If

        ' Without courses the grid stays flat and detail shows; with courses rows are grouped by
        ' course, expanded and the first data row activated.
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseCourses = False Then
            Me.dgTuition.DisplayLayout.Bands(0).Columns.Item("CourseID").Hidden = True
            Me.dgTuition.DisplayLayout.Bands(0).Columns.Item("CourseModuleID").Hidden = True
            ContainerToolBarManager.Ribbon.Tabs("Tuition").Groups("Tuition_Courses").Visible = False
            m_ShowPupilTuitionDetail = True
        Else
            Me.dgTuition.DisplayLayout.GroupByBox.Hidden = True
            Me.dgTuition.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
            m_ShowPupilTuitionDetail = False

            ' The arguments are ascending (False) and group-by (True), so rows are grouped by
            ' CourseID in ascending order.
            Me.dgTuition.DisplayLayout.Bands(0).SortedColumns.Add("CourseID", False, True)

            Dim ge = Me.dgTuition.Rows.GetEnumerator
            While ge.MoveNext
                ' After grouping, the top-level rows are group-by rows, and ExpandAll opens each
                ' group with everything below it.
                Dim rw As UltraGridGroupByRow = ge.Current
                If rw.IsGroupByRow Then
                    rw.ExpandAll()
                End If
            End While

            Dim items = Me.dgTuition.Rows.GetAllNonGroupByRows()
            If items.Count <> 0 Then
                ' GetAllNonGroupByRows skips the group headers, so the first real tuition row is
                ' activated, and nothing is activated when the list is empty.
                items(0).Activate()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Merges this panel's tools into the host's tuition ribbon tab with the "Tuition_" prefix that
    ''' RibbonToolClick and the display code test for.
    ''' </summary>
    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        CoreFunctions.MergeRibbon("Tuition_", RibbonTab, tbManager, 0)
    End Sub

    ''' <summary>
    ''' Handles the tuition tools of the host's ribbon; returns False for any other key.
    ''' </summary>
    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean

        ' True tells the host the key was handled here; only Case Else returns False.
        Select Case e.Tool.Key

            Case "Tuition_EnterFinishDate"
                ' The finish date is entered for the active lesson plan line, else for the
                ' first line of the active tuition.
                Dim tblPupilProvision As DataObject.Models.tblPupilProvision = Nothing
                If dgLessonPlanDetail.ActiveRow IsNot Nothing AndAlso TypeOf dgLessonPlanDetail.ActiveRow.ListObject Is DataObject.Models.tblPupilProvision Then
                    tblPupilProvision = DirectCast(dgLessonPlanDetail.ActiveRow.ListObject, DataObject.Models.tblPupilProvision)
                ElseIf dgTuition.ActiveRow IsNot Nothing AndAlso TypeOf dgTuition.ActiveRow.ListObject Is DataObject.Models.tblPupilTuition Then
                    ' Takes the first provision across the tuition's details; when none exists it
                    ' stays Nothing and no finish date dialog opens.
                    tblPupilProvision = DirectCast(dgTuition.ActiveRow.ListObject, DataObject.Models.tblPupilTuition).tblPupilTuitionDetails.SelectMany(Function(O) O.tblPupilProvisions).FirstOrDefault
                End If
                If tblPupilProvision IsNot Nothing Then
                    EnterFinishDate(tblPupilProvision)
                End If
                Return True

            Case "Tuition_ShowAll"
                m_ShowAll = Not m_ShowAll
                ' The caption names the action the next click will take: while all tuition shows,
                ' it offers "Show Current Tuition".
                ContainerToolBarManager.Tools("Tuition_ShowAll").SharedProps.Caption = If(m_ShowAll, "Show Current Tuition", "Show All Tuition")
                LoadPupilTuitionGrid()
                Return True

            Case "Tuition_ShowTuitionDetail"
                m_ShowPupilTuitionDetail = Not m_ShowPupilTuitionDetail
                refreshTuitionDisplayMode()
                Return True

            Case "Tuition_ShowBilling"
                m_ShowPupilBIlling = Not m_ShowPupilBIlling
                refreshTuitionDisplayMode()
                Return True

            Case "Tuition_ToggleAttendance"
                Dim colAttendance = dgLessonPlanDetail.DisplayLayout.Bands(0).Columns("Attendance")
                colAttendance.Hidden = Not colAttendance.Hidden
                ' Same pattern: a hidden column gives "Show Attendance", a visible one "Hide
                ' Attendance".
                ContainerToolBarManager.Tools("Tuition_ToggleAttendance").SharedProps.Caption = If(colAttendance.Hidden, "Show Attendance", "Hide Attendance")
                Return True

            Case "Tuition_AddModule"
                ' A new form is made on each click, and the WithEvents field then follows only the
                ' newest one.
                m_frmPupilCourse = New frmPupilCourse
                m_frmPupilCourse.Display(frmPupilCourse.sourceType.PupilCourse, m_tblDiaryVenueList, m_tblPupil)
                Return True

            Case Else
                Return False

        End Select

    End Function

    ''' <summary>
    ''' Applies or removes the finish date filter according to m_ShowAll, then refreshes or empties
    ''' the detail grids for the active row.
    ''' </summary>
    Public Sub LoadPupilTuitionGrid()


        If m_ShowAll = True Then
            Me.dgTuition.DisplayLayout.Bands(0).ColumnFilters.Item("FinishDate").FilterConditions.Clear()
        Else
            ' Now.Date is today at midnight, so with a finish date of today a row fails
            ' GreaterThan and is hidden, while tomorrow's passes.
            Dim dCal As Date = Now.Date

            ' Or joins the two conditions, so a row shows if it finishes after today or has no
            ' finish date at all.
            Me.dgTuition.DisplayLayout.Bands(0).ColumnFilters.Item("FinishDate").LogicalOperator = FilterLogicalOperator.Or
            Me.dgTuition.DisplayLayout.Bands(0).ColumnFilters.Item("FinishDate").FilterConditions.Add(FilterComparisionOperator.GreaterThan, dCal)
            Me.dgTuition.DisplayLayout.Bands(0).ColumnFilters.Item("FinishDate").FilterConditions.Add(FilterComparisionOperator.Equals, Nothing)

        End If

        If Me.dgTuition.ActiveRow IsNot Nothing Then
            ' If the filter has hidden the active row, both detail grids are bound to new empty
            ' lists so they do not keep showing its provisions and billing periods.
            If Me.dgTuition.ActiveRow.IsFilteredOut Then
                Dim program As New List(Of Tortenix.DataObject.Models.tblPupilProvision)
                Dim periods As New List(Of Tortenix.DataObject.Models.tblPupilBillingPeriod)
                Me.bsPupilProvision.DataSource = program
                Me.bsPupilBillingPeriod.DataSource = periods
            Else
                refreshPupilTuition()
            End If
        End If

    End Sub

End Class
