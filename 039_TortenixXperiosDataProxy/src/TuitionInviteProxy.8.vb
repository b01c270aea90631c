' Adds to the partial TuitionInviteProxy four lookups that each fetch a list of TuitionInviteModel
' records filtered by one Guid. Each builds a single name=value parameter string and hands it,
' with a TuitionInvite route, to the inherited GetModelListAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.ClassExtensionModule

Partial Public Class TuitionInviteProxy
    Inherits TortenixBaseProxy

    Public Async Function GetTuitionInviteModelListByActivityPlanYearAsync(ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of TuitionInviteModel))
        ' The Guid is written in its default hyphenated form after "ActivityPlanYear="; the other
        ' three methods use the same shape, so keep any format change in step across all four.
        Dim ParamString As String = $"ActivityPlanYear={ActivityPlanYear}"
        ' ConfigureAwait(False) lets the rest of this method resume off the caller's context, and
        ' the reply is returned unchanged with no checking here.
        Return Await GetModelListAsync(Of TuitionInviteModel)("TuitionInvite/GetTuitionInviteModelListByActivityPlanYear", ParamString).ConfigureAwait(False)
    End Function


    Public Async Function GetTuitionInviteModelListByTuitionActivityRateAsync(TuitionActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of TuitionInviteModel))
        Dim ParamString As String = $"TuitionActivityRate={TuitionActivityRate}"
        ' The route suffix and the parameter name both follow the method name: key X gives route
        ' GetTuitionInviteModelListByX and query X=guid.
        Return Await GetModelListAsync(Of TuitionInviteModel)("TuitionInvite/GetTuitionInviteModelListByTuitionActivityRate", ParamString).ConfigureAwait(False)
    End Function


    Public Async Function GetTuitionInviteModelListByHireActivityRateAsync(HireActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of TuitionInviteModel))
        Dim ParamString As String = $"HireActivityRate={HireActivityRate}"
        Return Await GetModelListAsync(Of TuitionInviteModel)("TuitionInvite/GetTuitionInviteModelListByHireActivityRate", ParamString).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' No argument is validated before the call, so whatever Guid arrives is sent as is.
    ''' </summary>
    Public Async Function GetTuitionInviteModelListByDebtorAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of TuitionInviteModel))
        Dim ParamString As String = $"Debtor={Debtor}"
        Return Await GetModelListAsync(Of TuitionInviteModel)("TuitionInvite/GetTuitionInviteModelListByDebtor", ParamString).ConfigureAwait(False)
    End Function

End Class
