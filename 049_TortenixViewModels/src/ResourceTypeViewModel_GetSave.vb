' Loads and saves a single resource type through ResourceTypeProxy and wraps each step's outcome
' in a ServerReplyContext. Loading sets ID first and then fetches and installs the model. Saving
' runs checks, user hooks and the server update in turn, stopping at the first failure, and then
' pushes the change to the sync store.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class ResourceTypeViewModel
    Inherits ListModifyItemBaseViewModel

    Public Overrides Async Function GetItem(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Stores the key so that the parameterless overload, which reads Me.ID, fetches this
        ' record.
        Me.ID = ID
        Dim repCxt As ServerReplyContext = Await GetItem(IncludeDependantsMask)
        Return repCxt
    End Function
    Public Overrides Async Function GetItem(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Dim repcxt As ServerReplyContext
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Me.UpdateRequired = False Then Return New ServerReplyContext
        ' Lookups are loaded only for a standalone item, because ResourceGroupLK refuses access
        ' once a parent collection is set.
        If ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookups()
        End If
        BeforeGetItem()
        Dim proxy As New DataProxy.ResourceTypeProxy()
        Dim modelRepCxt As ServerModelReplyContext(Of ResourceTypeModel) = Await proxy.GetResourceTypeAsync(Me.ID, False)

        If modelRepCxt.Success Then
            ' A successful call that returns no model is turned into a failure with a not-found
            ' error, so callers only need to test Success.
            If modelRepCxt.Model Is Nothing Then
                modelRepCxt.ResultInformation = ""
                modelRepCxt.Success = False
                modelRepCxt.ErrorContext = New ErrorContext($"ResourceType with ID {Me.ID} not found", "", "")
                repCxt = modelRepCxt.ToServerReplyContext
                Return repCxt
            End If
            Me.ItemModel = modelRepCxt.Model
            Me.LoadLinkedTables()
            Me.AfterGetItem()
            RaisePropertyChanged()
            ' Cleared last so that the freshly loaded item starts out unmodified.
            Me.Modified = False
        End If
        repCxt = modelRepCxt.ToServerReplyContext
        Return repCxt
    End Function


    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim repCxt As ServerReplyContext = OKToSave()
        If repCxt.Success = False Then Return repCxt

        repCxt = Await BeforeUpdateUserCode()
        If repCxt.Success = False Then Return repCxt

        ' This statement calls update in teh data proxy
        Dim proxy As Tortenix.DataProxy.ResourceTypeProxy = New Tortenix.DataProxy.ResourceTypeProxy
        repCxt = Await proxy.UpdateResourceTypeAsync(Me.ItemModel, False)
        If repCxt.Success = False Then Return repCxt

        ' On full success the caller receives the reply from AfterUpdateUserCode rather than the
        ' proxy's reply.
        repCxt = Await AfterUpdateUserCode()
        If repCxt.Success = False Then Return repCxt

        ' Mark as no longer modified
        Me.Modified = False

        ' Update the LK collection in case it has changed
        Await UpdateLKData(proxy)

        ' The outcome of the sync update does not change this reply.
        Return repCxt
    End Function

    Public Async Function UpdateLKData(ResourceTypeProxy As Tortenix.DataProxy.ResourceTypeProxy) As Task
        ' Added-or-modified is tested before deleted, so an item with neither flag sends nothing,
        ' and a deletion is keyed by ResourceType alone.
        If ItemModel.WasAddedOrModified Then
            Dim SyncmodelData = New syncResourceTypeModel With {
                    .ResourceType = Me.ResourceType,
                    .ResourceTypeDsc = Me.ResourceTypeDsc,
                    .ResourceGroup = Me.ResourceGroup,
                    .Archive = Me.Archive
                    }
            Await ResourceTypeProxy.UpdateResourceTypeToSyncAsync(True, SyncmodelData, False)
        ElseIf ItemModel.WasDeleted Then
            Await ResourceTypeProxy.DeleteResourceTypeToSyncAsync(True, Me.ResourceType, False)
        End If
    End Function
End Class
