' Adds four loaders that fill the collection with event delegates filtered by one Guid each. Every
' loader follows the same order: a new EventDelegateProxy fetches the matching list, LoadListAsync
' receives that reply with the ClearList flag, and lookups load unless IsDependancyViewModel is
' True. The reply is returned to the caller afterwards.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class EventDelegateViewModelCollection
    Public Async Function GetItemsByInterestSourceAsync(ByVal InterestSource As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        ' A fresh proxy is built on every call, so no proxy state carries between queries.
        Dim SelectReply As ServerModelListReplyContext(Of EventDelegateModel) = Await (New EventDelegateProxy(UseMaster, False)).GetEventDelegateModelListByInterestSourceAsync(InterestSource)
        Await LoadListAsync(SelectReply, ClearList)
        ' Lookups load only after the list, and are skipped when IsDependancyViewModel is True,
        ' leaving LookupsLoaded at its earlier value.
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return SelectReply
    End Function
    Public Async Function GetItemsByLeaveReasonAsync(ByVal LeaveReason As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim SelectReply As ServerModelListReplyContext(Of EventDelegateModel) = Await (New EventDelegateProxy(UseMaster, False)).GetEventDelegateModelListByLeaveReasonAsync(LeaveReason)
        Await LoadListAsync(SelectReply, ClearList)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return SelectReply
    End Function
    Public Async Function GetItemsByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim SelectReply As ServerModelListReplyContext(Of EventDelegateModel) = Await (New EventDelegateProxy(UseMaster, False)).GetEventDelegateModelListByAdditionalInformationFormAsync(AdditionalInformationForm)
        Await LoadListAsync(SelectReply, ClearList)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return SelectReply
    End Function
    ''' <summary>
    ''' Same flow as the loaders above; when ClearList is left out, LoadListAsync receives False.
    ''' </summary>
    Public Async Function GetItemsByPupilIDAsync(ByVal PupilID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))
        Dim SelectReply As ServerModelListReplyContext(Of EventDelegateModel) = Await (New EventDelegateProxy(UseMaster, False)).GetEventDelegateModelListByPupilIDAsync(PupilID)
        Await LoadListAsync(SelectReply, ClearList)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return SelectReply
    End Function

End Class
