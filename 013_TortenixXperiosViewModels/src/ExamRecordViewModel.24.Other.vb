
Partial Public Class ExamRecordViewModel
    ''' <summary>
    ''' Each loader only awaits its Ensure counterpart, so whether a repeated call reloads the
    ''' list is decided there.
    ''' </summary>
    Private Async Function LoadExamSessionApplicant_ExamSessionApplicantLKAsync() As Task
        Await EnsureExamSessionApplicant_ExamSessionApplicantLKLoadedAsync()
    End Function

    Private Async Function LoadExamBoardSubject_ExamSessionSubjectLKAsync() As Task
        Await EnsureExamBoardSubject_ExamSessionSubjectLKLoadedAsync()
    End Function

    Private Async Function LoadGroupMemberID_GroupMemberLKAsync() As Task
        Await EnsureGroupMemberID_GroupMemberLKLoadedAsync()
    End Function

End Class
