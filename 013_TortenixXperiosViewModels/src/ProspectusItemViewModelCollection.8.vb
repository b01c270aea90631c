' Loads prospectus items in lookup form through a ProspectusItemProxy and wraps each returned
' model in a ProspectusItemViewModel built with this collection as its first argument and the
' model inside an LKProspectusItemViewModel. Each method opens and disposes its own proxy, passing
' the collection's UseMaster setting. A failed reply is turned into the returned reply context
' before any view model is built. Every new view model awaits InitialiseDataloadAsync before the
' method moves on.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ProspectusItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProspectusItemViewModel)


    ''' <summary>
    ''' Fetches one item by ID. On success the initialised view model becomes both the reply object
    ''' and the collection's current list item; on failure only the error context is returned.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of ProspectusItemViewModel))
        Dim _RC As New ServerObjectReplyContext(Of ProspectusItemViewModel)
        Using _Proxy As New ProspectusItemProxy(UseMaster)
            Dim _ModelRC = Await _Proxy.ProspectusItemLookupItemAsync(ID)
            If Not _ModelRC.Success Then
                _RC.SetError(_ModelRC.ErrorContext)
                Return _RC
            End If
            Dim vm As New ProspectusItemViewModel(Me, True, Nothing, New LKProspectusItemViewModel With {.LKProspectusItemModel = _ModelRC.Model})
            Await vm.InitialiseDataloadAsync
            _RC.ReplyObject = vm
            Await SetCurrentListItemAsync(vm)
            Return _RC
        End Using
    End Function

    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Clearing happens before the server call, so a failed reply with ClearList True leaves
        ' the list empty.
        If ClearList = True Then Me.VmList.Clear
        Using _Proxy As New ProspectusItemProxy(UseMaster)
            Dim _Reply = Await _Proxy.ProspectusItemLookupAsync(Predicate)
            If Not _Reply.Success Then
                Return _Reply.ToServerReplyContext()
            End If
            For Each pm In _Reply.ModelList
                Dim vm As New ProspectusItemViewModel(Me, True, Nothing, New LKProspectusItemViewModel With {.LKProspectusItemModel = pm})
                Await vm.InitialiseDataloadAsync()
            Next
        End Using
        ' Runs only after every model has been wrapped and initialised, and leaves the current
        ' record unchanged.
        Me.RefreshCollectionList(SetCurrentRecordEnum.NoChange)
        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByActivityAsync(Activity As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then Me.VmList.Clear
        Using _Proxy As New ProspectusItemProxy(UseMaster)
            Dim _Reply = Await _Proxy.ProspectusItemLookupByActivityAsync(Activity)
            If Not _Reply.Success Then
                Return _Reply.ToServerReplyContext()
            End If
            For Each pm In _Reply.ModelList
                ' When the list was not cleared, models whose ProspectusItem matches an existing
                ' entry are skipped. For example, with A already listed and a reply of A and B,
                ' only B gets a view model.
                If ClearList = False Then
                    If Me.VmList.Any(Function(x) x.ProspectusItem = pm.ProspectusItem) Then Continue For
                End If
                Dim vm As New ProspectusItemViewModel(Me, True, Nothing, New LKProspectusItemViewModel With {.LKProspectusItemModel = pm})
                Await vm.InitialiseDataloadAsync()
            Next
            Return New ServerReplyContext
        End Using
    End Function

    Public Async Function GetLookupByActivityPlanAsync(ActivityPlan As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then Me.VmList.Clear
        Using _Proxy As New ProspectusItemProxy(UseMaster)
            Dim _Reply = Await _Proxy.ProspectusItemLookupByActivityPlanAsync(ActivityPlan)
            If Not _Reply.Success Then
                Return _Reply.ToServerReplyContext()
            End If
            For Each pm In _Reply.ModelList
                ' Uses the same duplicate check as the by-activity lookup, keyed on
                ' ProspectusItem, and applies it only when ClearList is False.
                If ClearList = False Then
                    If Me.VmList.Any(Function(x) x.ProspectusItem = pm.ProspectusItem) Then Continue For
                End If
                Dim vm As New ProspectusItemViewModel(Me, True, Nothing, New LKProspectusItemViewModel With {.LKProspectusItemModel = pm})
                Await vm.InitialiseDataloadAsync()
            Next
            Return New ServerReplyContext
        End Using
    End Function


End Class
