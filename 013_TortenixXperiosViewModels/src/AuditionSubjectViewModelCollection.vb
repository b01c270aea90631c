''' <summary>
''' Holds a list of AuditionSubjectViewModel items and fills it from AuditionSubjectProxy, either
''' with full models (GetItemAsync, GetListAsync, GetItemsBy…) or with lightweight lookup models
''' (GetLookup…). Subject lookups live either on this object or on ParentViewModel, depending on
''' IsDependancyViewModel, and LoadLookupsAsync fills them at most once per LookupsLoaded cycle.
''' Saving goes through UpdateListAsync, which runs user-code hooks, a batch update and sync calls
''' in a fixed order, then accepts changes. VmList, LookupsLoaded and the RootViewModel counters
''' UpdateStages and UpdateProgress are the state that the methods share.
''' </summary>
Public Class AuditionSubjectViewModelCollection
  Inherits ListBaseViewModelCollection(Of AuditionSubjectViewModel)

#Region "ViewModel Methods"
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
    MyBase.New()
    MyBase.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    MyBase.ComplexViewModel = False 'set to true is this is a complex view model list

    ' Called last so that initialisation already sees the root, the parent, the dependency flag
    ' and ComplexViewModel set above.
    MyBase.InitialiseViewModel()
  End Sub

  Public ReadOnly Property Audition_ColLabel As String
    Get
      Dim Label As String = ""
      ' A user-defined label found by UserGetLabelDsc wins; only when that call returns False is
      ' the language string used, with "Audition" as its default text.
      If UserGetLabelDsc("Audition", Label) = False Then Label = XperiosLanguage.GetLanguageString("Audition", "Audition")
      Return Label
    End Get
  End Property


  Public ReadOnly Property AuditionSubject_ColLabel As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("AuditionSubject", Label) = False Then Label = XperiosLanguage.GetLanguageString("AuditionSubject", "Audition Subject")
      Return Label
    End Get
  End Property


  Public ReadOnly Property Subject_ColLabel As String
    Get
      Dim Label As String = ""
      If UserGetLabelDsc("Subject", Label) = False Then Label = XperiosLanguage.GetLanguageString("Subject", "Subject")
      Return Label
    End Get
  End Property


  Public Sub IncrementUpdateStages()
    If RootViewModel IsNot Nothing Then
      ' Adds exactly one stage no matter how many items are pending, so three modified rows still
      ' give +1 and an unchanged list adds nothing; UpdateListAsync advances UpdateProgress once
      ' when it sends a batch.
      If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then RootViewModel.UpdateStages += 1
    End If
  End Sub
#End Region

#Region "LK Accessors"

  ''' <summary>
  ''' Backing store used only when IsDependancyViewModel is False; the setter always writes here,
  ''' but in dependency mode the getter ignores this field and reads the parent.
  ''' </summary>
  Dim m_SubjectLK As List(Of LKSubjectViewModel)
  Public Property SubjectLK As List(Of LKSubjectViewModel)
    Get
      ' In dependency mode the parent's "SubjectLK" value is read by property name, so the parent
      ' must expose a value under that name.
      If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK") Else Return m_SubjectLK
    End Get
    Set(value As List(Of LKSubjectViewModel))
      m_SubjectLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
    Get
      ' In own mode the full SubjectLK list is narrowed by FilterLookup under the "Subject" key;
      ' in dependency mode the parent's already filtered list is returned.
      If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK") Else Return FilterLookup("Subject", SubjectLK)
    End Get
  End Property

#End Region

#Region "ViewModel LOAD Methods"

  ''' <summary>
  ''' When ClearList is True the list is emptied before the server call, so a failed reply leaves it
  ''' empty; when False, rows whose AuditionSubject key is already present are skipped, merging
  ''' instead of duplicating.
  ''' </summary>
  Public Async Function GetLookupBySubjectAsync(Subject As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then VmList.Clear()

    Using ModelProxy As New DataProxy.AuditionSubjectProxy(UseMaster, False)
      Dim ServerLKReply As ServerLKModelListReplyContext(Of LKAuditionSubjectModel) = Await ModelProxy.AuditionSubjectLookupBySubjectAsync(Subject)
      If ServerLKReply.Success = False Then Return ServerLKReply.ToServerReplyContext

      For Each LKModel As LKAuditionSubjectModel In ServerLKReply.ModelList
        If ClearList = False AndAlso VmList.Any(Function(x) x.AuditionSubject = LKModel.AuditionSubject) Then Continue For 'skip adding if already added

        'model got successfully gotten so create the view model and add it to the collection list
        Await New AuditionSubjectViewModel(Me, True, Nothing, New LKAuditionSubjectViewModel With {.LKAuditionSubjectModel = LKModel}, False).InitialiseDataloadAsync()
      Next
    End Using

    'Return the success
    Return New ServerReplyContext()
  End Function

  ''' <summary>
  ''' The existing list is kept when the fetch fails or returns no model; it is cleared only once a
  ''' model has arrived, and then it holds exactly that one item.
  ''' </summary>
  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
    'get the AuditionSubject object
    Dim ModelProxy As New DataProxy.AuditionSubjectProxy(UseMaster, False)
    Dim ServerReply As ServerModelReplyContext(Of AuditionSubjectModel) = Await ModelProxy.GetAuditionSubjectModelAsync(ID)
    'check the reply
    If ServerReply.Success = False OrElse ServerReply.Model Is Nothing Then Return ServerReply

    VmList.Clear()
    Await New AuditionSubjectViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync()

    ' Only an independent collection loads its own Subject lookups; a dependent one reads them
    ' from the parent.
    If IsDependancyViewModel = False Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    RaisePropertyChanged("VmList")
    RaisePropertyChanged("VmFilteredList")

    'return the success
    Return ServerReply
  End Function

  ''' <summary>
  ''' Paging: Offset 0 replaces the list, while any other offset appends, so Offset 0/Take 50
  ''' followed by Offset 50/Take 50 gives 100 items. No lookups are loaded here.
  ''' </summary>
  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

    Using ModelProxy As New DataProxy.AuditionSubjectProxy(UseMaster, False)
      Dim ServerReply As ServerModelListReplyContext(Of AuditionSubjectModel) = Await ModelProxy.GetAuditionSubjectModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

      Await LoadListAsync(ServerReply, Offset = 0)

      Return ServerReply.ToServerReplyContext
    End Using
  End Function

  ''' <summary>
  ''' ClearList defaults to False, so repeated calls append, and unlike the lookup variants there is
  ''' no check for keys already in the list.
  ''' </summary>
  Public Async Function GetItemsByAuditionAsync(Audition As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionSubjectModel))
    'get the AuditionSubject objects
    Dim ModelProxy As New DataProxy.AuditionSubjectProxy(UseMaster, False)
    Dim ServerReply As ServerModelListReplyContext(Of AuditionSubjectModel) = Await ModelProxy.GetAuditionSubjectModelListByAuditionAsync(Audition)

    Await LoadListAsync(ServerReply, ClearList)

    If IsDependancyViewModel = False Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    'return the success
    Return ServerReply
  End Function

  ''' <summary>
  ''' Same flow as GetItemsByAuditionAsync, keyed on Subject instead of Audition.
  ''' </summary>
  Public Async Function GetItemsBySubjectAsync(Subject As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionSubjectModel))
    'get the AuditionSubject objects
    Dim ModelProxy As New DataProxy.AuditionSubjectProxy(UseMaster, False)
    Dim ServerReply As ServerModelListReplyContext(Of AuditionSubjectModel) = Await ModelProxy.GetAuditionSubjectModelListBySubjectAsync(Subject)

    Await LoadListAsync(ServerReply, ClearList)

    If IsDependancyViewModel = False Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    'return the success
    Return ServerReply
  End Function

  ''' <summary>
  ''' On a failed reply nothing happens: the list is untouched and no change notifications are
  ''' raised, leaving the caller to inspect the reply.
  ''' </summary>
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of AuditionSubjectModel), Optional ClearList As Boolean = True) As Task
    If ServerReply.Success Then
      If ClearList Then VmList.Clear()

      'Load the data into the View Models
      For Each Model As AuditionSubjectModel In ServerReply.ModelList
        Await New AuditionSubjectViewModel(Me, True, Model, Nothing, False).InitialiseDataloadAsync()
      Next

      RaisePropertyChanged("VmList")
      RaisePropertyChanged("VmFilteredList")
    End If
  End Function

  ''' <summary>
  ''' Merges by AuditionSubject key: a match gets its ItemModel replaced, a new key gets a fresh
  ''' view model, and both are re-initialised and have their linked tables loaded. Items missing
  ''' from ItemList stay, and no notifications are raised.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ItemList As List(Of AuditionSubjectModel)) As Task
    For Each Model In ItemList
      Dim ExistingViewModel As AuditionSubjectViewModel = VmList.Where(Function(x) x.AuditionSubject = Model.AuditionSubject).FirstOrDefault
      If ExistingViewModel Is Nothing Then
        'model is not on list so need to add and load it
        ExistingViewModel = New AuditionSubjectViewModel(Me, True, Model, Nothing, False)
      Else
        'just update existing one
        ExistingViewModel.ItemModel = Model
      End If

      Await ExistingViewModel.InitialiseDataloadAsync
      Await ExistingViewModel.GetLinkedTablesAsync()
    Next
  End Function

  Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.None) As Task(Of ServerReplyContext)
    Dim ServerReply As New ServerReplyContext()
    Dim ModelProxy As New DataProxy.AuditionSubjectProxy(UseMaster, False)
    Dim VmsToAdd As New List(Of AuditionSubjectModel)
    Dim LinkTablesToDel As New List(Of Guid)

    ' First pass runs the process-level hook for every item; any failure stops the save before
    ' anything is sent.
    For Each vm As AuditionSubjectViewModel In VmList
      ServerReply = Await vm.BeforeUpdateProcessUserCodeAsync()
      If ServerReply.Success = False Then Return ServerReply
    Next

    ' Second pass runs the per-item hook only for items that need updating under
    ' ObjectStateAction.
    For Each vm As AuditionSubjectViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
      ServerReply = Await vm.BeforeUpdateUserCodeAsync()
      If ServerReply.Success = False Then Return ServerReply
    Next

    ' Only the models that need updating are sent, in one batch; with none, the batch, sync and
    ' after-update steps are skipped entirely.
    Dim ModelList As List(Of AuditionSubjectModel) = VmList.Where(Function(AuditionSubjectViewModel) AuditionSubjectViewModel.ItemModelBase IsNot Nothing AndAlso AuditionSubjectViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(AuditionSubjectViewModel) AuditionSubjectViewModel.ItemModel).ToList
    If ModelList.Count > 0 Then
      ServerReply = Await ModelProxy.UpdateAuditionSubjectModelListAsync(ModelList)
      If ServerReply.Success = False Then Return ServerReply

      If ServerReply.Success Then
        ' After a successful save, each added or modified item gets its lookup model refreshed
        ' from the server, but only when the reply succeeded and both the item's lookup view model
        ' and the returned model are non-null.
        For Each vm As AuditionSubjectViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
          Dim ServerLKReply As ServerLKModelReplyContext(Of LKAuditionSubjectModel) = Await ModelProxy.AuditionSubjectLookupItemAsync(vm.AuditionSubject)
          If ServerLKReply.Success AndAlso vm.LKAuditionSubjectViewModel IsNot Nothing AndAlso ServerLKReply.Model IsNot Nothing Then vm.LKAuditionSubjectViewModel.LKAuditionSubjectModel = ServerLKReply.Model
        Next
      Else
        Return ServerReply
      End If

      ' Builds the sync lists only from items whose lookup view model has ModifyProperties set;
      ' all other items are saved but not synced.
      For Each vm As AuditionSubjectViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
        If vm.LKAuditionSubjectViewModel IsNot Nothing AndAlso vm.LKAuditionSubjectViewModel.ModifyProperties Then
          If vm.ItemModel.IsAddedOrModified Then
            ' The sync copy carries only the key, Audition and Subject; deleted items contribute
            ' their key alone to LinkTablesToDel.
            Dim Model As New AuditionSubjectModel With {.AuditionSubject = vm.AuditionSubject, .Audition = vm.Audition, .Subject = vm.Subject}
            VmsToAdd.Add(Model)
          ElseIf vm.ItemModelBase.IsDeleted Then
            LinkTablesToDel.Add(vm.AuditionSubject)
          End If
        End If
      Next

      ' Each sync call is made only when its list is non-empty, adds before deletes, and a failure
      ' ends the save before the after-update hooks run.
      If VmsToAdd.Count > 0 Then
        ServerReply = Await ModelProxy.UpdateAuditionSubjectListToSyncAsync(True, VmsToAdd)
        If ServerReply.Success = False Then Return ServerReply
      End If
      If LinkTablesToDel.Count > 0 Then
        ServerReply = Await ModelProxy.DeleteAuditionSubjectListToSyncAsync(True, LinkTablesToDel)
        If ServerReply.Success = False Then Return ServerReply
      End If


      ' After-update hooks run for items whose saved state was an add, a modify or a delete.
      For Each vm As AuditionSubjectViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
        ServerReply = Await vm.AfterUpdateUserCodeAsync()
        If ServerReply.Success = False Then Return ServerReply
      Next

      If RootViewModel IsNot Nothing Then RootViewModel.UpdateProgress += 1
    End If

    ' Runs for every item even when no batch was sent; the failing item has Modified cleared and
    ' the method returns before changes are accepted.
    For Each vm As AuditionSubjectViewModel In VmList
      ServerReply = Await vm.AfterUpdateProcessUserCodeAsync()
      If ServerReply.Success = False Then
        vm.Modified = False
        Return ServerReply
      End If
    Next

    ' ToList takes a snapshot because the loop removes items from VmList, and changing a list
    ' while enumerating a live query over it would throw.
    For Each vm As AuditionSubjectViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      vm.ItemModel.AcceptAllChanges()
      ' Items still marked Deleted after AcceptAllChanges leave the list, so a saved delete
      ' disappears from the view.
      If vm.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then VmList.Remove(vm)
    Next

    ' Returns the last reply set above; when no hook ran and nothing was sent, this is the fresh
    ' ServerReplyContext from the start.
    Return ServerReply
  End Function

  ''' <summary>
  ''' Does work only while LookupsLoaded is False; dependent collections just mark lookups as
  ''' loaded. It always returns True, even on a failed fetch, so callers setting LookupsLoaded from
  ''' it will not retry.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    If LookupsLoaded = False Then
      If IsDependancyViewModel = False Then
        Dim ModelProxy As New DataProxy.SubjectProxy(UseMaster, False)
        ' An empty predicate is passed to the Subject lookup call.
        Dim ServerLKReply As ServerLKModelListReplyContext(Of LKSubjectModel) = Await ModelProxy.SubjectLookupAsync("")

        Dim LookupList As New List(Of LKSubjectViewModel)
        If ServerLKReply.Success Then
          For Each LKModel As LKSubjectModel In ServerLKReply.ModelList
            LookupList.Add(New LKSubjectViewModel With {.LKSubjectModel = LKModel})
          Next

          SubjectLK = LookupList

        Else
          ' A failed fetch leaves an empty list rather than Nothing, so AvailableSubjectLK filters
          ' an empty list.
          SubjectLK = New List(Of LKSubjectViewModel)
        End If

        ' Notifies both the filtered list and the display name, which depend on SubjectLK.
        RaisePropertyChanged("AvailableSubjectLK")
        RaisePropertyChanged("Subject_DisplayName")
      End If

      LookupsLoaded = True
    End If

    Return True
  End Function

  ''' <summary>
  ''' A failure copies the lookup error into the typed reply; on success the item is built from the
  ''' lookup model alone, with no full ItemModel, then made the current list item.
  ''' </summary>
  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of AuditionSubjectViewModel))
    Dim ServerReply As New ServerObjectReplyContext(Of AuditionSubjectViewModel)
    Using ModelProxy As New DataProxy.AuditionSubjectProxy(UseMaster, False)
      Dim ServerLKReply As ServerLKModelReplyContext(Of LKAuditionSubjectModel) = Await ModelProxy.AuditionSubjectLookupItemAsync(ID)
      If ServerLKReply.Success = False Then
        ServerReply.SetError(ServerLKReply.ErrorContext, "")
        Return ServerReply
      End If

      Dim vm As New AuditionSubjectViewModel(Me, True, Nothing, New LKAuditionSubjectViewModel With {.LKAuditionSubjectModel = ServerLKReply.Model}, False)
      Dim ServerLoadReply As ServerReplyContext = Await vm.InitialiseDataloadAsync()
      ServerReply.ReplyObject = vm

      Await SetCurrentListItemAsync(vm)
    End Using

    Return ServerReply
  End Function

  ''' <summary>
  ''' With ClearList False this appends without the duplicate-key check that the by-audition and
  ''' by-subject lookups use.
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then VmList.Clear()

    Using ModelProxy As New DataProxy.AuditionSubjectProxy(UseMaster, False)
      Dim ServerLKReply As ServerLKModelListReplyContext(Of LKAuditionSubjectModel) = Await ModelProxy.AuditionSubjectLookupAsync(Predicate)
      If ServerLKReply.Success = False Then Return ServerLKReply.ToServerReplyContext

      For Each LKModel As LKAuditionSubjectModel In ServerLKReply.ModelList
        'model got successfully gotten so create the view model and add it to the collection list
        Await New AuditionSubjectViewModel(Me, True, Nothing, New LKAuditionSubjectViewModel With {.LKAuditionSubjectModel = LKModel}, False).InitialiseDataloadAsync()
      Next
    End Using

    ' Reached only on success; ForceSet re-selects the current record after the list contents
    ' change.
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.ForceSet) 'need to refresh the current list view model

    'Return the success
    Return New ServerReplyContext()
  End Function

  ''' <summary>
  ''' Same flow as GetLookupBySubjectAsync, keyed on Audition: a failed reply after clearing leaves
  ''' the list empty, and merging skips existing keys.
  ''' </summary>
  Public Async Function GetLookupByAuditionAsync(Audition As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then VmList.Clear()

    Using ModelProxy As New DataProxy.AuditionSubjectProxy(UseMaster, False)
      Dim ServerLKReply As ServerLKModelListReplyContext(Of LKAuditionSubjectModel) = Await ModelProxy.AuditionSubjectLookupByAuditionAsync(Audition)
      If ServerLKReply.Success = False Then Return ServerLKReply.ToServerReplyContext

      For Each LKModel As LKAuditionSubjectModel In ServerLKReply.ModelList
        If ClearList = False AndAlso VmList.Any(Function(x) x.AuditionSubject = LKModel.AuditionSubject) Then Continue For 'skip adding if already added

        'model got successfully gotten so create the view model and add it to the collection list
        Await New AuditionSubjectViewModel(Me, True, Nothing, New LKAuditionSubjectViewModel With {.LKAuditionSubjectModel = LKModel}, False).InitialiseDataloadAsync()
      Next
    End Using

    'Return the success
    Return New ServerReplyContext()
  End Function
#End Region
End Class
