' Loads prospectus item lookups from the server into this collection's view-model list, filtered
' by resource group, service type, teacher or VAT code. The four methods share one path:
' optionally clear VmList, open a ProspectusItemProxy with UseMaster, await the matching lookup
' call and stop with the server's context if it fails. On success each returned model is wrapped
' in an LKProspectusItemViewModel inside a new ProspectusItemViewModel built with this collection,
' and its data load is awaited. When ClearList is False, results are merged, skipping ids already
' present.
Imports Tortenix.Xperios.Core

Partial Public Class ProspectusItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProspectusItemViewModel)

    Public Async Function GetLookupByResourceGroupAsync(ResourceGroup As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clearing happens before the server call, so with ClearList True a failed lookup still
        ' leaves the list empty.
        If ClearList = True Then VmList.Clear()

        Using Proxy As New DataProxy.ProspectusItemProxy(UseMaster, False)
            Dim ServerReply = Await Proxy.ProspectusItemLookupByResourceGroupAsync(ResourceGroup)
            ' On failure the server reply's own context is returned and no items are built.
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext

            For Each Model In ServerReply.ModelList
                ' The duplicate check runs only when merging. It scans VmList for each model, so
                ' if the list holds ids A and B and the reply has A and C, only C is built.
                If ClearList = False Then If VmList.Any(Function(x) x.Id = Model.Id) = True Then Continue For
                Dim vm As ListItemBaseViewModel = New ProspectusItemViewModel(Me, True, Nothing, New LKProspectusItemViewModel With {.LKProspectusItemModel = Model}, False)
                ' Each item's load is awaited before the next starts, so items initialise one at a
                ' time in reply order.
                Await vm.InitialiseDataloadAsync
            Next
        End Using
        ' A new ServerReplyContext marks success. The proxy has been disposed on leaving the Using
        ' block.
        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByServiceTypeAsync(ServiceType As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Same steps as the resource-group lookup, filtered by service type.
        If ClearList = True Then VmList.Clear()

        Using Proxy As New DataProxy.ProspectusItemProxy(UseMaster, False)
            Dim ServerReply = Await Proxy.ProspectusItemLookupByServiceTypeAsync(ServiceType)
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext

            For Each Model In ServerReply.ModelList
                If ClearList = False Then If VmList.Any(Function(x) x.Id = Model.Id) = True Then Continue For
                Dim vm As ListItemBaseViewModel = New ProspectusItemViewModel(Me, True, Nothing, New LKProspectusItemViewModel With {.LKProspectusItemModel = Model}, False)
                Await vm.InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByTeacherIDAsync(TeacherID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Same steps, filtered by teacher id.
        If ClearList = True Then VmList.Clear()

        Using Proxy As New DataProxy.ProspectusItemProxy(UseMaster, False)
            Dim ServerReply = Await Proxy.ProspectusItemLookupByTeacherIDAsync(TeacherID)
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext

            For Each Model In ServerReply.ModelList
                If ClearList = False Then If VmList.Any(Function(x) x.Id = Model.Id) = True Then Continue For
                Dim vm As ListItemBaseViewModel = New ProspectusItemViewModel(Me, True, Nothing, New LKProspectusItemViewModel With {.LKProspectusItemModel = Model}, False)
                Await vm.InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByVATCodeAsync(VATCode As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Same steps, filtered by VAT code.
        If ClearList = True Then VmList.Clear()

        Using Proxy As New DataProxy.ProspectusItemProxy(UseMaster, False)
            Dim ServerReply = Await Proxy.ProspectusItemLookupByVATCodeAsync(VATCode)
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext

            For Each Model In ServerReply.ModelList
                If ClearList = False Then If VmList.Any(Function(x) x.Id = Model.Id) = True Then Continue For
                Dim vm As ListItemBaseViewModel = New ProspectusItemViewModel(Me, True, Nothing, New LKProspectusItemViewModel With {.LKProspectusItemModel = Model}, False)
                Await vm.InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function

End Class
