' Keeps a list of diary view models for a record card, fills it from server replies, and sends
' pending changes back through DiaryProxy. The loaders (one item, or many by activity plan year,
' owner, register key, task result or venue room) replace the list, raise notices for vmList and
' vmFilteredList, select an item, and then load lookups only when the collection is standalone.
' When IsDependancyViewModel is set, the venue room, task result and register key lookups are read
' from ParentViewModel by name and LoadLookups fetches nothing. UpdateListAsync runs a sync pass,
' then a delete pass, then a full update, stopping at the first failed reply, and afterwards
' refreshes each saved item's lookup model.
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.Core

Public Class DiaryViewModelCollection
  Inherits ListBaseViewModelCollection(Of DiaryViewModel)

#Region "Constructors"

  Public Sub New()

  End Sub

  ''' <summary>
  ''' ParentViewModel falls back to the record card when none is given, so in dependency mode the
  ''' lookup getters resolve through the record card. A collection passed no flag is a dependency by
  ''' default.
  ''' </summary>
  Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, _
                 ByVal ParentContainerViewModel As IContainerViewModel, _
                 Optional ByVal ParentViewModel As ICommonViewModel = Nothing, _
                 Optional ByVal IsDependancyViewModel As Boolean = True)

    Me.ParentRecordCardViewModel = ParentRecordCardViewModel

    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    Me.IsDependancyViewModel = IsDependancyViewModel

    Me.ParentContainerViewModel = ParentContainerViewModel

  End Sub

#End Region

#Region "Control Methods"

  ''' <summary>
  ''' On a failed reply vmList is left untouched, but SetSelected still runs if it already holds
  ''' items. Each new item gets this collection as its parent and the reply's model as
  ''' ItemModelBase.
  ''' </summary>
  Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of DiaryModel))

    If ServerReply.Success Then

      vmList.Clear()

      For Each ModelItem In ServerReply.ModelList

        Dim ListItem As New DiaryViewModel(Me, True) With {.ItemModelBase = ModelItem}

      Next

      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")

    End If

    If vmList.Count > 0 Then
      SetSelected()
    End If

  End Sub

  ''' <summary>
  ''' Swaps in a new ObservableCollection instead of clearing the old one, and sets ItemModel rather
  ''' than ItemModelBase. Unlike LoadList, selection happens before the change notices. An empty
  ''' ItemList leaves nothing selected.
  ''' </summary>
  Public Sub LoadDependantList(ByVal ItemList As List(Of DiaryModel))

    vmList = New ObjectModel.ObservableCollection(Of DiaryViewModel)

    For Each ModelItem In ItemList

      Dim ListItem As New DiaryViewModel(Me, True) With {.ItemModel = ModelItem}

    Next

    If vmList.Count > 0 Then
      SetSelected()
    End If

    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")

  End Sub

  ''' <summary>
  ''' Builds the view model with ID copied from DiaryID, so RefreshModifiedItem can later find it by
  ''' that ID.
  ''' </summary>
  Public Function Add(ByVal DiaryModel As DiaryModel) As DiaryViewModel

    Dim NewItem As New DiaryViewModel(Me, True) With {.ID = DiaryModel.DiaryID,
                                                              .ItemModelBase = DiaryModel}

    Return NewItem

  End Function

  ''' <summary>
  ''' Find the specified item matching the ID, and raises a property changed event for all properties.
  ''' </summary>
  ''' <param name="ID"></param>
  ''' <remarks></remarks>
  Public Overrides Sub RefreshModifiedItem(ID As System.Guid)

    ' An empty property name tells bound views that every property of the item changed.
    vmList.Where(Function(List) List.ID = ID) _
          .FirstOrDefault() _
          .RaisePropertyChanged("")

  End Sub

  ''' <summary>
  ''' Adds one stage per call, not one per item. For example, three items with one modified raise
  ''' UpdateStages by 1. Items without ItemModelBase are ignored. The test matches the one
  ''' UpdateListAsync uses before raising UpdateProgress, so each counted stage gets its progress
  ''' step if the list is unchanged between the calls.
  ''' </summary>
  Public Sub IncrementUpdateStages()

    If ParentRecordCardViewModel IsNot Nothing Then

      If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count() <> 0 Then

        ParentRecordCardViewModel.UpdateStages += 1

      End If

    End If

  End Sub

