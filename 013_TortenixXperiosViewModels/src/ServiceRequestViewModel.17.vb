' Loads and saves one service request through a ServiceRequestProxy, with hook calls around each
' server call. Loading stores the mask, returns early when no update is required, and loads
' lookups only when there is no parent collection. It then fetches the model, stores it in
' ItemModel, loads linked tables, runs the after-get hook and clears Modified. Saving runs the
' before-update hook, the server update and the after-update hook in that order, and stops at the
' first failed reply.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ServiceRequestViewModel

#Region "Overrides - Methods"

    ''' <summary>
    ''' Wrapper function for GetItemAsync(ID As Guid, IncludeDependantsMask As Integer = 0)
    ''' to override virtual base type function call
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Delegates to the ID overload, using ServiceRequest as the ID.
        Return Await GetItemAsync(ServiceRequest, IncludeDependantsMask)
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Stored before the early return, so the mask persists even when nothing is reloaded.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When no update is required, an empty reply is returned and ItemModel is left as it was.
        If Not Await UpdateRequiredAsync() Then
            Return New ServerReplyContext
        End If

        If ParentCollection Is Nothing Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        BeforeGetItem()

        Dim oProxy As ServiceRequestProxy = New ServiceRequestProxy(Me.UseMaster, False)
        Dim getItemReply As ServerModelReplyContext(Of ServiceRequestModel) = Await oProxy.GetServiceRequestModelAsync(ID)

        With getItemReply
            If .Success Then
                ' A successful reply that carries no model is turned into a failure with a
                ' not-found error.
                If getItemReply.Model Is Nothing Then
                    .ResultInformation = ""
                    .Success = False
                    getItemReply.ErrorContext = New ErrorContext($"ServiceRequest with ID {ID} not found", "", "")
                    Return getItemReply.ToServerReplyContext
                End If

                ItemModel = getItemReply.Model

                ' Runs after ItemModel is set, so the linked tables and the hook see the new
                ' model.
                Dim loadLkResult As ServerReplyContext = Await LoadLinkedTablesAsync()
                Dim afterGetItemReply As ServerReplyContext = Await AfterGetItemAsync()

                ' Cleared last, so values set while loading do not mark the item as changed.
                Modified = False
            End If


        End With

        Return getItemReply.ToServerReplyContext
    End Function

    Protected Friend Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Finishes at once with a new empty reply and makes no server call.
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Default function for loading lk datasets for a service request
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Save the current model object
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim oReply As ServerReplyContext = Await BeforeUpdateUserCodeAsync()

        If oReply.Success Then
            Dim oProxy As ServiceRequestProxy = New ServiceRequestProxy(UseMaster, False)
            oReply = Await oProxy.UpdateServiceRequestModelAsync(ItemModel)

            If oReply.Success Then
                oReply = Await AfterUpdateUserCodeAsync()

                If oReply.Success Then
                    Modified = False
                    ' Reuses the proxy that performed the update.
                    Await UpdateLKDataAsync(oProxy)
                End If
            Else
                Return oReply
            End If
        Else
            Return oReply
        End If

        ' On this path the reply is the one from the after-update hook.
        Return oReply
    End Function


#End Region


End Class
