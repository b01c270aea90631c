Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client

Partial Public Class EventDelegateViewModel
#Region "GetItemAsync"

    ''' <inheritdoc/>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' Event templates are loaded through EventTemplateViewModel, and every other activity type
        ' through EventModel_Template_View. When ActivityType is Nothing the second branch is
        ' taken. Both helpers are created detached, so they are never added to the parent's
        ' VmList.
        If ActivityType IsNot Nothing AndAlso ActivityType.Id = PupilActivityTypeEnum.EventTemplate Then
            ' try to load event template.
            Dim Context As ServerReplyContext = Await New EventTemplateViewModel(Me.ParentCollection, False, Me.ItemModel, Nothing, True).GetItemAsync(IncludeDependantsMask)
            ' The reply entity replaces ItemModel. If the server returns no entity, ItemModel
            ' becomes Nothing, which is why the steps below use null-conditional calls.
            Me.ItemModel = Context.replyentity
        Else
            Dim Context As ServerReplyContext = Await New EventModel_Template_View(Me.ParentCollection, False, Me.ItemModel, Nothing, True).GetItemAsync(IncludeDependantsMask)
            Me.ItemModel = Context.replyentity
        End If

        ' Linked tables load before the modified flags are cleared. Any change they make to the
        ' item therefore does not leave it marked as edited after a fresh load.
        Await LoadLinkedTablesAsync()
        Me.ItemModel?.ClearModified()
        Me.ModifiedItemModel = Nothing
        Me.ItemModel?.MarkAsUnmodified()
        ' The reply always reports success and carries this view model, not the entity, whatever
        ' the inner server reply contained.
        Return New ServerReplyContext(True, "", Me)
    End Function
#End Region

#Region "GetItemAsync"

    ''' <summary>
    ''' Retrieves an EventDelegateModel based on specified unique ID  from server and stores it inside <see cref="ItemModel"/>.
    ''' </summary>
    ''' <param name="ID">Unique ID of the EventDelegateModel to be retrieved from server.</param>
    ''' <param name="IncludeDependantsMask">Mask which is used to specify that dependant entities should be included in EventDelegateModel and subsequently to EventDelegateViewModel. </param>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The existing item model is dropped before the fetch. The new EventDelegateModel is built
        ' with no item of its own, so the server reply replaces the record entirely rather than
        ' being merged into it.
        Me.ItemModelBase = Nothing ' force load new view model to cascade dependencies
        Dim Context As ServerReplyContext = Await New EventDelegateModel(Me.ParentCollection, False, Nothing).GetItemAsync(ID, IncludeDependantsMask)
        ItemModel = Context.replyentity
        Await LoadLinkedTablesAsync()
        ItemModel?.ClearModified()
        ModifiedItemModel = Nothing
        ItemModel?.MarkAsUnmodified()
        Return New ServerReplyContext(True, "", Me)
    End Function
#End Region

#Region "GetLinkedTablesAsync"


    Protected Friend Overloads Async Function GetLinkedTablesAsync() As Task(Of ServerReplyContext)
        ' This only resets the item's modified state and reports success with this view model.
        Me.ItemModel?.MarkAsUnmodified()

        Return New ServerReplyContext(True, "", Me)
    End Function
#End Region

#Region "LoadLinkedTablesAsync"

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' Clearing the modified state here keeps a load, which calls this method, from leaving the
        ' item flagged as edited.
        Me.ItemModel?.MarkAsUnmodified()
        Return New ServerReplyContext(True, "", Me)
    End Function
#End Region


#Region "SaveDataAsync"

    ''' <summary>
    ''' Sends current <see cref="ItemModel"/> to server for validation and then saves it to local and remote databases. 
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' send EventDelegate to server
        Return Await Me.SendItemAsync(Of EventDelegateProxy)(ItemModel.EventDelegateProxy, AddressOf UpdateLKDataAsync)

    End Function

    ''' <summary>
    ''' Updates the properties of this EventDelegateViewModel to reflect updates to its specified EventDelegateProxy.
    ''' </summary>
    ''' <param name="EventDelegateProxy">The EventDelegateProxy whose data we wish to update to this EventDelegateViewModel-</param>
    Public Async Function UpdateLKDataAsync(EventDelegateProxy As EventDelegateProxy) As Task
        ' copy returned data to this EventDelegateProxy.
        Me.ItemModel.EventDelegateProxy = EventDelegateProxy
        ' refresh these 'Formatted' Properties.
        NotifyProxyPropertyChanged("StartDate", "StartDate_Formatted", "StartDate_Visible")
        ' After the proxy is replaced, only the StartDate and Status groups are re-raised.
        ' Bindings to other properties are not refreshed by a save.
        NotifyProxyPropertyChanged("Status", "Status_Formatted")
    End Function

#End Region

End Class