#End Region

#Region "Lookup Lists"

  ''' <summary>
  ''' Read only when the collection is standalone.
  ''' </summary>
  Private m_VenueRoomLK As List(Of LKVenueRoomViewModel)

  ''' <summary>
  ''' The setter always writes the local field, which the getter ignores in dependency mode.
  ''' </summary>
  Public Property VenueRoomLK As List(Of LKVenueRoomViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKVenueRoomViewModel))("VenueRoomLK")
      Else
        Return m_VenueRoomLK
      End If
    End Get
    Set(value As List(Of LKVenueRoomViewModel))
      m_VenueRoomLK = value
    End Set
  End Property

  ''' <summary>
  ''' Standalone, this needs VenueRoomLK to be set first by LoadLookups. For example, 5 rooms with 2
  ''' archived give a list of 3.
  ''' </summary>
  Public ReadOnly Property AvailableVenueRoomLK As List(Of LKVenueRoomViewModel)
    Get

      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKVenueRoomViewModel))("AvailableVenueRoomLK")
      Else
        Return (From Item In VenueRoomLK Where Item.Archive = False).ToList
      End If

    End Get
  End Property

  Private m_TaskResultLK As List(Of LKTaskResultViewModel)

  ''' <summary>
  ''' Same dependency or local switch as VenueRoomLK.
  ''' </summary>
  Public Property TaskResultLK As List(Of LKTaskResultViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKTaskResultViewModel))("TaskResultLK")
      Else
        Return m_TaskResultLK
      End If
    End Get
    Set(value As List(Of LKTaskResultViewModel))
      m_TaskResultLK = value
    End Set
  End Property

  ''' <summary>
  ''' Filters out archived task results, as AvailableVenueRoomLK does for rooms.
  ''' </summary>
  Public ReadOnly Property AvailableTaskResultLK As List(Of LKTaskResultViewModel)
    Get

      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKTaskResultViewModel))("AvailableTaskResultLK")
      Else
        Return (From Item In TaskResultLK Where Item.Archive = False).ToList
      End If

    End Get
  End Property
  Private m_RegisterKeyLK As List(Of LKRegisterKeyViewModel)

  ''' <summary>
  ''' Same dependency or local switch as VenueRoomLK.
  ''' </summary>
  Public Property RegisterKeyLK As List(Of LKRegisterKeyViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKRegisterKeyViewModel))("RegisterKeyLK")
      Else
        Return m_RegisterKeyLK
      End If
    End Get
    Set(value As List(Of LKRegisterKeyViewModel))
      m_RegisterKeyLK = value
    End Set
  End Property

  ''' <summary>
  ''' Filters out archived register keys the same way.
  ''' </summary>
  Public ReadOnly Property AvailableRegisterKeyLK As List(Of LKRegisterKeyViewModel)
    Get

      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKRegisterKeyViewModel))("AvailableRegisterKeyLK")
      Else
        Return (From Item In RegisterKeyLK Where Item.Archive = False).ToList
      End If

    End Get
  End Property

#End Region

#Region "DesignMode Collections"

  ''' <summary>
  ''' Design-time sample holding a single item, built with the parameterless constructor, so no
  ''' parent view models are set.
  ''' </summary>
  Public Shared ReadOnly Property DiaryViewModelCollection_DesignMode As DiaryViewModelCollection
    Get
      Dim Collection = New DiaryViewModelCollection
      Collection.vmList.Add(DiaryViewModel.DiaryViewModel_DesignMode)
      Return Collection
    End Get
  End Property

#End Region

