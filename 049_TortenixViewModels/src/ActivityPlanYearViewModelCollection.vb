' Maintains a list of activity-plan-year item view models for one parent record card, filled from
' the ActivityPlanYearProxy and written back to it. The GetItem and GetItemsBy methods fetch from
' the server, rebuild the list, select an item and, when the collection stands alone, load the
' academic-year and activity-rate lookups. When IsDependancyViewModel is set, those lookup lists
' are read from ParentViewModel by property name instead. Saving runs UpdateListAsync first and
' then each loaded diary, stopping at the first failed reply. SetCurrentYear must run before
' PrepareForEdit, because it picks CurrentListViewModel and loads that item's diary collection.
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class ActivityPlanYearViewModelCollection
  Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ActivityPlanYearViewModel)


#Region " Constructors "

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' ParentViewModel falls back to the record card when none is given. IsDependancyViewModel
  ''' defaults to True, so by default lookups come from the parent and LoadLookups fetches nothing.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As Tortenix.Core.ViewModels.IRecordCardBaseViewModel, ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, Optional ParentViewModel As Tortenix.Core.ViewModels.ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
    MyBase.New()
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

#Region " Private Methods "

  ''' <summary>
  ''' When the reply fails, vmList is left unchanged and no change events are raised, but a
  ''' non-empty old list is still reselected.
  ''' </summary>
  Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of ActivityPlanYearModel))
    If ServerReply.Success Then
      vmList.Clear()
      ' Nothing in this loop adds to vmList directly. Each item view model is built with this
      ' collection as its first argument.
      For Each item In ServerReply.ModelList
        Dim viewModel As New ActivityPlanYearViewModel(Me, True, item)
      Next
      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If
  End Sub

#End Region

#Region " Public Methods "

  ''' <summary>
  ''' Replaces vmList with a new collection instead of clearing it, then raises both list
  ''' notifications so bindings pick up the new instance.
  ''' </summary>
  Public Sub LoadDependantList(ItemList As List(Of ActivityPlanYearModel))
    vmList = New System.Collections.ObjectModel.ObservableCollection(Of ActivityPlanYearViewModel)
    For Each item In ItemList
      Dim viewModel As New ActivityPlanYearViewModel(Me, True, item)
    Next
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")
  End Sub

  ''' <summary>
  ''' Raising PropertyChanged with an empty name tells bindings that every property of the found
  ''' item has changed.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    Dim SearchItem As ActivityPlanYearViewModel = vmList.Where(Function(List) List.ID = ID).FirstOrDefault

    SearchItem.RaisePropertyChanged("")
  End Sub

  ''' <summary>
  ''' Adds exactly one stage when any item is added, modified or deleted, however many such items
  ''' there are, and only when a parent record card exists.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If ParentRecordCardViewModel IsNot Nothing Then
      If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        ParentRecordCardViewModel.UpdateStages += 1
      End If
    End If
  End Sub

#End Region

#Region " Properties "
  Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
  Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
    Get
      ' In dependency mode the getter ignores m_AcademicYearLK, so the setter has no visible
      ' effect and the list comes from the parent by property name.
      If Me.IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
      Else
        Return m_AcademicYearLK
      End If
    End Get
    Set(value As List(Of LKAcademicYearViewModel))
      m_AcademicYearLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
      Else
        ' Filters out archived years and builds a new list on every read. It relies on
        ' AcademicYearLK being set, which LoadLookups always does, using an empty list on failure.
        Return AcademicYearLK.Where(Function(x) x.Archive = False).ToList
      End If
    End Get
  End Property

  Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
  Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
    Get
      ' Same delegation rule as AcademicYearLK. Outside dependency mode the value is whatever
      ' LoadLookups last stored.
      If Me.IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("ActivityRateLK")
      Else
        Return m_ActivityRateLK
      End If
    End Get
    Set(value As List(Of LKActivityRateViewModel))
      m_ActivityRateLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("AvailableActivityRateLK")
      Else
        ' Keeps only rate entries whose Archive flag is False, rebuilt on each read.
        Return ActivityRateLK.Where(Function(x) x.Archive = False).ToList
      End If
    End Get
  End Property

#End Region

#Region " Public Overrides "
  ' Note: These functions are required to allow the Search (+) ContextMenu to show
  ' as the ContextMenu needs at least one item in the collection.
  Public Shared ReadOnly Property ActivityPlanYearViewModelCollection_DesignMode() As ActivityPlanYearViewModelCollection

    Get
      ' Builds a standalone collection holding the single design-mode item.
      Dim ViewModel As New ActivityPlanYearViewModelCollection

      ViewModel.vmList.Add(ActivityPlanYearViewModel.ActivityPlanYearViewModel_DesignMode)

      Return ViewModel
    End Get
  End Property

  ''' <summary>
  ''' Returns the server reply whether or not it succeeded. The list is cleared and rebuilt only
  ''' when a model actually came back, so a failed or empty fetch keeps the old contents.
  ''' </summary>
  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
    Dim proxy As New ActivityPlanYearProxy
    Dim reply As ServerModelReplyContext(Of ActivityPlanYearModel) = Await proxy.GetActivityPlanYearAsync(ID, False)
    If reply.Success Then
      If reply.Model IsNot Nothing Then
        vmList.Clear()
        Dim viewModel As New ActivityPlanYearViewModel(Me, True, reply.Model)
        If Not Me.IsDependancyViewModel Then
          ' LoadLookups returns True and skips its work once LookupsLoaded is set, so repeated
          ' fetches do not reload the lookup tables.
          Me.LookupsLoaded = Await Me.LoadLookups()
        End If
        SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
      End If
    End If
    Return reply
  End Function

  Public Async Function GetItemsByAcademicYear(AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))
    Dim proxy As New ActivityPlanYearProxy
    Dim reply As ServerModelListReplyContext(Of ActivityPlanYearModel) = Await proxy.GetActivityPlanYearByAcademicYearAsync(AcademicYear, False)
    ' The list is filled before lookups are loaded, so item bindings may briefly see empty lookup
    ' lists.
    LoadList(reply)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If
    Return reply
  End Function

  Public Async Function GetItemsByActivityPlan(ActivityPlan As Guid) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))
    Dim proxy As New ActivityPlanYearProxy
    Dim reply As ServerModelListReplyContext(Of ActivityPlanYearModel) = Await proxy.GetActivityPlanYearByActivityPlanAsync(ActivityPlan, False)
    LoadList(reply)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If
    Return reply
  End Function

  Public Async Function GetItemsByActivityRate(ActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))
    Dim proxy As New ActivityPlanYearProxy
    Dim reply As ServerModelListReplyContext(Of ActivityPlanYearModel) = Await proxy.GetActivityPlanYearByActivityRateAsync(ActivityRate, False)
    LoadList(reply)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If
    Return reply
  End Function

  Public Async Function GetItemsByActivityPlanActivityPlanYear(ActivityPlan As Guid, ActivityPlanYear As Guid) As Task(Of ServerModelListReplyContext(Of ActivityPlanYearModel))
    Dim proxy As New ActivityPlanYearProxy
    Dim reply As ServerModelListReplyContext(Of ActivityPlanYearModel) = Await proxy.GetActivityPlanYearByActivityPlanActivityPlanYearAsync(ActivityPlan, ActivityPlanYear, False)
    LoadList(reply)
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookups()
    End If
    Return reply
  End Function

  ''' <summary>
  ''' Saving runs in three steps against the proxy: a sync update, then a sync delete, then a full
  ''' model update, returning early on the first failed reply. For example, suppose A is modified
  ''' with ModifyProperties set, B is deleted without it, and C is added without a lookup view
  ''' model. Then the sync update gets [A], the sync delete gets [B's ID], and the full update gets
  ''' [A, B, C]. With nothing pending, the freshly created reply is returned as is.
  ''' </summary>
  Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
    Dim reply As New ServerReplyContext

    Dim proxy As New ActivityPlanYearProxy

    Dim modelList As New List(Of syncActivityPlanYearModel)
    Dim deletedList As New List(Of Guid)

    For Each item In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
      ' Because this is an ElseIf, a deleted item whose lookup view model has ModifyProperties set
      ' is sent as a sync update, not a sync delete.
      If item.LKActivityPlanYearViewModel IsNot Nothing AndAlso item.LKActivityPlanYearViewModel.ModifyProperties Then
        Dim model As New syncActivityPlanYearModel
        With model
          .ActivityPlanYear = item.ActivityPlanYear
          .ActivityPlan = item.ActivityPlan
          .AcademicYear = item.AcademicYear
          .ActivityRate = item.ActivityRate
          .Frequency = item.Frequency
          .Discount = item.Discount
          .OrderNo = item.OrderNo
          .Status = item.Status
          .ConfirmedDate = item.ConfirmedDate
        End With
        modelList.Add(model)
      ElseIf item.ItemModelBase.IsDeleted Then
        deletedList.Add(item.ActivityPlanYear)
      End If
    Next

    If modelList.Count > 0 Then
      reply = Await proxy.UpdateActivityPlanYearListToSyncAsync(True, modelList, False)
      If Not reply.Success Then
        Return reply
      End If
    End If

    If deletedList.Count > 0 Then
      reply = Await proxy.DeleteActivityPlanYearListToSyncAsync(True, deletedList, False)
      If Not reply.Success Then
        Return reply
      End If
    End If

    ' This query repeats the pending filter used above, so every pending item, including deleted
    ' ones, is sent in the full update.
    Dim modelListSend = (From item In vmList
                         Where item.ItemModelBase IsNot Nothing AndAlso
                         item.ItemModelBase.IsAddedOrModifiedOrDeleted
                         Select item.ItemModel).ToList
    If modelListSend.Count > 0 Then
      reply = Await proxy.UpdateActivityPlanYearListAsync(modelListSend, False)
      If reply.Success Then
        ' After a successful save, refreshes the stored lookup model of each item flagged
        ' WasAddedOrModified with one server call per item. Failed lookup replies are ignored and
        ' do not change the returned reply.
        For Each yearViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
          Dim lookupReply As ServerLKModelReplyContext(Of LKActivityPlanYearModel) = Await proxy.ActivityPlanYearLookupItemAsync(yearViewModel.ActivityPlanYear, False)
          If lookupReply.Success Then
            If yearViewModel.LKActivityPlanYearViewModel IsNot Nothing Then
              yearViewModel.LKActivityPlanYearViewModel.LKActivityPlanYearModel = lookupReply.Model
            End If
          End If
        Next
      End If

      ' Progress advances whenever the full update was attempted, even if it failed.
      If Me.ParentRecordCardViewModel IsNot Nothing Then
        Me.ParentRecordCardViewModel.UpdateProgress = Me.ParentRecordCardViewModel.UpdateProgress + 1
      End If
    End If
    Return reply

  End Function

#End Region

#Region " Lookup related tables "
  ''' <summary>
  ''' The flag is set before the first Await, so a second call made while the lookups are still
  ''' loading returns at once. In dependency mode only the flag is set. The function returns True in
  ''' every path.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    If LookupsLoaded = False Then
      LookupsLoaded = True
      If Not Me.IsDependancyViewModel Then
        ' Load the available AcademicYear lookup table.
        Dim AcademicYearProxy As New AcademicYearProxy
        Dim AcademicYearReply As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await AcademicYearProxy.AcademicYearLookupAsync("", False)
        Dim AcademicYearLKList As New List(Of LKAcademicYearViewModel)
        If AcademicYearReply.Success Then
          For Each Item In AcademicYearReply.ModelList
            AcademicYearLKList.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = Item})
          Next
          Me.AcademicYearLK = AcademicYearLKList
        Else
          ' On failure an empty list is stored rather than Nothing, which keeps the Available
          ' filters from running on a null list.
          Me.AcademicYearLK = New List(Of LKAcademicYearViewModel)
        End If
        RaisePropertyChanged("AvailableAcademicYearLK")
        RaisePropertyChanged("AcademicYear_DisplayName")
        ' Some UI wants to bind to DisplayName regardless of state (Current/Historic
        RaisePropertyChanged("AcademicYear_DisplayName")

        ' Load the available ActivityRate lookup table.
        Dim ActivityRateProxy As New ActivityRateProxy
        Dim ActivityRateReply As ServerLKModelListReplyContext(Of LKActivityRateModel) = Await ActivityRateProxy.ActivityRateLookupAsync("", False)
        Dim ActivityRateLKList As New List(Of LKActivityRateViewModel)
        If ActivityRateReply.Success Then
          For Each Item In ActivityRateReply.ModelList
            ActivityRateLKList.Add(New LKActivityRateViewModel With {.LKActivityRateModel = Item})
          Next
          Me.ActivityRateLK = ActivityRateLKList
        Else
          ' Same empty-list fallback as for academic years.
          Me.ActivityRateLK = New List(Of LKActivityRateViewModel)
        End If
        RaisePropertyChanged("AvailableActivityRateLK")
        RaisePropertyChanged("ActivityRate_DisplayName")
        ' Some UI wants to bind to DisplayName regardless of state (Current/Historic
        RaisePropertyChanged("ActivityRate_DisplayName")
      End If
    End If
    Return True
  End Function
