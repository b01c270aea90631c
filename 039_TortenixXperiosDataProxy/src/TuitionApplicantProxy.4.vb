' Each method turns its Guid arguments into a name=value query string and passes it, with a fixed
' "TuitionApplicant/..." route, to the inherited GetModelListAsync. It returns that call's typed
' list reply unchanged. The methods share no state and need no call order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy


    Public Async Function SelectManagerByTuitionApplicationAsync(TuitionApplicant As Guid, TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectManagerByTuitionApplicationModel))
        ' Guid's default ToString gives hyphenated hex digits, so the values need no escaping
        ' here, giving "TuitionApplicant=<guid>&TeacherID=<guid>".
        Dim Params = String.Format("TuitionApplicant={0}&TeacherID={1}", TuitionApplicant, TeacherID)
        ' ConfigureAwait(False) lets the continuation run without resuming on the caller's
        ' synchronization context.
        Return Await Me.GetModelListAsync(Of TuitionApplicant_SelectManagerByTuitionApplicationModel)("TuitionApplicant/SelectManagerByTuitionApplication", Params).ConfigureAwait(False)
    End Function


    Public Async Function SelectPupilActivityAsync(PupilID As Guid, TuitionApplicant As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectPupilActivityModel))
        ' All three arguments are Guids, so swapping them at a call site still compiles but sends
        ' each value under the wrong query name.
        Dim Params = String.Format("PupilID={0}&TuitionApplicant={1}&AcademicYear={2}", PupilID, TuitionApplicant, AcademicYear)
        Return Await Me.GetModelListAsync(Of TuitionApplicant_SelectPupilActivityModel)("TuitionApplicant/SelectPupilActivity", Params).ConfigureAwait(False)
    End Function


    Public Async Function SelectPupilProgressionSummaryAsync(TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectPupilProgressionSummaryModel))
        Dim Params = String.Format("TuitionApplicant={0}", TuitionApplicant)
        Return Await Me.GetModelListAsync(Of TuitionApplicant_SelectPupilProgressionSummaryModel)("TuitionApplicant/SelectPupilProgressionSummary", Params).ConfigureAwait(False)
    End Function


    Public Async Function SelectPupilsByActivityPlanYearAsync(ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectPupilsByActivityPlanYearModel))
        Dim Params = String.Format("ActivityPlanYear={0}", ActivityPlanYear)
        Return Await Me.GetModelListAsync(Of TuitionApplicant_SelectPupilsByActivityPlanYearModel)("TuitionApplicant/SelectPupilsByActivityPlanYear", Params).ConfigureAwait(False)
    End Function


    Public Async Function SelectPupilSummaryAsync(TuitionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectPupilSummaryModel))
        Dim Params = String.Format("TuitionApplicant={0}", TuitionApplicant)
        Return Await Me.GetModelListAsync(Of TuitionApplicant_SelectPupilSummaryModel)("TuitionApplicant/SelectPupilSummary", Params).ConfigureAwait(False)
    End Function


    Public Async Function SelectSchoolBilledPupilsByActivityPlanYearAsync(ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearModel))
        Dim Params = String.Format("ActivityPlanYear={0}", ActivityPlanYear)
        ' The query matches SelectPupilsByActivityPlanYearAsync's. Only the route and the reply
        ' model type differ.
        Return Await Me.GetModelListAsync(Of TuitionApplicant_SelectSchoolBilledPupilsByActivityPlanYearModel)("TuitionApplicant/SelectSchoolBilledPupilsByActivityPlanYear", Params).ConfigureAwait(False)
    End Function

End Class
