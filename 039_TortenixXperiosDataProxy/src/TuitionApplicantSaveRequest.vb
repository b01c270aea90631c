''' <summary>
''' A tuition application posted to the "SaveTuitionApplicantService" (HttpRestClientParameters)
''' with the diary step the service runs for it (TuitionApplicantViewModel.52.2).
''' </summary>
Public Class TuitionApplicantSaveRequest

    Public Sub New(TuitionApplicantModel As Models.TuitionApplicantModel)
        Me.TuitionApplicantModel = TuitionApplicantModel
    End Sub

    Public Property TuitionApplicantModel As Models.TuitionApplicantModel
    Public Property AsyncDB As Boolean
    Public Property SetModified As Boolean
    Public Property DiaryDefineEditStartDate_Request As DiaryDefineEditStartDateRequest
    Public Property DiaryReschedulePupilDiary_Request As DiaryReschedulePupilDiaryRequest

End Class

''' <summary>
''' Sets the start date of the pupil's application (PupilActivity_ApplicationID).
''' </summary>
Public Class DiaryDefineEditStartDateRequest
    Public Property PupilActivity_ApplicationID As Guid?
    Public Property PupilActivity_Start As Date?
End Class

''' <summary>
''' Reschedules the diary of the pupil's application after its start date changed
''' (RescheduleAfterChangeStart) or its withdrawal was undone (RestoringWithdrawal).
''' </summary>
Public Class DiaryReschedulePupilDiaryRequest
    Public Property PupilActivity_ApplicationID As Guid?
    Public Property PupilActivity_Start As Date?
    Public Property RestoringWithdrawal As Boolean
    Public Property RescheduleAfterChangeStart As Boolean
End Class
