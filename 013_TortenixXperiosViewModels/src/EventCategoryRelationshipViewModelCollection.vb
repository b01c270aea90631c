' Holds the event-to-activity-category relationship rows for one screen, wrapping each server
' model in an EventCategoryRelationshipViewModel built with this collection as its owner. The Get
' functions fetch models through EventCategoryRelationshipProxy and hand the reply to
' LoadListAsync, and a standalone collection then loads its own lookup lists. A dependency
' collection instead reads every lookup from its parent by property name. Before saving,
' IncrementUpdateStages adds this collection's stage to the root. UpdateListAsync sends changed
' items in one batch, runs the per-item hooks, then accepts changes and drops deleted rows.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class EventCategoryRelationshipViewModelCollection
  Inherits ListBaseViewModelCollection(Of EventCategoryRelationshipViewModel)

  ''' <summary>
  ''' IsDependancyViewModel defaults to True, so a collection built without it takes its lookups
  ''' from ParentViewModel rather than loading them.
  ''' </summary>
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)

    Me.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ComplexViewModel = False

    InitialiseViewModel()

  End Sub

  Public ReadOnly Property ActivityCategory_ColLabel As String
    Get
      Dim s As String = ""
      ' A user-defined label wins; only when UserGetLabelDsc returns False is the language string
      ' used, with "Activity Category" as its default.
      If Not UserGetLabelDsc("ActivityCategory", s) Then s = XperiosLanguage.GetLanguageString("ActivityCategory", "Activity Category")
      Return s
    End Get
  End Property
  Public ReadOnly Property ActivityCategoryRelationship_ColLabel As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("ActivityCategoryRelationship", s) Then s = XperiosLanguage.GetLanguageString("ActivityCategoryRelationship", "Activity Category Relationship")
      Return s
    End Get
  End Property
  Public ReadOnly Property [EventID_ColLabel] As String
    Get
      Dim s As String = ""
      If Not UserGetLabelDsc("EventID", s) Then s = XperiosLanguage.GetLanguageString("EventID", "Event ID")
      Return s
    End Get
  End Property

  ''' <summary>
  ''' Adds at most one stage, however many items changed: three modified rows still give +1, and no
  ''' changed rows or no root give nothing.
  ''' </summary>
  Public Overloads Sub IncrementUpdateStages()

    '  When calculating the proportion of the overall update that this collection represents, add a single update stage if there are any child items which have been Added, Modified or Deleted

    If Me.RootViewModel Is Nothing Then Exit Sub

    If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count = 0 Then Exit Sub

    Me.RootViewModel.UpdateStages += 1

  End Sub

