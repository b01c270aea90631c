' Loads one task item from the server through a TaskItemProxy and saves it back, with hooks run
' before and after each step. A successful save then hands the item's fields, or a delete, to the
' proxy's sync calls through UpdateLKDataAsync. Modified is cleared only after a load or save
' succeeds.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore.KeepAliveManager

Partial Public Class TaskItemViewModel

#Region "Load and Save"

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask

        Dim result = Await UpdateRequiredAsync()
        ' When the update check returns False, nothing is fetched and a fresh reply context is
        ' returned.
        If Not result Then Return New ServerReplyContext

        ' Lookups load only for a standalone item; an item held by a parent collection skips this.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Me.BeforeGetItem()

        Dim contactSP As New TaskItemProxy(UseMaster, False)
        Dim modelContext = Await contactSP.GetTaskItemModelAsync(ID)

        If modelContext.Success Then
            ' A successful call with no model means the ID was not found, so the reply becomes a
            ' failure carrying that message.
            If modelContext.Model Is Nothing Then
                modelContext.ResultInformation = ""
                modelContext.Success = False
                modelContext.ErrorContext = New ErrorContext("TaskItem with ID " & ID.ToString & " not found", "", "")
                Return modelContext.ToServerReplyContext
            End If

            Me.ItemModel = modelContext.Model
            ' The results of the linked-table load and the after hook are not checked before
            ' Modified is reset.
            Dim loadContext = Await Me.LoadLinkedTablesAsync()

            Dim afterContext = Await Me.AfterGetItemAsync()
            Me.Modified = False
        End If
        Return modelContext.ToServerReplyContext
    End Function


    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return New ServerReplyContext
    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return New ServerReplyContext
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim context = Await Me.BeforeUpdateUserCodeAsync
        ' Each step runs only if the previous one succeeded, and the context from the last step
        ' tried is returned, so a failed update skips the after hook and leaves Modified set.
        If context.Success Then

            Dim contactSP As New TaskItemProxy(UseMaster, False)
            context = Await contactSP.UpdateTaskItemModelAsync(Me.ItemModel)
            If context.Success Then
                context = Await AfterUpdateUserCodeAsync
                If context.Success Then
                    Modified = False
                    Await UpdateLKDataAsync(contactSP)
                End If
            End If

        End If

        Return context

    End Function

#End Region

    Public Async Function UpdateLKDataAsync(TaskItemProxy As TaskItemProxy) As Task

        ' An added or modified item sends a model copied from the current properties, while a
        ' deleted one sends only its TaskItem key. If neither flag is set, nothing is sent.
        If Me.ItemModel.WasAddedOrModified Then
            Await TaskItemProxy.UpdateTaskItemToSyncAsync(True, New TaskItemModel() With {
                .TaskItem = Me.TaskItem,
                .RaisedByContactID = Me.RaisedByContactID,
                .RaisedDate = Me.RaisedDate,
                .RelatesToContactID = Me.RelatesToContactID,
                .CompletedByContactID = Me.CompletedByContactID,
                .CompletedDate = Me.CompletedDate,
                .AssignedToContactID = Me.AssignedToContactID,
                .TaskType = Me.TaskType,
                .TaskDsc = Me.TaskDsc,
                .Notes = Me.Notes
                })
        ElseIf Me.ItemModel.WasDeleted Then
            Await TaskItemProxy.DeleteTaskItemToSyncAsync(True, Me.TaskItem)
        End If

    End Function


#Region "Lookups"

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        'OK So this class will be used as a lookup so that we can use the TaskItemID to get the TaskItem Name
        'Set this to prevent us from doing it again
        Me.LookupsLoaded = True

        Return True

    End Function


#End Region

End Class



#Region "Custom"


#End Region