#End Region

#Region " Lookup Item "

  ''' <summary>
  ''' Ensures lookups are loaded, then builds one item view model per lookup row, with no item model
  ''' and with the row's lookup view model. A failed reply shows an error and leaves the list as it
  ''' was.
  ''' </summary>
  Public Async Function GetActivityPlanYears(ActivityPlan As Guid) As Task
    Await Me.LoadLookups()
    Dim proxy As New ActivityPlanYearProxy
    Dim reply As ServerModelListReplyContext(Of LKActivityPlanYearModel) = Await proxy.ActivityPlanYearLookupByActivityPlanAsync(ActivityPlan, False)
    If reply.Success Then
      Dim ViewModel As LKActivityPlanYearViewModel
      Dim View As LKActivityPlanYearViewModel
      Dim vmActivityPlanYear As ActivityPlanYearViewModel
      For Each row In reply.ModelList
        ViewModel = New LKActivityPlanYearViewModel
        ViewModel.LKActivityPlanYearModel = row
        View = ViewModel
        vmActivityPlanYear = New ActivityPlanYearViewModel(Me, True, Nothing, View)
      Next
    Else
      BaseViewModel.DisplayErrorMessage("Get Activity Plan Years", reply.ErrorContext, Nothing)
    End If
  End Function
#End Region

#Region " Navigation "
  ''' <summary>
  ''' Finds the academic year whose number matches, then the item that references that year's ID.
  ''' The item's diary is loaded only if it has not been loaded yet, and edit preparation runs only
  ''' when InEditMode is set.
  ''' </summary>
  Public Async Function SetCurrentYear(AcademicYearNo As Integer, InEditMode As Boolean) As Task
    Dim AcademicYearViewModel As LKAcademicYearViewModel = (From Year In AcademicYearLK
                                                           Where Year.AcademicYearNo = AcademicYearNo).FirstOrDefault

    CurrentListViewModel = (From Year In vmList
                            Where Year.AcademicYear = AcademicYearViewModel.ID).FirstOrDefault

    If CurrentListViewModel IsNot Nothing Then
      If CurrentListViewModel.DiaryViewModelCollection Is Nothing Then
        Await CurrentListViewModel.LoadDiary
      End If
      If InEditMode Then
        Await PrepareForEdit()
      End If
    End If
  End Function

  ''' <summary>
  ''' Expects CurrentListViewModel's diary collection to be loaded already, as SetCurrentYear does.
  ''' If the item's model is missing it is fetched first, and a failed fetch shows an error but
  ''' still continues into the diary's own preparation.
  ''' </summary>
  Public Async Function PrepareForEdit() As Task
    If CurrentListViewModel IsNot Nothing Then
      If CurrentListViewModel.ItemModel Is Nothing Then
        Dim reply As ServerReplyContext = Await CurrentListViewModel.GetItem(0)
        If Not reply.Success Then
          DisplayErrorMessage("Get Activity Plan Time Span", reply, Nothing)
        End If
      End If
      Await CurrentListViewModel.DiaryViewModelCollection.PrepareForEdit
    End If
  End Function
#End Region

  ''' <summary>
  ''' Diaries are saved only after the list save succeeds, and only for items whose diary collection
  ''' was loaded. The first failed diary save stops the loop, and the last reply is returned.
  ''' </summary>
  Public Async Function UpdateActivityPlanYears() As Task(Of ServerReplyContext)
    Dim reply As Tortenix.Xperios.Core.ServerReplyContext
    reply = Await Me.UpdateListAsync
    If Not reply.Success Then
      Return reply
    End If
    For Each item In Me.vmList
      If item.DiaryViewModelCollection IsNot Nothing Then
        reply = Await item.DiaryViewModelCollection.UpdateDiary
        If Not reply.Success Then
          Return reply
        End If
      End If
    Next
    Return reply
  End Function

End Class
