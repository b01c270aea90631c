' A list view model for library item log records. It fetches log models through
' LibraryItemLogProxy as a single item, a paged list, or a list filtered by contact or by library
' item, wraps each model in a LibraryItemLogViewModel created with this collection as owner, and
' raises change notifications for VmList and VmFilteredList. Library item lookups come from the
' parent view model when the collection is a dependency; otherwise they are loaded once through
' LibraryItemProxy and kept in m_LibraryItemLK. UpdateListAsync saves changed models in one batch,
' runs post-update user code on the items, then accepts changes and drops deleted items.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LibraryItemLogViewModelCollection
  Inherits ListBaseViewModelCollection(Of LibraryItemLogViewModel)

  ''' <summary>
  ''' Backing store for the lookup list. It is read only when IsDependancyViewModel is False; a
  ''' dependent collection reads the parent's list and ignores this field even after the setter
  ''' runs.
  ''' </summary>
  Private m_LibraryItemLK As List(Of LKLibraryItemViewModel)

  ''' <summary>
  ''' Root, parent and dependency flag are all assigned before InitialiseViewModel runs.
  ''' IsDependancyViewModel defaults to True, so lookups come from ParentViewModel unless the caller
  ''' passes False.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    MyBase.ComplexViewModel = False
    Me.InitialiseViewModel()
  End Sub

  Public ReadOnly Property ContactID_ColLabel As String
    Get
      'Column ContactID Label
      Dim Label As String = ""
      ' UserGetLabelDsc returns True when it has filled Label with a user-defined caption;
      ' otherwise the language string for the key is used, with the English text as fallback. The
      ' other column labels follow the same pattern.
      If Not UserGetLabelDsc("ContactID", Label) Then Label = GetLanguageString("ContactID", "Contact ID")
      Return Label
    End Get
  End Property

  Public ReadOnly Property LibraryItem_ColLabel As String
    Get
      'Column LibraryItem Label
      Dim Label As String = ""
      If Not UserGetLabelDsc("LibraryItem", Label) Then Label = GetLanguageString("LibraryItem", "Library Item")
      Return Label
    End Get
  End Property

  Public ReadOnly Property LibraryItemLog_ColLabel As String
    Get
      'Column LibraryItemLog Label
      Dim Label As String = ""
      If Not UserGetLabelDsc("LibraryItemLog", Label) Then Label = GetLanguageString("LibraryItemLog", "Library Item Log")
      Return Label
    End Get
  End Property

  Public ReadOnly Property OpenDateTime_ColLabel As String
    Get
      'Column OpenDateTime Label
      Dim Label As String = ""
      If Not UserGetLabelDsc("OpenDateTime", Label) Then Label = GetLanguageString("OpenDateTime", "Open Date Time")
      Return Label
    End Get
  End Property

  Public ReadOnly Property Rating_ColLabel As String
    Get
      'Column Rating Label
      Dim Label As String = ""
      If Not UserGetLabelDsc("Rating", Label) Then Label = GetLanguageString("Rating", "Rating")
      Return Label
    End Get
  End Property


  Public Sub IncrementUpdateStages()
    'Increase Update Stages
    If RootViewModel Is Nothing Then Exit Sub
    ' Adds one stage whatever the number of changed items. For example, three modified rows still
    ' raise UpdateStages by 1, and a list with no changes adds nothing. This pairs with the single
    ' UpdateProgress increment in UpdateListAsync.
    If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
      RootViewModel.UpdateStages += 1
    End If
  End Sub

  Public Property LibraryItemLK As List(Of LKLibraryItemViewModel)
    Get
      ' Dependent collections share the parent's lookup, fetched by property name through
      ' GetValue.
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKLibraryItemViewModel))("LibraryItemLK")
      Else
        Return m_LibraryItemLK
      End If
    End Get
    Set(value As List(Of LKLibraryItemViewModel))
      m_LibraryItemLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableLibraryItemLK() As List(Of LKLibraryItemViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKLibraryItemViewModel))("AvailableLibraryItemLK")
      Else
        Return FilterLookup(Of LKLibraryItemViewModel)("LibraryItem", LibraryItemLK)
      End If
    End Get
  End Property


  ''' <summary>
  ''' Shadows the base GetItemAsync. VmList is cleared only when the reply succeeds and carries a
  ''' model; on failure the list is left untouched and the reply is still returned.
  ''' </summary>
  Public Shadows Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
    'Get Item
    Dim ProxyClass As New LibraryItemLogProxy(UseMaster)
    Dim ServerReply As ServerModelReplyContext(Of LibraryItemLogModel) = Await ProxyClass.GetLibraryItemLogModelAsync(ID)
    If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
      'Now load item
      VmList.Clear()
      Dim Vm As ListItemBaseViewModel = New LibraryItemLogViewModel(Me, True, ServerReply.Model)
      Await Vm.InitialiseDataloadAsync
      ' LoadLookupsAsync returns at once after the first load, because it checks LookupsLoaded.
      If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
      RaisePropertyChanged("VmList")
      RaisePropertyChanged("VmFilteredList")
    End If
    Return ServerReply

  End Function

  Public Overloads Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
    Using ProxyClass As New LibraryItemLogProxy(UseMaster)
      Dim ServerReply As ServerModelListReplyContext(Of LibraryItemLogModel) = Await ProxyClass.GetLibraryItemLogModelListAsync(IncludeArchive, Offset, Take)
      ' Offset = 0 clears the list, so the first page replaces the contents and later pages
      ' append. For example, Offset 50 with Take 50 adds the second page after the first. Unlike
      ' the other loaders, this path does not load lookups.
      Await LoadListAsync(ServerReply, Offset = 0)
      Return ServerReply.ToServerReplyContext()
    End Using
  End Function

  ''' <summary>
  ''' ClearList defaults to False here, so calls for several contacts accumulate items unless the
  ''' caller asks for a clear.
  ''' </summary>
  Public Async Function GetItemsByContactIDAsync(ContactID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of LibraryItemLogModel))
    Dim ProxyClass As New LibraryItemLogProxy(UseMaster)
    Dim ServerReply As ServerModelListReplyContext(Of LibraryItemLogModel) = Await ProxyClass.GetLibraryItemLogModelListByContactIDAsync(ContactID)
    Await LoadListAsync(ServerReply, ClearList)
    If IsDependancyViewModel = False Then LookupsLoaded = Await LoadLookupsAsync()
    Return ServerReply
  End Function

  Public Async Function GetItemsByLibraryItemAsync(LibraryItem As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of LibraryItemLogModel))
    Dim ProxyClass As New LibraryItemLogProxy(UseMaster)
    Dim ServerReply As ServerModelListReplyContext(Of LibraryItemLogModel) = Await ProxyClass.GetLibraryItemLogModelListByLibraryItemAsync(LibraryItem)
    Await LoadListAsync(ServerReply, ClearList)
    If IsDependancyViewModel = False Then LookupsLoaded = Await LoadLookupsAsync()
    Return ServerReply
  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of LibraryItemLogModel), Optional ClearList As Boolean = True) As Task
    ' A failed reply leaves the list unchanged and raises no notifications.
    If ServerReply.Success = False Then Exit Function
    'Now load list
    If ClearList Then VmList.Clear()
    For Each Model As LibraryItemLogModel In ServerReply.ModelList
      Dim Vm As ListItemBaseViewModel = New LibraryItemLogViewModel(Me, True, Model)
      Await Vm.InitialiseDataloadAsync
    Next
    RaisePropertyChanged("VmList")
    RaisePropertyChanged("VmFilteredList")
  End Function

  Public Async Function LoadDependantListAsync(ItemList As List(Of LibraryItemLogModel)) As Task
    Dim Vm As LibraryItemLogViewModel
    For Each Model As LibraryItemLogModel In ItemList
      ' Existing view models are matched on the LibraryItemLog key. A match gets its model
      ' replaced instead of gaining a duplicate, so passing the same list twice updates items in
      ' place.
      Vm = (From r As LibraryItemLogViewModel In VmList
            Where r.LibraryItemLog = Model.LibraryItemLog).FirstOrDefault
      If Vm Is Nothing Then
        Vm = New LibraryItemLogViewModel(Me, True, Model)
      Else
        Vm.ItemModel = Model
      End If
      ' Both new and reused items re-run the data load and linked tables.
      Await Vm.InitialiseDataloadAsync
      Await Vm.GetLinkedTablesAsync
    Next Model
  End Function

  Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
    Dim sb As New ServerReplyContext
    Dim SetProxy As New LibraryItemLogProxy(UseMaster)
    'Update Added and/or Modified
    Dim UpdateItems As List(Of LibraryItemLogModel) = (From x As LibraryItemLogViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                                    Select x.ItemModel).ToList
    ' With nothing to update, the server is not called and UpdateProgress is not incremented.
    ' AfterUpdateProcessUserCodeAsync still runs for every item below.
    If UpdateItems.Count > 0 Then
      sb = Await SetProxy.UpdateLibraryItemLogModelListAsync(UpdateItems)
      If sb.Success = False Then
        Return sb
      End If
      'Now Loop Through and run post user code
      For Each Vm As LibraryItemLogViewModel In (From x As LibraryItemLogViewModel In VmList
                                                 Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
        ' The first failing user-code reply returns immediately, before any item's changes are
        ' accepted.
        sb = Await Vm.AfterUpdateUserCodeAsync
        If sb.Success = False Then
          Return sb
        End If
      Next Vm
      If RootViewModel IsNot Nothing Then RootViewModel.UpdateProgress += 1
    End If

    'Now update processing
    For Each Vm As LibraryItemLogViewModel In VmList
      sb = Await Vm.AfterUpdateProcessUserCodeAsync
      If sb.Success = False Then
        ' Only the failing item has Modified cleared; items processed before it keep their state,
        ' and no changes are accepted.
        Vm.Modified = False
        Return sb
      End If
    Next Vm

    'Now accept changes
    For Each Vm As LibraryItemLogViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      Vm.ItemModel.AcceptAllChanges()
      ' The ToList snapshot in the loop header is what allows removal from VmList inside this
      ' loop. Items still marked Deleted after AcceptAllChanges leave the list.
      If Vm.ItemModel.ObjectState = ObjectStateEnum.Deleted Then VmList.Remove(Vm)
    Next Vm
    ' Returns the last reply received. That is a fresh ServerReplyContext when nothing was updated
    ' and VmList is empty.
    Return sb
  End Function

  ''' <summary>
  ''' Always returns True, even when the lookup call fails. A failure stores an empty list and still
  ''' sets LookupsLoaded, so no retry happens. A dependent collection only marks itself loaded.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    'Load Lookups
    If Not LookupsLoaded Then
      If Not IsDependancyViewModel Then
        Dim ProxyClass As New LibraryItemProxy(UseMaster)
        Dim MR As ServerLKModelListReplyContext(Of LKLibraryItemModel) = Await ProxyClass.LibraryItemLookupAsync
        Dim LibraryItemLK As New List(Of LKLibraryItemViewModel)
        If MR.Success Then
          'Load List
          For Each Item As LKLibraryItemModel In MR.ModelList
            LibraryItemLK.Add(New LKLibraryItemViewModel With {.LKLibraryItemModel = Item})
          Next Item
          Me.LibraryItemLK = LibraryItemLK
        Else
          Me.LibraryItemLK = New List(Of LKLibraryItemViewModel)
        End If
        ' Notifies bindings so they re-read the filtered list and the display name built from the
        ' new lookup.
        Me.RaisePropertyChanged("AvailableLibraryItemLK")
        Me.RaisePropertyChanged("LibraryItem_DisplayName")
      End If

      'Set Loaded
      LookupsLoaded = True
    End If
    Return True
  End Function
End Class
