' Fetches and binds a contact activity's child records, saves the record and loads its campaign
' stage lookup. IncludeDependantsMask selects the child sets: bit 1 covers activity items and bit
' 2 covers attachments. GetLinkedTablesAsync fetches the selected children onto ItemModel, and
' LoadLinkedTablesAsync then copies those lists into the child collections. That order matters,
' because LoadLinkedTablesAsync only reads what ItemModel already holds. SaveDataAsync runs user
' hooks around the proxy update, and LoadLookupsAsync fills CampaignStageLK once per instance.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Partial Public Class ContactActivityViewModel

#Region "Loading linked tables"
    Protected Friend Async Function GetLinkedTablesAsync() As Threading.Tasks.Task(Of ServerReplyContext)
        ' Bit 1 is tested on its own, so a mask of 3 loads both child sets, 1 loads only items and
        ' 2 loads only attachments.
        If (Me.IncludeDependantsMask And 1) <> 0 Then
            Await Me.ContactActivityItemViewModelCollection.LoadLookupsAsync()
            Await Me.ContactActivityItemViewModelCollection.InitialiseDataloadAsync()
            ' Children are fetched by their parent ContactActivity, and the resulting list
            ' replaces the one on ItemModel.
            Using replyContext As ServerModelListReplyContext(Of ContactActivityItemModel) = Await Me.ContactActivityItemViewModelCollection.GetItemsByContactActivityAsync(Me.ContactActivity, False)
                If Not replyContext.Success Then
                    DisplayErrorMessage("Get child ContactActivityItem records", replyContext.ErrorContext, True, Nothing)
                    ' On failure the error is shown and the failure reply returns at once, so
                    ' attachments are not fetched when items fail.
                    Return replyContext.ToServerReplyContext
                    Exit Function
                End If
                Me.ItemModel.ContactActivityItemModels = replyContext.ModelList
            End Using
        End If
        ' Bit 2 follows the same steps for attachments, and its failure leaves any item list
        ' already stored on ItemModel.
        If (Me.IncludeDependantsMask And 2) <> 0 Then
            Await Me.ContactActivityAttachmentViewModelCollection.LoadLookupsAsync()
            Await Me.ContactActivityAttachmentViewModelCollection.InitialiseDataloadAsync()
            Using replyContext As ServerModelListReplyContext(Of ContactActivityAttachmentModel) = Await Me.ContactActivityAttachmentViewModelCollection.GetItemsByContactActivityAsync(Me.ContactActivity, False)
                If Not replyContext.Success Then
                    DisplayErrorMessage("Get child ContactActivityAttachment records", replyContext.ErrorContext, True, Nothing)
                    Return replyContext.ToServerReplyContext
                    Exit Function
                End If
                Me.ItemModel.ContactActivityAttachmentModels = replyContext.ModelList
            End Using
        End If
        Return Await Threading.Tasks.Task.FromResult(New ServerReplyContext)
    End Function

    'Loading Data linked tables
    Protected Overrides Async Function LoadLinkedTablesAsync() As Threading.Tasks.Task(Of ServerReplyContext)
        If (Me.IncludeDependantsMask And 1) <> 0 Then
            ' These lists are the ones GetLinkedTablesAsync stored, and both blocks use the same
            ' mask tests.
            Await Me.ContactActivityItemViewModelCollection.LoadDependantListAsync(Me.ItemModel.ContactActivityItemModels)
            Me.ContactActivityItemViewModelCollection.RefreshCollectionList(CType(3, SetCurrentRecordEnum))
        End If
        If (Me.IncludeDependantsMask And 2) <> 0 Then
            Await Me.ContactActivityAttachmentViewModelCollection.LoadDependantListAsync(Me.ItemModel.ContactActivityAttachmentModels)
            Me.ContactActivityAttachmentViewModelCollection.RefreshCollectionList(CType(3, SetCurrentRecordEnum))
        End If
        Return Await Threading.Tasks.Task.FromResult(New ServerReplyContext)
    End Function

#End Region
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim reply As ServerReplyContext
        reply = Await Me.BeforeUpdateUserCodeAsync()
        If reply.Success Then
            ' The update runs only if BeforeUpdateUserCodeAsync succeeded, and each later step
            ' also runs only if the one before it succeeded.
            reply = Await New ContactActivityProxy(Me.UseMaster, False).UpdateContactActivityModelAsync(Me.ItemModel)
            If reply.Success Then
                reply = Await Me.AfterUpdateUserCodeAsync()
                If reply.Success Then
                    ' Modified is cleared only when the before hook, the update and the after hook
                    ' all succeed, and the first failing reply is returned.
                    Me.Modified = False
                End If
            End If
        End If
        Return reply
    End Function
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            ' The flag is set before the await, so repeat calls skip the fetch even while the
            ' first one is still running.
            Me.LookupsLoaded = True
            Dim replyList As ServerLKModelListReplyContext(Of LKCampaignStageModel) = Await New CampaignStageProxy(Me.UseMaster, False).CampaignStageLookupAsync("").ConfigureAwait(False)
            Dim lkList As New List(Of LKCampaignStageViewModel)
            If replyList.Success Then
                For Each LKModel As LKCampaignStageModel In replyList.ModelList
                    lkList.Add(New LKCampaignStageViewModel With {.LKCampaignStageModel = LKModel})
                Next
                Me.CampaignStageLK = lkList
            Else
                ' A failed lookup leaves an empty list rather than a stale one, so bound views
                ' still get a list.
                Me.CampaignStageLK = New List(Of LKCampaignStageViewModel)
            End If
            Me.RaisePropertyChanged("AvailableCampaignStageLK")
            Me.RaisePropertyChanged("CampaignStage_DisplayName")
        End If
        ' This completion hook runs on every call, whether or not the lookup was fetched this
        ' time.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function

End Class
