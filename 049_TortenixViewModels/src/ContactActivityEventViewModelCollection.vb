' Keeps the list of contact activity event view models for a record card or container and moves it
' to and from the server through the contact activity event proxy. Items are loaded either by a
' single event ID or by the owning contact activity item, or from a model list supplied by the
' caller. Each load wraps models in new view models that take this collection as their parent,
' selects an item and raises change notices for both vmList and vmFilteredList. Saving happens in
' three ordered passes: sync the adds and modifies, sync the deletes, then fully update the
' changed models. After a successful full update, the lookup data for each item is fetched again.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class ContactActivityEventViewModelCollection
    Inherits ListBaseViewModelCollection(Of ContactActivityEventViewModel)

#Region "Constructors"
    Public Sub New()

    End Sub

    ''' <summary>
    ''' The parent record card receives the UpdateStages and UpdateProgress counters used below.
    ''' IsDependancyViewModel defaults to True, which makes GetItem and
    ''' GetItemsByContactActivityItem skip LoadLookups.
    ''' </summary>
    Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' When no separate parent view model is given, the record card also serves as the general
        ' parent.
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentRecordCardViewModel Else Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub
#End Region

#Region "Methods"

#Region "Load"

    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of ContactActivityEventModel))
        ' On a failed reply the existing vmList is left untouched rather than cleared.
        If ServerReply.Success Then
            vmList.Clear()
            For Each ItemModel As ContactActivityEventModel In ServerReply.ModelList
                Dim NewVM As New ContactActivityEventViewModel(Me, True) With {.ItemModelBase = ItemModel}
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        ' This check sits outside the Success test, so a failed reply can still call SetSelected
        ' when items from an earlier load remain.
        If vmList.Count > 0 Then SetSelected()

    End Sub

    Public Sub LoadDependantList(ItemList As List(Of ContactActivityEventModel))
        ' Replaces the collection instance instead of clearing it, so bindings only see the new
        ' list through the vmList notice raised below.
        vmList = New ObservableCollection(Of ContactActivityEventViewModel)

        For Each ItemModel As ContactActivityEventModel In ItemList
            Dim NewVM As New ContactActivityEventViewModel(Me, True) With {.ItemModel = ItemModel}
        Next
        If vmList.Count > 0 Then SetSelected()
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub

#End Region

    Public Function Add(ContactActivityEventModel As ContactActivityEventModel) As ContactActivityEventViewModel
        ' The view model ID is taken from the model's ContactActivityEvent key, the same key that
        ' RefreshModifiedItem later matches on.
        Dim NewVM As New ContactActivityEventViewModel(Me, True) With {.ID = ContactActivityEventModel.ContactActivityEvent, .ItemModelBase = ContactActivityEventModel}
        Return NewVM
    End Function

    ' Refreshes only a single list item. Use to refresh the updated time for the item on the screen which has just been saved.
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        ' RaisePropertyChanged with an empty name asks bindings to refresh every property of the
        ' matched item.
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
    End Sub

    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            ' The Count is converted to Boolean, so any nonzero number of pending changes adds one
            ' stage. For example, three changed items still add only 1.
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count Then ParentRecordCardViewModel.UpdateStages += 1
        End If
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Builds a throwaway collection with no parents and a single sample item, for design-time
    ''' binding.
    ''' </summary>
    Public Shared ReadOnly Property ContactActivityEventViewModelCollection_DesignMode As ContactActivityEventViewModelCollection
        Get
            Dim NewItem As New ContactActivityEventViewModelCollection
            NewItem.vmList.Add(ContactActivityEventViewModel.ContactActivityEventViewModel_DesignMode)

            Return NewItem
        End Get
    End Property
#End Region

#Region "Server Calls"

    Public Shadows Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim Proxy As New DataProxy.ContactActivityEventProxy
        Dim ServerReply As ServerModelReplyContext(Of ContactActivityEventModel) = Await Proxy.GetContactActivityEventAsync(ID, False)
        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                vmList.Clear()

                Dim NewChild As New ContactActivityEventViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
                ' The single fetched model replaces the whole list. Lookups are loaded only when
                ' this collection is not a dependency of another view model.
                If Not IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookups()
                SetSelected()
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")

            End If
        End If

        Return ServerReply
    End Function

    Public Shadows Async Function GetItemsByContactActivityItem(ContactActivityItem As Guid) As Task(Of ServerModelListReplyContext(Of ContactActivityEventModel))
        Dim Proxy As New DataProxy.ContactActivityEventProxy
        Dim ServerReply As ServerModelListReplyContext(Of ContactActivityEventModel) = Await Proxy.GetContactActivityEventByContactActivityItemAsync(ContactActivityItem, False)
        LoadList(ServerReply)

        If Not IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookups()
        Return ServerReply
    End Function

#Region "Updates"
    Public Shadows Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim Proxy As New DataProxy.ContactActivityEventProxy

        ' Adds and modifies are sent as flattened sync models, while deletes are sent only as
        ' their keys.
        Dim ToSync As New List(Of syncContactActivityEventModel)
        Dim ToDelete As New List(Of Guid)
        ' Get list of Add/Modify Models.
        For Each item As ContactActivityEventViewModel In From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted
            ' An item goes into the sync list only when it has a lookup view model that allows
            ' property changes. Otherwise it goes into the delete list, but only if it is marked
            ' deleted. A changed item without a lookup view model that is not deleted lands in
            ' neither list.
            If item.LKContactActivityEventViewModel IsNot Nothing AndAlso item.LKContactActivityEventViewModel.ModifyProperties Then
                Dim ItemModel As New syncContactActivityEventModel
                With ItemModel
                    .ContactActivityEvent = item.ContactActivityEvent
                    .EventType = item.EventType
                    .EventDateTime = item.EventDateTime
                    .Email = item.Email
                    .AdditionalInfo = item.AdditionalInfo
                    .IPAddress = item.IPAddress
                    .DeviceType = item.DeviceType
                    .ContactActivityItem = item.ContactActivityItem
                End With
                ToSync.Add(ItemModel)
            ElseIf item.ItemModelBase.IsDeleted Then
                ToDelete.Add(item.ContactActivityEvent)
            End If
        Next

        ' Save Add/Modify calls
        If ToSync.Count > 0 Then
            ServerReply = Await Proxy.UpdateContactActivityEventListToSyncAsync(True, ToSync, False)
            ' Each pass stops on the first failed reply. If the delete pass fails after a
            ' successful sync pass, the sync changes have already been sent.
            If Not ServerReply.Success Then Return ServerReply
        End If

        ' Save Delete calls
        If ToDelete.Count > 0 Then
            ServerReply = Await Proxy.DeleteContactActivityEventListToSyncAsync(True, ToDelete, False)
            If Not ServerReply.Success Then Return ServerReply
        End If

        ' Fully update only the items that have been Added/Modified
        Dim ItemList As List(Of ContactActivityEventModel) = (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted Select x.ItemModel).ToList
        If ItemList.Count > 0 Then
            ServerReply = Await Proxy.UpdateContactActivityEventListAsync(ItemList, False)
            If ServerReply.Success Then
                ' If there is a LK there we should request them
                For Each item As ContactActivityEventViewModel In From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified
                    Dim LKServerReply As ServerLKModelReplyContext(Of LKContactActivityEventModel) = Await Proxy.ContactActivityEventLookupItemAsync(item.ContactActivityEvent, False)
                    If LKServerReply.Success AndAlso item.LKContactActivityEventViewModel IsNot Nothing Then item.LKContactActivityEventViewModel.LKContactActivityEventModel = LKServerReply.Model
                Next
            End If
            ' Progress moves forward once per full-update attempt, whether or not that update
            ' succeeded.
            If ParentRecordCardViewModel IsNot Nothing Then ParentRecordCardViewModel.UpdateProgress += 1
        End If

        ' If nothing was pending, this returns the default ServerReplyContext built at the start.
        Return ServerReply
    End Function

    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        ' No lookups are needed for this list, so the method reports success straight away without
        ' a server call.
        Return Await Task.FromResult(True)
    End Function
#End Region

#End Region

End Class
