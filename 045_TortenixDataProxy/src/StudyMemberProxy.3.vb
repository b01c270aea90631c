' Wraps remote calls for student roster records. Each lookup turns one Guid into a "Name=value"
' parameter string and passes it, with a route naming the server action, to the inherited
' GetListAsync or GetObjectAsync. The caller's UseMaster flag is passed through unchanged. The
' update call sends the whole model to UpdateAsync and touches the model afterwards only when the
' reply reports success.
Imports System.Runtime.CompilerServices

Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class StudyMemberProxy
    Inherits TortenixBaseProxy

#Region "学员名册信息"


    ''' <summary>
    ''' 根据报名者获取学员名册信息
    ''' </summary>
    <DebuggerStepThrough()>
    Public Async Function GetStudyMemberByAuditionApplicantAsync(AuditionApplicant As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))
        ' String.Format writes the Guid in its default hyphenated 36-character form, so the string
        ' reads "AuditionApplicant=" followed by that text.
        Dim Parameter As String = String.Format("AuditionApplicant={0}", AuditionApplicant)
        ' ConfigureAwait(False) lets the method resume without returning to the caller's
        ' synchronisation context, which avoids deadlocks when callers block on the task.
        Return Await Me.GetListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberByAuditionApplicantAsync", Parameter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 根据离开原因获取学员名册信息
    ''' </summary>
    <DebuggerStepThrough()>
    Public Async Function GetStudyMemberByLeaveReasonAsync(LeaveReason As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))
        ' The parameter name matches the route's action and argument, so renaming either side
        ' breaks the lookup.
        Dim Parameter As String = String.Format("LeaveReason={0}", LeaveReason)
        Return Await Me.GetListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberByLeaveReasonAsync", Parameter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 根据增值税代码获取学员名册信息
    ''' </summary>
    <DebuggerStepThrough()>
    Public Async Function GetStudyMemberByVATCodeAsync(VATCode As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))
        ' This follows the same pattern as the other lookups, giving "VATCode=" followed by the
        ' Guid.
        Dim Parameter As String = String.Format("VATCode={0}", VATCode)
        Return Await Me.GetListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberByVATCodeAsync", Parameter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 根据奖学金1获取学员名册信息
    ''' </summary>
    <DebuggerStepThrough()>
    Public Async Function GetStudyMemberByBursary1Async(Bursary1 As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))
        Dim Parameter As String = String.Format("Bursary1={0}", Bursary1)
        Return Await Me.GetListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberByBursary1Async", Parameter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 获取指定学员offer信息
    ''' </summary>
    <DebuggerStepThrough()>
    Public Async Function GetStudyMemberOfferInfoAsync(StudyMember As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        ' Concatenating with ToString() gives the same text as String.Format would, and the reply
        ' carries a single string instead of a model list.
        Dim Parameter As String = "StudyMember=" & StudyMember.ToString()
        Return Await Me.GetObjectAsync(Of String)("StudyMember/GetStudyMemberOfferInfoAsync", Parameter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 获取指定学员变更请求信息
    ''' </summary>
    <DebuggerStepThrough()>
    Public Async Function GetStudyMemberChangeRequestInfoAsync(StudyMember As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim Parameter As String = "StudyMember=" & StudyMember.ToString()
        Return Await Me.GetObjectAsync(Of String)("StudyMember/GetStudyMemberChangeRequestInfoAsync", Parameter, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' 更新学员名册信息
    ''' </summary>
    <DebuggerStepThrough()>
    Public Async Function UpdateStudyMemberAsync(StudyMemberModel As StudyMemberModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' The route is only "StudyMember", and the generic type argument lets UpdateAsync
        ' serialise the model.
        Dim Reply As ServerReplyContext = Await UpdateAsync(Of StudyMemberModel)("StudyMember", StudyMemberModel, UseMaster).ConfigureAwait(False)
        ' AcceptAllChanges runs only on success, so after a failed update the model is left
        ' exactly as the caller sent it.
        If (Reply.Success = True) Then
            StudyMemberModel.AcceptAllChanges()
        End If
        Return Reply
    End Function

#End Region

End Class