#Region "Proxy Methods"

  ''' <summary>
  ''' The list is cleared only when the reply succeeded and carries a model; otherwise the existing
  ''' items stay. The reply is returned either way. Lookups are loaded before SetSelected here,
  ''' unlike the list getters.
  ''' </summary>
  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

    Dim DataProxy As DiaryProxy = New DiaryProxy

    Dim Reply = Await DataProxy.GetDiaryAsync(ID, False)

    If Reply.Success Then

      If Reply.Model IsNot Nothing Then

        vmList.Clear()

        Dim Item As New DiaryViewModel(Me, True) With {.ItemModelBase = Reply.Model}

        If IsDependancyViewModel = False Then
          LookupsLoaded = Await LoadLookups()
        End If

        SetSelected()

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

      End If

    End If

    Return Reply

  End Function

  ''' <summary>
  ''' LoadList selects an item before lookups are loaded in standalone mode. The server reply is
  ''' returned as received, whether or not it succeeded.
  ''' </summary>
  Public Async Function GetItemsByActivityPlanYear(ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))

    Dim DataProxy As DiaryProxy = New DiaryProxy

    Dim Reply = Await DataProxy.GetDiaryByActivityPlanYearAsync(ActivityPlanYear, False)

    LoadList(Reply)

    If IsDependancyViewModel = False Then
      LookupsLoaded = Await LoadLookups()
    End If

    Return Reply

  End Function

  Public Async Function GetItemsByOwner(Owner As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))

    Dim DataProxy As DiaryProxy = New DiaryProxy

    Dim Reply = Await DataProxy.GetDiaryByOwnerAsync(Owner, False)

    LoadList(Reply)

    If IsDependancyViewModel = False Then
      LookupsLoaded = Await LoadLookups()
    End If

    Return Reply

  End Function

  Public Async Function GetItemsByRegisterKey(RegisterKey As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))

    Dim DataProxy As DiaryProxy = New DiaryProxy

    Dim Reply = Await DataProxy.GetDiaryByRegisterKeyAsync(RegisterKey, False)

    LoadList(Reply)

    If IsDependancyViewModel = False Then
      LookupsLoaded = Await LoadLookups()
    End If

    Return Reply

  End Function

  Public Async Function GetItemsByTaskResult(TaskResult As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))

    Dim DataProxy As DiaryProxy = New DiaryProxy

    Dim Reply = Await DataProxy.GetDiaryByTaskResultAsync(TaskResult, False)

    LoadList(Reply)

    If IsDependancyViewModel = False Then
      LookupsLoaded = Await LoadLookups()
    End If

    Return Reply

  End Function

  Public Async Function GetItemsByVenueRoom(VenueRoom As Guid) As Task(Of ServerModelListReplyContext(Of DiaryModel))

    Dim DataProxy As DiaryProxy = New DiaryProxy

    Dim Reply = Await DataProxy.GetDiaryByVenueRoomAsync(VenueRoom, False)

    LoadList(Reply)

    If IsDependancyViewModel = False Then
      LookupsLoaded = Await LoadLookups()
    End If

    Return Reply

  End Function

  Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

    Dim LocalReply As New ServerReplyContext

    Dim DataProxy As DiaryProxy = New DiaryProxy

#Region "Sync List"

    ' If no item is pending, LocalReply is never reassigned and this fresh ServerReplyContext is
    ' what gets returned.
    Dim SyncModelList As New List(Of syncDiaryModel)
    Dim DeletedList As New List(Of Guid)

    ' Each pending item goes to at most one list. Deleted items go into DeletedList; any other
    ' item whose LKDiaryViewModel has ModifyProperties set goes into SyncModelList.
    For Each ViewModelItem In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)

      ' A deleted item never enters the sync list, even with ModifyProperties set. A pending item
      ' with no LKDiaryViewModel, or with ModifyProperties off, goes into neither list but is
      ' still sent by the full update below.
      If ViewModelItem.LKDiaryViewModel IsNot Nothing AndAlso ViewModelItem.LKDiaryViewModel.ModifyProperties AndAlso Not ViewModelItem.ItemModelBase.IsDeleted Then

        Dim SyncModelItem As New syncDiaryModel

        With SyncModelItem
          .DiaryID = ViewModelItem.DiaryID
          .Owner = ViewModelItem.Owner
          .Subject = ViewModelItem.Subject
          .Location = ViewModelItem.Location
          .SubLocation = ViewModelItem.SubLocation
          .Description = ViewModelItem.Description
          .ContactCategory = ViewModelItem.ContactCategory
          .ActivityPlanYear = ViewModelItem.ActivityPlanYear
          .SessionNo = ViewModelItem.SessionNo
          .ParentSessionNo = ViewModelItem.ParentSessionNo
          .Duration = ViewModelItem.Duration
          .StartDateTime = ViewModelItem.StartDateTime
          .VenueRoom = ViewModelItem.VenueRoom
          .TaskResult = ViewModelItem.TaskResult
          .AllDayEvent = ViewModelItem.AllDayEvent
          .Reminder = ViewModelItem.Reminder
          .ReminderMinutesBeforeStart = ViewModelItem.ReminderMinutesBeforeStart
          .PayClaimProcessed = ViewModelItem.PayClaimProcessed
          .RegisterKey = ViewModelItem.RegisterKey
        End With

        SyncModelList.Add(SyncModelItem)

      ElseIf ViewModelItem.ItemModelBase.IsDeleted Then

        DeletedList.Add(ViewModelItem.DiaryID)

      End If

    Next

    ' Sync runs before delete. A failed sync returns at once, so neither the delete pass nor the
    ' full update runs.
    If SyncModelList.Count > 0 Then

      LocalReply = Await DataProxy.UpdateDiaryListToSyncAsync(True, SyncModelList, False)

      If Not LocalReply.Success Then Return LocalReply

    End If

    If DeletedList.Count > 0 Then

      LocalReply = Await DataProxy.DeleteDiaryListToSyncAsync(True, DeletedList, False)

      If Not LocalReply.Success Then Return LocalReply

    End If

#End Region

#Region "Update List"

    ' Deleted items are included here too, and their ItemModel is sent alongside added and
    ' modified ones.
    Dim ModelList As List(Of DiaryModel) = (From DiaryViewModel In vmList Where DiaryViewModel.ItemModelBase IsNot Nothing AndAlso DiaryViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted Select DiaryViewModel.ItemModel).ToList

    If ModelList.Count > 0 Then

      LocalReply = Await DataProxy.UpdateDiaryListAsync(ModelList, False)

      If LocalReply.Success Then

#Region "Get LKDiary"

        ' Lookups are fetched one at a time, each awaited before the next. A failed reply leaves
        ' that item's LKDiaryModel as it was, and the loop carries on.
        For Each DiaryViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)

          Dim ServerLKReply = Await DataProxy.DiaryLookupItemAsync(DiaryViewModel.DiaryID, False)

          If ServerLKReply.Success AndAlso DiaryViewModel.LKDiaryViewModel IsNot Nothing Then
            DiaryViewModel.LKDiaryViewModel.LKDiaryModel = ServerLKReply.Model
          End If

        Next

#End Region

      End If

      ' Progress advances whenever there was something to send, even if the update reply failed.
      If ParentRecordCardViewModel IsNot Nothing Then
        ParentRecordCardViewModel.UpdateProgress += 1
      End If

    End If

#End Region

    Return LocalReply

  End Function

#End Region

  ''' <summary>
  ''' The flag is set before the first await, so a second call made while lookups load returns at
  ''' once. The result is always True, even when a lookup reply fails and leaves an empty list. In
  ''' dependency mode the call only marks lookups as loaded.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)

    If Not LookupsLoaded Then

      LookupsLoaded = True

      If Not IsDependancyViewModel Then

        Dim VenueRoomProxy As New VenueRoomProxy
        ' The empty search string is passed unchanged to the lookup call.
        Dim ServerLKVenueRoomReply As ServerLKModelListReplyContext(Of LKVenueRoomModel) = Await VenueRoomProxy.VenueRoomLookupAsync("", False)

        Dim vmVenueRoomLK As New List(Of LKVenueRoomViewModel)

        If ServerLKVenueRoomReply.Success Then

          For Each LKVenueRoomModel In ServerLKVenueRoomReply.ModelList

            Dim LKVenueRoomViewModel As New LKVenueRoomViewModel With {.LKVenueRoomModel = LKVenueRoomModel}

            vmVenueRoomLK.Add(LKVenueRoomViewModel)


          Next

          VenueRoomLK = vmVenueRoomLK

        Else

          VenueRoomLK = New List(Of LKVenueRoomViewModel)

        End If

        ' Raised after VenueRoomLK is replaced, so bindings to the filtered list and the display
        ' name reread the new data.
        RaisePropertyChanged("AvailableVenueRoomLK")
        RaisePropertyChanged("VenueRoom_DisplayName")
        RaisePropertyChanged("VenueRoom_DisplayName")

        Dim TaskResultProxy As New TaskResultProxy
        Dim ServerLKTaskResultReply As ServerLKModelListReplyContext(Of LKTaskResultModel) = Await TaskResultProxy.TaskResultLookupAsync("", False)

        Dim vmTaskResultLK As New List(Of LKTaskResultViewModel)

        If ServerLKTaskResultReply.Success Then

          For Each LKTaskResultModel In ServerLKTaskResultReply.ModelList

            Dim LKTaskResultViewModel As New LKTaskResultViewModel With {.LKTaskResultModel = LKTaskResultModel}

            vmTaskResultLK.Add(LKTaskResultViewModel)


          Next

          TaskResultLK = vmTaskResultLK

        Else

          TaskResultLK = New List(Of LKTaskResultViewModel)

        End If

        ' Same notices as for venue rooms, now for the task result lookup.
        RaisePropertyChanged("AvailableTaskResultLK")
        RaisePropertyChanged("TaskResult_DisplayName")
        RaisePropertyChanged("TaskResult_DisplayName")

        Dim RegisterKeyProxy As New RegisterKeyProxy
        Dim ServerLKRegisterKeyReply As ServerLKModelListReplyContext(Of LKRegisterKeyModel) = Await RegisterKeyProxy.RegisterKeyLookupAsync("", False)

        Dim vmRegisterKeyLK As New List(Of LKRegisterKeyViewModel)

        If ServerLKRegisterKeyReply.Success Then

          For Each LKRegisterKeyModel In ServerLKRegisterKeyReply.ModelList

            Dim LKRegisterKeyViewModel As New LKRegisterKeyViewModel With {.LKRegisterKeyModel = LKRegisterKeyModel}

            vmRegisterKeyLK.Add(LKRegisterKeyViewModel)


          Next

          RegisterKeyLK = vmRegisterKeyLK

        Else

          RegisterKeyLK = New List(Of LKRegisterKeyViewModel)

        End If

        ' Same notices as for venue rooms, now for the register key lookup.
        RaisePropertyChanged("AvailableRegisterKeyLK")
        RaisePropertyChanged("RegisterKey_DisplayName")
        RaisePropertyChanged("RegisterKey_DisplayName")

      End If

    End If

    Return True

  End Function

  ''' <summary>
  ''' Loads lookups and then selects within the items already in vmList. No diary items are fetched
  ''' here.
  ''' </summary>
  Public Async Function GetDiary(ActivityPlanTimeSpan As Guid) As Task
    Await LoadLookups()
    Dim DataProxy As New DiaryProxy

    SetSelected()

  End Function

  ''' <summary>
  ''' Fetches only when the current item has no model yet. A failed fetch is shown through
  ''' DisplayErrorMessage instead of being returned to the caller.
  ''' </summary>
  Public Async Function PrepareForEdit() As Task
    Dim LocalReply As ServerReplyContext

    If CurrentListViewModel IsNot Nothing Then
      If CurrentListViewModel.ItemModel Is Nothing Then
        ' We will pre-load the List item 
        LocalReply = Await CurrentListViewModel.GetItem(0)
        If Not LocalReply.Success Then
          DisplayErrorMessage("Get Diary", LocalReply, Nothing)
        End If
      End If
    End If

  End Function

  ''' <summary>
  ''' Returns UpdateListAsync's reply whether it succeeded or failed.
  ''' </summary>
  Public Async Function UpdateDiary() As Task(Of ServerReplyContext)
    Dim LocalReply As ServerReplyContext

    LocalReply = Await UpdateListAsync()
    If Not LocalReply.Success Then
      Return LocalReply
    End If

    Return LocalReply

  End Function

End Class
