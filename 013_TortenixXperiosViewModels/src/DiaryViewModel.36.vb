' Wraps six lookup loads as private awaitable functions, each awaiting one matching Ensure call,
' so it completes only after that call does.
Partial Public Class DiaryViewModel

    ''' <summary>
    ''' Nothing is caught here, so any exception from the awaited call surfaces through this task.
    ''' </summary>
    Private Async Function LoadOriginalDiaryIDLookupAsync() As Task
        Await EnsureOriginalDiaryID_DiaryLKLoadedAsync()
    End Function


    Private Async Function LoadEventDelegateLookupAsync() As Task
        Await EnsureEventDelegate_EventDelegateLKLoadedAsync()
    End Function


    Private Async Function LoadGroupMemberIDLookupAsync() As Task
        Await EnsureGroupMemberID_GroupMemberLKLoadedAsync()
    End Function


    Private Async Function LoadSchoolIDLookupAsync() As Task
        Await EnsureSchoolID_SchoolLKLoadedAsync()
    End Function


    Private Async Function LoadTuitionApplicantLookupAsync() As Task
        Await EnsureTuitionApplicant_TuitionApplicantLKLoadedAsync()
    End Function


    ''' <summary>
    ''' Same one-to-one pattern, for the VenueRoom lookup.
    ''' </summary>
    Private Async Function LoadVenueRoomLookupAsync() As Task
        Await EnsureVenueRoom_VenueRoomLKLoadedAsync()
    End Function

End Class
