Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

''' <summary>
''' Enters a diary session for a teacher by hand, for a provision of one of the teacher's activity
''' plans in the timesheet week. The new session is handed to the timesheet through
''' DiaryRecordSaved, which saves it with the timesheet.
''' </summary>
Public Class frmEnterManualDiary
    Inherits frmConfirmBase

    Public Event DiaryRecordSaved(ByVal tblDiaryVenue As tblDiaryVenue, ByVal VenueDsc As String, ByVal TaskResult As Nullable(Of Guid))

    Private m_TeacherID As Guid
    Private m_WeekStart As Date
    Private m_ManualDiaryVenues As List(Of tblDiaryVenue)

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "EnterManualDiary"
    End Sub

    Public Sub New(ByVal TeacherID As Guid, ByVal WeekStart As Date, ByVal ManualDiaryVenues As List(Of tblDiaryVenue))
        MyBase.New()
        InitializeComponent()

        m_TeacherID = TeacherID
        m_WeekStart = WeekStart.Date
        m_ManualDiaryVenues = ManualDiaryVenues

        ComboLookup.LookupActivityPlan(cbxActivityPlan, Guid.Empty, TeacherID, m_WeekStart, m_WeekStart.AddDays(6), Guid.Empty)
        ComboLookup.LookupTaskResult(cbxTaskResult)
        dtpStartDateTime.Value = m_WeekStart.AddHours(9)
    End Sub

    Private Sub frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
        Modified = False
    End Sub

    Private Sub cbxActivityPlan_ValueChanged(sender As Object, e As EventArgs) Handles cbxActivityPlan.ValueChanged
        If TypeOf cbxActivityPlan.Value Is Guid Then
            ComboLookup.LookupProvision(cbxProvision, CType(cbxActivityPlan.Value, Guid))
        End If
    End Sub

    ''' <summary>
    ''' Modified is never set on this form, so closing it without Confirm enters nothing.
    ''' </summary>
    Public Overrides Sub Confirm()

        If Not TypeOf cbxProvision.Value Is Guid Then
            CoreFunctions.ShowErrorMessage("Please select the activity plan and provision", "Enter Manual Diary")
            Return
        End If

        Dim StartDateTime As Date = CDate(dtpStartDateTime.Value)
        If StartDateTime.Date < m_WeekStart OrElse StartDateTime.Date > m_WeekStart.AddDays(6) Then
            CoreFunctions.ShowErrorMessage("The session must fall in the week starting " & m_WeekStart.ToShortDateString, "Enter Manual Diary")
            Return
        End If

        Dim ScheduleID As Guid
        Dim tblTeacherContractLineDetail As tblTeacherContractLineDetail
        Using oSchedule As New Schedule(Common.ConnectionKey)
            ScheduleID = oSchedule.GetScheduleIDFromProvisionForManualDiarise(CType(cbxProvision.Value, Guid))
            tblTeacherContractLineDetail = oSchedule.GetTeacherContractLineDetailsForScheduleAndTeacher(ScheduleID, m_TeacherID).FirstOrDefault
        End Using

        If tblTeacherContractLineDetail Is Nothing Then
            CoreFunctions.ShowErrorMessage("The teacher has no contract for this provision", "Enter Manual Diary")
            Return
        End If

        ' A session already entered by hand for the same schedule and start is not entered twice.
        If m_ManualDiaryVenues.Any(Function(O) O.Schedule = ScheduleID AndAlso O.StartDateTime = StartDateTime) Then
            CoreFunctions.ShowErrorMessage("This session has already been entered", "Enter Manual Diary")
            Return
        End If

        Dim TaskResult As Guid? = Nothing
        If TypeOf cbxTaskResult.Value Is Guid Then TaskResult = CType(cbxTaskResult.Value, Guid)
        Dim Duration As Short = CShort(numDuration.Value)

        Dim tblDiaryVenue As New tblDiaryVenue
        With tblDiaryVenue
            .DiaryVenueId = Guid.NewGuid
            .Schedule = ScheduleID
            .StartDateTime = StartDateTime
            .OrgStartDateTime = StartDateTime
            .Duration = Duration
            .OrgDuration = Duration
            .TaskResult = TaskResult
            .ExtraSession = True
        End With

        Dim tblDiaryUser As New tblDiaryUser
        With tblDiaryUser
            .DiaryUserId = Guid.NewGuid
            .ContactId = m_TeacherID
            .DiaryVenueId = tblDiaryVenue.DiaryVenueId
            .TeacherContractLineDetail = tblTeacherContractLineDetail.TeacherContractLineDetail
            .StartDateTime = StartDateTime
            .OrgStartDateTime = StartDateTime
            .Duration = Duration
            .OrgDuration = Duration
            .TaskResult = TaskResult
        End With
        tblDiaryVenue.tblDiaryUsers.Add(tblDiaryUser)

        RaiseEvent DiaryRecordSaved(tblDiaryVenue, cbxActivityPlan.Text, TaskResult)

        MyBase.Confirm()
        Me.Close()

    End Sub

End Class
