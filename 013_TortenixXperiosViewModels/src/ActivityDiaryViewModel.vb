''' <summary>
''' The entries of one owner in one activity plan year (the activity's own sessions, or one
''' pupil's entries), make-ups left out, in session order, as the plan year's diarise and cost
''' steps read them (ActivityPlanYearViewModel.ActivityDiaryViewModel, PupilDiaryViewModelDictionary).
''' </summary>
Public Class ActivityDiaryViewModel

    Private ReadOnly m_ActivityPlanYearViewModel As ActivityPlanYearViewModel

    Public Sub New(ActivityPlanYearViewModel As ActivityPlanYearViewModel, DiaryViewModelList As List(Of DiaryViewModel))
        m_ActivityPlanYearViewModel = ActivityPlanYearViewModel
        Me.DiaryViewModelList = DiaryViewModelList.Where(Function(x) x.MakeUp = False).OrderBy(Function(x) x.SessionNo).ToList
    End Sub

    Public ReadOnly Property DiaryViewModelList As List(Of DiaryViewModel)

    ''' <summary>
    ''' The entries' models (those read so far).
    ''' </summary>
    Public ReadOnly Property DiaryModelList As List(Of DiaryModel)
        Get
            Return DiaryViewModelList.Select(Function(x) x.ItemModel).Where(Function(x) x IsNot Nothing).ToList
        End Get
    End Property

    ''' <summary>
    ''' The earliest projected start of the entries; Date.MinValue when there are none.
    ''' </summary>
    Public ReadOnly Property ProjStart As Date
        Get
            Return DiaryViewModelList.Select(Function(x) x.ProjStart).DefaultIfEmpty(Date.MinValue).Min
        End Get
    End Property

    ''' <summary>
    ''' The plan year's session and attendance counts, recounted over its entries.
    ''' </summary>
    Public Sub CalculateStats()
        m_ActivityPlanYearViewModel.CalculateStats()
    End Sub

End Class

''' <summary>
''' A diary entry's pupil as the schedule reads them: their tuition place (PupilInfo.PupilActivityID).
''' </summary>
Public Class SchedulePupil
    Public Property PupilInfo As PupilInfo

    Public ReadOnly Property EntityGuid As Guid
        Get
            Return PupilInfo.PupilActivityID
        End Get
    End Property
End Class

''' <summary>
''' A time a pupil is booked elsewhere (an entry of another activity plan year), which a
''' rescheduled session of theirs should not move onto.
''' </summary>
Public Class TransitionConstraint
    Public Property FromDateTime As Date
    Public Property ToDateTime As Date
End Class

''' <summary>
''' What a diary entry's schedule shows: its session, start (and start when it was picked),
''' duration and room.
''' </summary>
Public Class ScheduleDisplayProperties
    Public Property DiaryID As Guid
    Public Property SessionNo As Integer
    Public Property StartDateTime As Date?
    Public Property OrgStartDateTime As Date?
    Public Property Duration As Integer
    Public Property VenueRoom As Guid?
End Class

''' <summary>
''' The schedule of the entry a change was made on, kept per activity plan year and pupil (Nothing
''' for the activity's own sessions): RecreateDiaryEntries diarises the following entries from it.
''' </summary>
Public Class ActivityInstanceScheduleLookupList

    Private ReadOnly Schedules As New Dictionary(Of String, ScheduleDisplayProperties)

    Public Sub StoreActivityInstanceSchedule(Pupil As Guid?, ActivityPlanYear As Guid?, DiaryID As Guid, Schedule As ScheduleDisplayProperties)
        If Schedule Is Nothing Then Return
        Schedule.DiaryID = DiaryID
        Schedules(ScheduleKey(Pupil, ActivityPlanYear)) = Schedule
    End Sub

    Public Function GetActivityInstanceSchedule(Pupil As Guid?, ActivityPlanYear As Guid?) As ScheduleDisplayProperties
        Dim Schedule As ScheduleDisplayProperties = Nothing
        Schedules.TryGetValue(ScheduleKey(Pupil, ActivityPlanYear), Schedule)
        Return Schedule
    End Function

    Private Shared Function ScheduleKey(Pupil As Guid?, ActivityPlanYear As Guid?) As String
        Return ActivityPlanYear?.ToString & "/" & Pupil?.ToString
    End Function

End Class

''' <summary>
''' What an activity plan year's diary is being worked on for (ActivityPlanYearViewModel.DiaryInfo):
''' a pupil, or Nothing for the activity's own sessions.
''' </summary>
Public Class DiaryInfo
    Public Property Pupil As SchedulePupil
End Class
