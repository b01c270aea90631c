' Loads, saves and syncs one group-equipment record through GroupEquipmentProxy, and fills the
' group lookup list. GetItemAsync fetches by key, turns a successful but empty reply into a
' not-found failure, stores the model and clears Modified. SaveDataAsync runs user code, the proxy
' update and user code again, stopping at the first failed step. Only after every step succeeds
' does it call UpdateLKDataAsync.
Imports Tortenix.Xperios.Core.ViewModel
Imports Tortenix.Xperios.Core

Partial Public Class GroupEquipmentViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Fetches only when no model is loaded. Otherwise it returns a new ServerReplyContext without
    ''' calling the server.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
        If ItemModel Is Nothing Then
            Return Await GetItemAsync()
        Else
            Return New ServerReplyContext
        End If
    End Function


    Public Overrides Async Function GetItemAsync(
        Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Uses GroupEquipment as the key; while no model is loaded, that key comes from the lookup
        ' row's ID column.
        Return Await GetItemAsync(Me.GroupEquipment, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' Returns before any fetch when UpdateRequiredAsync returns False.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext

        ' Items in a collection read the collection's GroupLK, so lookups are loaded here only for
        ' a standalone item.
        If ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()
        Dim ServerReply = Await New DataProxy.GroupEquipmentProxy(UseMaster).GetGroupEquipmentModelAsync(ID)
        If ServerReply.Success Then
            ' A successful reply with no model is rewritten as a failure whose message includes
            ' the requested ID.
            If ServerReply.Model Is Nothing Then
                ServerReply.ResultInformation = ""
                ServerReply.Success = False
                ServerReply.ErrorContext = New ErrorContext(String.Format("GroupEquipment with ID {0} not found", ID), "", "")
                Return ServerReply.ToServerReplyContext
            End If

            Me.ItemModel = ServerReply.Model
            Dim LoadReply = Await LoadLinkedTablesAsync()

            Dim AfterReply = Await AfterGetItemAsync()
            ' Cleared last, so assignments made while loading do not leave the item marked as
            ' edited.
            Me.Modified = False
        End If

        Return ServerReply.ToServerReplyContext
    End Function


    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
    Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext())
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(Of ServerReplyContext)(New ServerReplyContext())
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim ServerReply = Await Me.BeforeUpdateUserCodeAsync()
        If ServerReply.Success Then
            Dim DatabaseProxyObject As New DataProxy.GroupEquipmentProxy(UseMaster)
            ServerReply = Await DatabaseProxyObject.UpdateGroupEquipmentModelAsync(Me.ItemModel)
            If ServerReply.Success Then
                ServerReply = Await Me.AfterUpdateUserCodeAsync()
                If ServerReply.Success Then
                    Me.Modified = False
                    ' Reached only after all three steps succeed and Modified has been cleared.
                    Await UpdateLKDataAsync(DatabaseProxyObject)
                End If
            End If
        End If

        Return ServerReply
    End Function


    Public Async Function UpdateLKDataAsync(ByVal GroupEquipmentProxy As DataProxy.GroupEquipmentProxy) As Task
        ' Builds a fresh model from this item's getters and sends it for update. A deleted model
        ' instead sends only its key.
        If Me.ItemModel.WasAddedOrModified Then
            Dim ItemModel As New Models.GroupEquipmentModel With {
            .GroupEquipment = Me.GroupEquipment, _
 .GroupEquipmentDsc = Me.GroupEquipmentDsc, _
 .GroupID = Me.GroupID, _
 .SizeRequired = Me.SizeRequired, _
 .SizeExample = Me.SizeExample, _
 .Mandatory = Me.Mandatory, _
 .Cost = Me.Cost _
            }
            Await GroupEquipmentProxy.UpdateGroupEquipmentToSyncAsync(True, ItemModel)
        ElseIf Me.ItemModel.WasDeleted Then
            Await GroupEquipmentProxy.DeleteGroupEquipmentToSyncAsync(True, Me.GroupEquipment)
        End If
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            ' Set before the first await, so a second call made while the load is still running
            ' skips the fetch.
            Me.LookupsLoaded = True

            ' ConfigureAwait(False) lets the rest of this block, including the property-change
            ' notifications, continue on a thread-pool thread.
            Dim GroupModel = Await New DataProxy.GroupProxy(Me.UseMaster).GroupLookupAsync().ConfigureAwait(False)
            Dim GroupViewModels As New List(Of LKGroupViewModel)
            If GroupModel.Success Then
                For Each Model In GroupModel.ModelList
                    GroupViewModels.Add(New LKGroupViewModel With {.LKGroupModel = Model})
                Next
                Me.GroupLK = GroupViewModels
            Else
                ' On failure an empty list is stored, so AvailableGroupLK filters an empty list
                ' rather than returning Nothing.
                Me.GroupLK = New List(Of LKGroupViewModel)
            End If

            Me.RaisePropertyChanged(NameOf(AvailableGroupLK))

            Me.RaisePropertyChanged("GroupID_DisplayName")
        End If

        ' Runs on every call, even when the lookups were already loaded, and the method always
        ' returns True.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function

End Class
