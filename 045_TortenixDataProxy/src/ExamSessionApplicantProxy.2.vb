' Wraps read calls for exam session applicant records, each turning one Guid argument into a
' "Name=value" query string and handing it, with a route and the caller's UseMaster flag, to a
' fetch helper this class inherits from TortenixBaseProxy. The single-record lookup uses GetAsync
' and the plain "ExamSessionApplicant" route, while each filtered lookup uses GetListAsync with a
' route naming the matching method. No state is kept between calls, so they may be made in any
' order.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy

#Region "Get Single ExamSessionApplicant"

    ''' <summary>
    '''     Returns a ExamSessionApplicant record matching the specified criteria.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function GetExamSessionApplicantAsync(ExamSessionApplicant As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ExamSessionApplicantModel))

        ' A Guid formats in its default hyphenated form, so a value of
        ' 3f2504e0-4f89-11d3-9a0c-0305e82c3301 yields
        ' "ExamSessionApplicant=3f2504e0-4f89-11d3-9a0c-0305e82c3301"; only hex digits and hyphens
        ' appear, so no escaping is done.
        Dim urlparams As String = String.Format("ExamSessionApplicant={0}", ExamSessionApplicant)

        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context.
        Return Await GetAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant", urlparams, UseMaster).ConfigureAwait(False)
    End Function

#End Region

#Region "Get Multiple ExamSessionApplicant"


    ''' <summary>
    '''     Returns a list of ExamSessionApplicant records matching the specified criteria.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function GetExamSessionApplicantByPupilIDAsync(PupilID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        ' The query key matches the parameter name exactly; renaming one here without the other
        ' changes what is sent.
        Dim urlparams As String = String.Format("PupilID={0}", PupilID)

        ' The route is the "ExamSessionApplicant/" prefix plus this method's own name, and it
        ' yields a list reply rather than the single-model reply.
        Return Await GetListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantByPupilIDAsync", urlparams, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    '''     Returns a list of ExamSessionApplicant records matching the specified criteria.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function GetExamSessionApplicantBySubjectAsync(Subject As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        ' An empty Guid is still formatted and sent, as all zeros; nothing checks for it here.
        Dim urlparams As String = String.Format("Subject={0}", Subject)

        ' Same list pattern, differing only in the route suffix and query key.
        Return Await GetListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantBySubjectAsync", urlparams, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    '''     Returns a list of ExamSessionApplicant records matching the specified criteria.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function GetExamSessionApplicantByDiscountCodeIDAsync(DiscountCodeID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        ' Key "DiscountCodeID" carries the discount code Guid.
        Dim urlparams As String = String.Format("DiscountCodeID={0}", DiscountCodeID)

        ' UseMaster passes through unchanged and defaults to False when omitted.
        Return Await GetListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantByDiscountCodeIDAsync", urlparams, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    '''     Returns a list of ExamSessionApplicant records matching the specified criteria.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function GetExamSessionApplicantByInterestSourceAsync(InterestSource As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        ' Key "InterestSource" carries the interest source Guid.
        Dim urlparams As String = String.Format("InterestSource={0}", InterestSource)

        ' The list reply type is ServerModelListReplyContext of ExamSessionApplicantModel.
        Return Await GetListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantByInterestSourceAsync", urlparams, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    '''     Returns a list of ExamSessionApplicant records matching the specified criteria.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Async Function GetExamSessionApplicantByLeaveReasonAsync(LeaveReason As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamSessionApplicantModel))

        ' Key "LeaveReason" carries the leave reason Guid.
        Dim urlparams As String = String.Format("LeaveReason={0}", LeaveReason)

        ' Last filtered lookup, built on the same GetListAsync call as the others.
        Return Await GetListAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant/GetExamSessionApplicantByLeaveReasonAsync", urlparams, UseMaster).ConfigureAwait(False)
    End Function

#End Region

End Class
