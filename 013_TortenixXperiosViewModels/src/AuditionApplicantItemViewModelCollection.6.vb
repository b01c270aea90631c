' Fetches audition applicant item models from the server, filtered by learning duration or by
' subject, and turns each model into a view model built with this collection as its parent. Each
' Get method creates a proxy, awaits the filtered list and hands the reply to LoadListAsync. It
' then loads lookups unless this collection is a dependency view model. LoadDependantListAsync
' instead merges a supplied model list into existing view models by key and also loads each item's
' linked tables.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantItemViewModelCollection

    'List functions
    Public Async Function GetItemsByLearningDurationAsync(LearningDuration As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
        Dim Proxy = New AuditionApplicantItemProxy(Me.UseMaster, False)

        Dim ServerReply = Await Proxy.GetAuditionApplicantItemModelListByLearningDurationAsync(LearningDuration)
        ' ClearList defaults to False here, so new results are kept alongside existing items
        ' unless the caller asks to clear; LoadListAsync's own default of True is not used.
        Await LoadListAsync(ServerReply, ClearList)

        ' Lookups load only when this collection is not a dependency, and LookupsLoaded records
        ' the result.
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return ServerReply
    End Function

    Public Async Function GetItemsBySubjectAsync(Subject As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
        Dim Proxy = New AuditionApplicantItemProxy(Me.UseMaster, False)

        Dim ServerReply = Await Proxy.GetAuditionApplicantItemModelListBySubjectAsync(Subject)
        Await LoadListAsync(ServerReply, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return ServerReply
    End Function

    'Retrieval and loading of child lists
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of AuditionApplicantItemModel), Optional ClearList As Boolean = True) As Task
        'Load the given list
        If ServerReply.Success Then
            ' A failed reply changes nothing and raises no notifications; the caller can check
            ' Success on the returned reply.
            If ClearList Then
                Me.VmList.Clear()
            End If


            For Each Item In ServerReply.ModelList
                Dim vmItem As New AuditionApplicantItemViewModel(Me, True, Item, Nothing, False)
                Await vmItem.InitialiseDataloadAsync
            Next

            ' Both the list and the filtered view are notified once, after all items are
            ' initialised.
            Me.RaisePropertyChanged(NameOf(Me.VmList))
            Me.RaisePropertyChanged(NameOf(Me.VmFilteredList))
        End If
    End Function

    'Retrieval and loading of dependencies
    Public Async Function LoadDependantListAsync(ItemList As List(Of AuditionApplicantItemModel)) As Task
        For Each Item In ItemList
            ' Match on AuditionApplicantItem so a model already in the list is updated in place rather
            ' than added again; if several share the key, only the first is updated.
            Dim vmItem As AuditionApplicantItemViewModel = Me.VmList.Where(Function(li) li.AuditionApplicantItem = Item.AuditionApplicantItem).FirstOrDefault

            If vmItem Is Nothing Then
                vmItem = New AuditionApplicantItemViewModel(Me, True, Item, Nothing, False)
            Else
                vmItem.ItemModel = Item
            End If

            Await vmItem.InitialiseDataloadAsync

            ' Unlike LoadListAsync, this path also loads linked tables, after
            ' InitialiseDataloadAsync has run.
            Await vmItem.GetLinkedTablesAsync
        Next
    End Function
End Class