#Region "ViewModel Reference Lookups"

  ''' <summary>
  ''' In dependency mode the getter asks the parent for "ActivityCategoryLK" and ignores the backing
  ''' field, so a value set here is only read back when the collection is standalone.
  ''' </summary>
  Public Property ActivityCategoryLK As List(Of LKActivityCategoryViewModel)
    Get

      If Me.IsDependancyViewModel Then
        Return CType(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKActivityCategoryViewModel))("ActivityCategoryLK")
      End If

      Return m_ActivityCategoryLK

    End Get
    Set(value As List(Of LKActivityCategoryViewModel))
      m_ActivityCategoryLK = value
    End Set
  End Property
  Private m_ActivityCategoryLK As List(Of LKActivityCategoryViewModel)
  ''' <summary>
  ''' Passes the full lookup to FilterLookup under the key "ActivityCategory" to get the entries
  ''' offered for selection.
  ''' </summary>
  Public ReadOnly Property AvailableActivityCategoryLK As List(Of LKActivityCategoryViewModel)
    Get

      If Me.IsDependancyViewModel Then
        Return CType(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKActivityCategoryViewModel))("AvailableActivityCategoryLK")
      End If

      Return FilterLookup(Of LKActivityCategoryViewModel)("ActivityCategory", Me.ActivityCategoryLK)

    End Get
  End Property

  Public Property EventLK As List(Of LKEventViewModel)
    Get

      If Me.IsDependancyViewModel Then
        Return CType(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKEventViewModel))("EventLK")
      End If

      Return m_EventLK

    End Get
    Set(value As List(Of LKEventViewModel))
      m_EventLK = value
    End Set
  End Property
  Private m_EventLK As List(Of LKEventViewModel)
  ''' <summary>
  ''' The filter key is "Event", not the "EventID" column name used for labels.
  ''' </summary>
  Public ReadOnly Property AvailableEventLK As List(Of LKEventViewModel)
    Get

      If Me.IsDependancyViewModel Then
        Return CType(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKEventViewModel))("AvailableEventLK")
      End If

      Return FilterLookup(Of LKEventViewModel)("Event", Me.EventLK)

    End Get
  End Property

#End Region

#Region " DataLoad (Model specific)"

  ''' <summary>
  ''' ClearList defaults to False here, so results are appended to any rows already loaded; the raw
  ''' list reply is returned whether or not it succeeded.
  ''' </summary>
  Public Async Function GetItemsByEventIDAsync(ByVal EventID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventCategoryRelationshipModel))

    Dim sc As ServerModelListReplyContext(Of EventCategoryRelationshipModel) = Await New EventCategoryRelationshipProxy(Me.UseMaster()).GetEventCategoryRelationshipModelListByEventIDAsync(EventID)

    Await Me.LoadListAsync(sc, ClearList)

    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If

    Return sc

  End Function

#End Region

#Region " DataLoad (Interfaces)"

  ''' <summary>
  ''' On a failed reply the list is left unchanged and no change notification is raised. Items are
  ''' initialised one at a time in server order before VmList and VmFilteredList are announced.
  ''' </summary>
  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of EventCategoryRelationshipModel), Optional ClearList As Boolean = True) As Task
    If ServerReply.Success Then

      If ClearList Then Me.VmList.Clear()

      For Each a In ServerReply.ModelList
        Await New EventCategoryRelationshipViewModel(Me, True, a).InitialiseDataloadAsync()
      Next

      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")

    End If

  End Function
  ''' <summary>
  ''' Matches incoming models to existing rows by ActivityCategoryRelationship. A match gets the new
  ''' model, otherwise a new row is built. Rows missing from ItemList are kept, and no change
  ''' notification is raised here.
  ''' </summary>
  Public Overloads Async Function LoadDependantListAsync(ItemList As List(Of EventCategoryRelationshipModel)) As Task

    Dim existingVM As EventCategoryRelationshipViewModel


    For Each item In ItemList

      existingVM = Nothing
      existingVM = Me.VmList.Where(Function(x) x.ActivityCategoryRelationship = item.ActivityCategoryRelationship).FirstOrDefault

      If existingVM Is Nothing Then
        existingVM = New EventCategoryRelationshipViewModel(Me, True, item)
      Else
        existingVM.ItemModel = item
      End If

      Await existingVM.InitialiseDataloadAsync

      ' Linked tables are loaded only after the item's own data load has finished.
      Await existingVM.GetLinkedTablesAsync

    Next

  End Function

#End Region

#Region " UpdateList "

  ''' <summary>
  ''' ObjectStateAction limits which pending states count as needing an update; the default All
  ''' takes every added, modified or deleted row.
  ''' </summary>
  Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

    Dim ServerReply As New ServerReplyContext

    Dim proxy As New EventCategoryRelationshipProxy(Me.UseMaster)
    Dim updateList As List(Of EventCategoryRelationshipModel) = Me.VmList.Where(Function(EventCategoryRelationshipViewModel) EventCategoryRelationshipViewModel.ItemModelBase IsNot Nothing AndAlso EventCategoryRelationshipViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(EventCategoryRelationshipViewModel) EventCategoryRelationshipViewModel.ItemModel).ToList

    If updateList.Count > 0 Then

      ' All qualifying rows go in a single call; if it fails, no hooks run and no changes are
      ' accepted, so the rows keep their pending states.
      ServerReply = Await proxy.UpdateEventCategoryRelationshipModelListAsync(updateList)

      If Not ServerReply.Success Then Return ServerReply

      ' Only rows the server reports as added, modified or deleted get AfterUpdateUserCodeAsync,
      ' and the first failure stops the save.
      For Each vm As EventCategoryRelationshipViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)

        ServerReply = Await vm.AfterUpdateUserCodeAsync()

        If Not ServerReply.Success Then Return ServerReply

      Next

      ' Matches the single stage added by IncrementUpdateStages.
      If Not Me.RootViewModel Is Nothing Then
        Me.RootViewModel.UpdateProgress += 1
      End If

    End If

    ' Runs for every row, even when nothing was sent; a failing row has Modified cleared before
    ' the reply is returned.
    For Each item As EventCategoryRelationshipViewModel In Me.VmList

      ServerReply = Await item.AfterUpdateProcessUserCodeAsync()

      If Not ServerReply.Success Then
        item.Modified = False
        Return ServerReply
      End If

    Next

    'mark all other EventCategoryRelationship items as unmodified
    For Each a As EventCategoryRelationshipViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      ' The state is checked after AcceptAllChanges, so only rows still reporting Deleted at that
      ' point are removed.
      a.ItemModel.AcceptAllChanges()
      If a.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
        ' Removing from VmList inside the loop works because the loop walks a ToList copy;
        ' removing while enumerating the live query would throw.
        Me.VmList.Remove(a)
      End If
    Next

    ' With no rows to send and no items, this is the fresh, untouched ServerReplyContext.
    Return ServerReply

  End Function

