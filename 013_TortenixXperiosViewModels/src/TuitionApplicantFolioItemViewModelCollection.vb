''' <summary>
''' The folio of a pupil activity list's tuition applicants as a withdrawal leaves it
''' (PupilActivityViewModelCollection.WithdrawalPupilActivityAsync): the postings made for them, and
''' the attendance of each activity's sessions, excluded once its pupil is withdrawn.
''' </summary>
Public Class TuitionApplicantFolioItemViewModelCollection

    Public ReadOnly Property Postings As New List(Of (TuitionApplicant As TuitionApplicantViewModel, Posting As PostTransactionViewModel))

    ''' <summary>
    ''' The attendance of the activities' sessions by activity; an activity not named is included.
    ''' </summary>
    Public ReadOnly Property AttendanceStatus As New Dictionary(Of Guid, GeneralAttendanceStatusSwitchTypeEnum)

    Public Sub AddTuitionApplicantFolioItemViewModel(TuitionApplicantViewModel As TuitionApplicantViewModel, PostTransactionViewModel As PostTransactionViewModel)
        Postings.Add((TuitionApplicantViewModel, PostTransactionViewModel))
    End Sub

    Public Sub ChangeAttendanceStatusByActivityID(ActivityID As Guid, Status As GeneralAttendanceStatusSwitchTypeEnum)
        AttendanceStatus(ActivityID) = Status
    End Sub

End Class

''' <summary>
''' A pupil's attendance of an activity's sessions: included, or excluded once withdrawn.
''' </summary>
Public Enum GeneralAttendanceStatusSwitchTypeEnum
    Included = 0
    Excluded = 1
End Enum
