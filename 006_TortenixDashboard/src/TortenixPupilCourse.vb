' A user control that lists one pupil's courses for a fixed date range in a grid and lets the user
' add new tuition through a popup form. Display stores the pupil and the change callback, loads
' the courses into an in-memory list, binds it and shows the control. The ribbon's add tool opens
' frmPupilCourse, whose RowModified event reaches TuitionAdded, which notifies the host, records
' the tuition and appends a grid row. UpdateTuition saves the pending tuition list in one call.
' Display must run first, because the ribbon tool and UpdateTuition use the pupil, context and
' lists it creates.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataProxy
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars

Public Class TortenixPupilCourse
    ''' <summary>
    ''' The range runs from 1 Sep 2012 to 31 Aug 2013 and bounds the GetPupilCourses query.
    ''' </summary>
    Private m_Fromdate As Date = New Date(2012, 9, 1)
    Private m_ToDate As Date = New Date(2013, 8, 31)

    Private m_tblPupil As Tortenix.DataObject.Models.tblPupil
    Private m_dModifiedCallback As [Delegate]
    Private m_dtoPupilCourseList As List(Of dtoPupilCourse)


    Private ContainerToolBarManager As UltraToolbarsManager
    Private WithEvents m_frmPupilCourse As frmPupilCourse
    ''' <summary>
    ''' Created afresh in Display, so any rows collected before Display runs again are dropped.
    ''' </summary>
    Private m_PupilTuitionList As List(Of tblPupilTuition)
    Private m_tblDiaryVenueList As List(Of tblDiaryVenue)


    Private UpdateContext As UpdateContext


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        SplitContainer1.Panel2Collapsed = True
        ' Created once and only cleared and refilled afterwards, so the binding source keeps the
        ' same list instance.
        m_dtoPupilCourseList = New List(Of dtoPupilCourse)
    End Sub


    Public Sub BuildRibbon(ByVal RibbonTab As Infragistics.Win.UltraWinToolbars.RibbonTab)
        ContainerToolBarManager = RibbonTab.Ribbon.ToolbarsManager
        ' Tools merged here carry the "Course_" prefix, which is what RibbonToolClick matches on.
        CoreFunctions.MergeRibbon("Course_", RibbonTab, UltraToolbarsManager1, 0)
    End Sub

    Public Sub Display(ByVal FunctionKey As String, ByVal tblPupil As tblPupil, ByVal dModifiedCallback As [Delegate], ByVal dShowPopupMenu As [Delegate])

        m_dModifiedCallback = dModifiedCallback
        m_tblPupil = tblPupil

        m_tblDiaryVenueList = New List(Of tblDiaryVenue)

        ' Fromdate and ToDate hold the school year from declaration and are set again in Load,
        ' so the course query below does not rely on Load having run first.
        UpdateContext = New Tortenix.DataObject.UpdateContext(Common.CurrenttblUser.UserID, FunctionKey)

        ' Cleared first so that showing another pupil does not mix in the previous pupil's rows.
        m_dtoPupilCourseList.Clear()
        Using p As New Pupil(Common.ConnectionKey)
            m_dtoPupilCourseList.AddRange(p.GetPupilCourses(m_tblPupil.PupilID, m_Fromdate, m_ToDate))
        End Using


        RefreshActivityPlans()

        m_PupilTuitionList = New List(Of tblPupilTuition)
        Me.Show()

    End Sub

    Private Sub modified()
        Me.Invoke(m_dModifiedCallback)
    End Sub

    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean

        ' Only the add key returns True; any other key falls through and the function returns
        ' False by default.
        Select Case e.Tool.Key
            Case "Course_AddPupilCourse"
                m_frmPupilCourse = New frmPupilCourse

                AddHandler m_frmPupilCourse.RowModified, AddressOf TuitionAdded
                m_frmPupilCourse.Display(frmPupilCourse.sourceType.PupilCourse, m_tblDiaryVenueList, m_tblPupil)
                Return True
        End Select

    End Function

    Public Sub RefreshActivityPlans()

        ' List(Of T) raises no change events, so the source is reassigned and rebound to show
        ' appended rows.
        bsPupilCourse.DataSource = m_dtoPupilCourseList
        dgCourses.DataBind()


        SplitContainer1.Panel2Collapsed = True

    End Sub


    Public Sub TuitionAdded(tblPupilTuition As tblPupilTuition, tblActivityPlan As tblActivityPlan)

        modified()
        m_PupilTuitionList.Add(tblPupilTuition)

        ' The row is built from the activity plan and the tuition's start date, so it appears
        ' without reloading the database.
        Dim dtoPupilCourse As New dtoPupilCourse
        With dtoPupilCourse
            .ActivityPlan = tblActivityPlan.ActivityPlan
            .ActivityPlanDsc = tblActivityPlan.ActivityPlanDsc
            .CourseID = tblActivityPlan.CourseID
            .CourseModuleId = tblActivityPlan.CourseModuleID
            .CurrentLessonDay = tblActivityPlan.CurrentLessonDay
            .CurrentLessonDuration = tblActivityPlan.CurrentDuration
            .CurrentLessonTime = tblActivityPlan.CurrentLessonTime
            .StartDate = tblPupilTuition.StartDate

            .Teachers = tblActivityPlan.Teachers
            .VenueDsc = tblActivityPlan.VenueDsc
        End With

        m_dtoPupilCourseList.Add(dtoPupilCourse)

        RefreshActivityPlans()


    End Sub

    Public Function UpdateTuition() As Boolean
        Try
            Using c As New PupilTuition(Common.ConnectionKey)
                ' Sends every tuition collected since Display, together with the venue list, in a
                ' single call.
                c.UpdatePupilTuitionList(UpdateContext, m_PupilTuitionList, m_tblDiaryVenueList)
            End Using
            Return True
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("There was a problem with saving the course.", "Update Error")
            Return False
        End Try
    End Function

    Private Sub TortenixPupilCourse_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If Not Me.DesignMode Then
            ComboLookup.LookupActivity(cbxActivity)
            ComboLookup.LookupCourseModule(cbxCourseModule)
            ComboLookup.LookupCourse(cbxCourse)
            ComboLookup.LookupVenueRoom(cbxVenueRoom, Guid.Empty)

            m_Fromdate = New Date(2012, 9, 1)
            m_ToDate = New Date(2013, 8, 31)
        End If
    End Sub
End Class
