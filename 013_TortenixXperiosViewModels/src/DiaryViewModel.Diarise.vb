Imports Tortenix.Xperios.Models

' The entry's schedule as ActivityPlanYearViewModel.DiariseEntryChangedAsync reads it.
Partial Public Class DiaryViewModel

    ''' <summary>
    ''' The pupil whose entry this is (its tuition place); Nothing for a venue's or teacher's entry.
    ''' </summary>
    Public ReadOnly Property Pupil As SchedulePupil
        Get
            If TuitionApplicant Is Nothing Then Return Nothing
            Return New SchedulePupil With {.PupilInfo = New PupilInfo With {.PupilActivityID = TuitionApplicant.Value, .NonWorkingTimeModelList = New List(Of NonWorkingTimeModel)}}
        End Get
    End Property

    ''' <summary>
    ''' Where the schedule put the entry: its start when it was picked for a change, else its start.
    ''' </summary>
    Public ReadOnly Property ProjStart As Date
        Get
            Return If(OrgStartDateTime, StartDateTime).GetValueOrDefault
        End Get
    End Property

    ''' <summary>
    ''' The entry's schedule as it stands now.
    ''' </summary>
    Public ReadOnly Property ScheduleViewModel As ScheduleViewModel
        Get
            Return New ScheduleViewModel With {.ScheduleDisplayPropertiesWrapper = New ScheduleDisplayProperties With {
                .DiaryID = DiaryID, .SessionNo = SessionNo, .StartDateTime = StartDateTime, .OrgStartDateTime = OrgStartDateTime, .Duration = Duration, .VenueRoom = VenueRoom}}
        End Get
    End Property

End Class