#End Region

#Region " DataLoad Lookups"

  ''' <summary>
  ''' The result is cached through LookupsLoaded. A dependency collection loads nothing and is
  ''' simply marked loaded, since its lookup properties read from the parent.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    If Me.LookupsLoaded Then Return True

    If Not Me.IsDependancyViewModel Then

      '  Load ActivityCategoryRelationship.ActivityCategory Looup Items...
      Dim lk1 = Await New ActivityCategoryProxy(Me.UseMaster).ActivityCategoryLookupAsync
      Dim vm1 As New List(Of LKActivityCategoryViewModel)

      ' A failed lookup call leaves an empty list instead of Nothing, and the function still
      ' returns True.
      If lk1.Success Then
        For Each a In lk1.ModelList
          vm1.Add(New LKActivityCategoryViewModel With {.LKActivityCategoryModel = a})
        Next
        Me.ActivityCategoryLK = vm1
      Else
        Me.ActivityCategoryLK = New List(Of LKActivityCategoryViewModel)
      End If

      ' Signals bound views to re-read the filtered list and display name now that the lookup has
      ' changed.
      Me.RaisePropertyChanged("AvailableActivityCategoryLK")
      Me.RaisePropertyChanged("ActivityCategory_DisplayName")

      '  Load EventCategoryRelationship.Event Looup Items...
      Dim lk2 = Await New EventProxy(Me.UseMaster).EventLookupAsync
      Dim vm2 As New List(Of LKEventViewModel)

      If lk2.Success Then
        For Each a In lk2.ModelList
          vm2.Add(New LKEventViewModel With {.LKEventModel = a})
        Next
        Me.EventLK = vm2
      Else
        Me.EventLK = New List(Of LKEventViewModel)
      End If

      Me.RaisePropertyChanged("AvailableEventLK")
      Me.RaisePropertyChanged("EventID_DisplayName")

    End If

    Me.LookupsLoaded = True

    Return True

  End Function

#End Region

  ''' <summary>
  ''' The list is cleared only when a model actually came back; a failed or empty reply leaves the
  ''' current rows and is still returned.
  ''' </summary>
  Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

    Dim sc As ServerModelReplyContext(Of EventCategoryRelationshipModel) = Await (New EventCategoryRelationshipProxy(Me.UseMaster)).GetEventCategoryRelationshipModelAsync(ID)

    If sc.Success AndAlso Not sc.Model Is Nothing Then

      Me.VmList.Clear()

      Await (New EventCategoryRelationshipViewModel(Me, True, sc.Model)).InitialiseDataloadAsync()

      If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync

      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")

    End If

    Return sc

  End Function
  ''' <summary>
  ''' Offset 0 clears the list, while later pages are appended: Offset 0 with Take 50 replaces the
  ''' rows, Offset 50 adds the next 50. The proxy is disposed once loading ends.
  ''' </summary>
  Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

    Dim sc As ServerModelListReplyContext(Of EventCategoryRelationshipModel)
    Using proxy As New EventCategoryRelationshipProxy(Me.UseMaster)
      sc = Await proxy.GetEventCategoryRelationshipModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

      Await Me.LoadListAsync(sc, Offset = 0)
      Return sc.ToServerReplyContext()
    End Using

  End Function

  ''' <summary>
  ''' Works like GetItemsByEventIDAsync but filters by activity category, again appending by
  ''' default.
  ''' </summary>
  Public Async Function GetItemsByActivityCategoryAsync(ByVal ActivityCategory As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventCategoryRelationshipModel))

    Dim sc As ServerModelListReplyContext(Of EventCategoryRelationshipModel) = Await New EventCategoryRelationshipProxy(Me.UseMaster()).GetEventCategoryRelationshipModelListByActivityCategoryAsync(ActivityCategory)

    Await Me.LoadListAsync(sc, ClearList)

    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If

    Return sc

  End Function

End Class
