' Fetches study member models asynchronously by a single Guid key. Each method formats that Guid
' into one "Name=value" criteria string and hands it, with a route, to the inherited GetModelAsync
' or GetModelListAsync, returning that call's reply context.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class StudyMemberProxy
    Inherits TortenixBaseProxy

#Region "Proxy Methods - StudyMember"


    ''' <summary>
    ''' Returns a single model, and its route is the bare "StudyMember" rather than a
    ''' "StudyMember/..." path like the list lookups below.
    ''' </summary>
    Public Async Function GetStudyMemberModelAsync(StudyMember As Guid) As Task(Of ServerModelReplyContext(Of StudyMemberModel))
        ' String.Format writes the Guid in its default "D" form, 36 characters with hyphens and no
        ' braces.
        Dim searchCriteria = String.Format("StudyMember={0}", StudyMember)
        ' ConfigureAwait(False) keeps the continuation off the caller's synchronization context,
        ' so UI callers awaiting this do not deadlock.
        Return Await Me.GetModelAsync(Of StudyMemberModel)("StudyMember", searchCriteria).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' In each list lookup the criteria key repeats the parameter name, and the route appends the
    ''' method name without its Async suffix.
    ''' </summary>
    Public Async Function GetStudyMemberModelListByPreviousStudyMemberAsync(PreviousStudyMember As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))
        Dim searchCriteria = String.Format("PreviousStudyMember={0}", PreviousStudyMember)
        Return Await Me.GetModelListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberModelListByPreviousStudyMember", searchCriteria).ConfigureAwait(False)
    End Function

    Public Async Function GetStudyMemberModelListByAuditionApplicantAsync(AuditionApplicant As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))
        Dim searchCriteria = String.Format("AuditionApplicant={0}", AuditionApplicant)
        Return Await Me.GetModelListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberModelListByAuditionApplicant", searchCriteria).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' A Guid parameter cannot be Nothing, so the criteria string always carries a value.
    ''' </summary>
    Public Async Function GetStudyMemberModelListByDebtorAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))
        Dim searchCriteria = String.Format("Debtor={0}", Debtor)
        Return Await Me.GetModelListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberModelListByDebtor", searchCriteria).ConfigureAwait(False)
    End Function

#End Region

End Class
