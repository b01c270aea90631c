' Loads issue team member records from IssueTeamMemberProxy, either as full models or as lookup
' rows, wraps each one in an IssueTeamMemberViewModel that is given this collection as its owner,
' and writes pending changes back in a single batch. Most loaders raise change notices for VmList
' and VmFilteredList once they finish. When IsDependancyViewModel is true, the user lookups are
' read from the parent view model through GetValue. Otherwise LoadLookupsAsync fetches them once
' and keeps them in m_UserLK. UpdateListAsync runs user code hooks before and after the server
' save, syncs added, modified and deleted members, and then accepts changes and removes deleted
' entries.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class IssueTeamMemberViewModelCollection
  Inherits ListBaseViewModelCollection(Of IssueTeamMemberViewModel)

  ''' <summary>
  ''' Backing list for UserLK, read only when this collection is not a dependency; LoadLookupsAsync
  ''' fills it, and until then it stays Nothing.
  ''' </summary>
  Private m_UserLK As List(Of LKUserViewModel)

#Region " Constructor "
  ''' <summary>
  ''' The root is stored through the base class, and ComplexViewModel is cleared before
  ''' InitialiseViewModel runs, so initialisation already sees the parent, dependency flag and root.
  ''' IsDependancyViewModel defaults to True, which makes the lookup properties read from
  ''' ParentViewModel.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel,
                 ParentViewModel As IUpdateableViewModel,
                 Optional IsDependancyViewModel As Boolean = True)
    MyBase.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ComplexViewModel = False

    Me.InitialiseViewModel()
  End Sub
#End Region

#Region "Labels"
  Public ReadOnly Property IssueTeam_ColLabel As String
    Get
      Dim lbl As String = ""
      ' UserGetLabelDsc fills lbl when it returns True; otherwise the language string for the same
      ' key is used, with the English text passed as its default.
      If Not UserGetLabelDsc("IssueTeam", lbl) Then
        lbl = XperiosLanguage.GetLanguageString("IssueTeam", "Issue Team")
      End If
      Return lbl
    End Get
  End Property

  Public ReadOnly Property IssueTeamMember_ColLabel As String
    Get
      Dim lbl As String = ""
      ' Same label pattern as above, keyed on "IssueTeamMember".
      If Not UserGetLabelDsc("IssueTeamMember", lbl) Then
        lbl = XperiosLanguage.GetLanguageString("IssueTeamMember", "Issue Team Member")
      End If
      Return lbl
    End Get
  End Property

#End Region

#Region "Properties"
  Public ReadOnly Property UserID_ColLabel As String
    Get
      Dim lbl As String = ""
      ' Same label pattern, keyed on "UserID".
      If Not UserGetLabelDsc("UserID", lbl) Then
        lbl = XperiosLanguage.GetLanguageString("UserID", "User ID")
      End If
      Return lbl
    End Get
  End Property

#End Region

#Region "Collection Functions"
  Public Sub IncrementUpdateStages()
    If RootViewModel Is Nothing Then Exit Sub

    ' Entries without an item model are skipped, so only real added, modified or deleted rows are
    ' counted.
    Dim ctUpdated As Integer = VmList.Where(Function(x)
                                              Return x.ItemModelBase IsNot Nothing AndAlso
                                                     x.ItemModelBase.IsAddedOrModifiedOrDeleted
                                            End Function).Count

    ' The stage counter moves by one per collection, not per row: three changed members still add
    ' 1, and no changed members add nothing.
    If ctUpdated = 0 Then Exit Sub

    RootViewModel.UpdateStages += 1
  End Sub
#End Region

#Region "Lookups"

  Public Property UserLK As List(Of LKUserViewModel)
    Get
      If Me.IsDependancyViewModel Then
        ' In dependency mode the parent's "UserLK" value is returned, so anything assigned through
        ' the setter is ignored while the flag is true.
        Return CType(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKUserViewModel))("UserLK")
      Else
        Return m_UserLK
      End If
    End Get
    Set(value As List(Of LKUserViewModel))
      Me.m_UserLK = value
    End Set
  End Property

  Public ReadOnly Property AvailableUserLK() As List(Of LKUserViewModel)
    Get
      If Me.IsDependancyViewModel Then
        Return CType(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKUserViewModel))("AvailableUserLK")
      Else
        ' FilterLookup gets the key "User" and the full user lookup; the rows it keeps are decided
        ' by the base class.
        Return FilterLookup(Of LKUserViewModel)("User", Me.UserLK)
      End If
    End Get
  End Property

#End Region

#Region "Complex ViewModel Functions"

  Public Overrides Function GetFilteredList() As IEnumerable(Of IssueTeamMemberViewModel)
    ' Deleted entries stay in VmList until UpdateListAsync accepts their changes, so this view
    ' hides them and sorts the rest by UserID_LastName.
    Return VmList.Where(Function(x) Not x.ObjectState = Core.DataEnums.ObjectStateEnum.Deleted).OrderBy(Function(x) x.UserID_LastName)
  End Function

  ''' <summary>
  ''' Generic class to get the list in the collection
  ''' </summary>
  ''' <returns></returns>
  Public Async Function GetLookupByUserIDAsync(UserID As Guid,
                                               Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    ' The list is cleared before the server call, so a failed reply leaves it empty when ClearList
    ' is True.
    If ClearList Then VmList.Clear()

    Using DataProxy As New IssueTeamMemberProxy(UseMaster, False)
      Dim ServerReply As ServerLKModelListReplyContext(Of LKIssueTeamMemberModel) =
                      Await DataProxy.IssueTeamMemberLookupByUserIDAsync(UserID)
      If Not ServerReply.Success Then Return ServerReply.ToServerReplyContext
      For Each LookupModel In ServerReply.ModelList
        ' When appending, a lookup row whose IssueTeamMember already has an entry is skipped, so
        ' repeated calls do not add the same member twice.
        If Not ClearList AndAlso VmList.Any(Function(x) x.IssueTeamMember = LookupModel.IssueTeamMember) Then Continue For
        ' The new view model receives no full model, only the lookup row wrapped in an
        ' LKIssueTeamMemberViewModel; this loop does not keep the object.
        Await New IssueTeamMemberViewModel(Me, True, Nothing, New LKIssueTeamMemberViewModel With {.LKIssueTeamMemberModel = LookupModel}, False).InitialiseDataloadAsync
      Next

    End Using

    ' On success a fresh reply is returned rather than the lookup reply.
    Return New ServerReplyContext
  End Function

  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

    Dim DataProxy As New IssueTeamMemberProxy(UseMaster, False)
    Dim ServerReply As ServerModelReplyContext(Of IssueTeamMemberModel)

    ServerReply = Await DataProxy.GetIssueTeamMemberModelAsync(ID)
    ' Only a successful reply that carries a model replaces the list; otherwise the current
    ' entries stay and the reply goes back to the caller unchanged.
    If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then

      VmList.Clear()
      Await New IssueTeamMemberViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync
      ' Lookups are fetched only for a standalone collection, because in dependency mode the
      ' parent supplies them.
      If Not IsDependancyViewModel Then LookupsLoaded = Await Me.LoadLookupsAsync
      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")
    End If
    Return ServerReply

  End Function

  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
    Using DataProxy As New IssueTeamMemberProxy(UseMaster, False)
      Dim ServerReply As ServerModelListReplyContext(Of IssueTeamMemberModel) =
                         Await DataProxy.GetIssueTeamMemberModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

      ' Offset = 0 decides the clearing: the first page replaces the list and later pages are
      ' appended. For example, Offset 50 with Take 50 adds to the entries already loaded.
      Await LoadListAsync(ServerReply, Offset = 0)

      Return ServerReply.ToServerReplyContext
    End Using
  End Function

  Public Async Function GetItemsByIssueTeamAsync(IssueTeam As Guid,
                                                 Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueTeamMemberModel))

    Dim DataProxy As New IssueTeamMemberProxy(UseMaster, False)
    Dim ServerReply As ServerModelListReplyContext(Of IssueTeamMemberModel) =
                       Await DataProxy.GetIssueTeamMemberModelListByIssueTeamAsync(IssueTeam)

    ' ClearList defaults to False here, so the results are appended to the current entries, unlike
    ' the lookup loaders, which clear by default.
    Await LoadListAsync(ServerReply, ClearList)
    If Not IsDependancyViewModel Then LookupsLoaded = Await Me.LoadLookupsAsync

    Return ServerReply
  End Function


  Public Async Function GetItemsByUserIDAsync(UserID As Guid,
                                              Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueTeamMemberModel))

    Dim DataProxy As New IssueTeamMemberProxy(UseMaster, False)
    Dim ServerReply As ServerModelListReplyContext(Of IssueTeamMemberModel) =
                       Await DataProxy.GetIssueTeamMemberModelListByUserIDAsync(UserID)

    ' Same flow as the by-team loader, filtered by user instead.
    Await LoadListAsync(ServerReply, ClearList)
    If Not IsDependancyViewModel Then LookupsLoaded = Await Me.LoadLookupsAsync

    Return ServerReply
  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of IssueTeamMemberModel),
                                       Optional ClearList As Boolean = True) As Task
    ' A failed reply changes nothing, with no clear and no notices; the caller reads the failure
    ' from the reply it still holds.
    If Not ServerReply.Success Then Exit Function

    If ClearList Then VmList.Clear()

    For Each NewModel In ServerReply.ModelList
      Await New IssueTeamMemberViewModel(Me, True, NewModel, Nothing, False).InitialiseDataloadAsync
    Next

    Me.RaisePropertyChanged("VmList")
    Me.RaisePropertyChanged("VmFilteredList")
  End Function

  Public Async Function LoadDependantListAsync(ItemList As List(Of IssueTeamMemberModel)) As Task
    Dim VM As IssueTeamMemberViewModel

    For Each newModel In ItemList
      ' Existing entries are matched on IssueTeamMember. A match gets the new model assigned in
      ' place; otherwise a new view model is built. Either way it is initialised and its linked
      ' tables are loaded. Entries missing from ItemList are left untouched.
      VM = VmList.Where(Function(x) x.IssueTeamMember = newModel.IssueTeamMember).FirstOrDefault

      If VM Is Nothing Then
        VM = New IssueTeamMemberViewModel(Me, True, newModel, Nothing, False)
      Else
        VM.ItemModel = newModel
      End If
      Await VM.InitialiseDataloadAsync
      Await VM.GetLinkedTablesAsync
    Next
  End Function

  Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.AllActions) As Task(Of ServerReplyContext)
    Dim ServerReply As New ServerReplyContext
    Dim DataProxy As New IssueTeamMemberProxy(UseMaster, False)
    ' Create the lists for Added/Modified and Deleted Models
    Dim AddModList As New List(Of IssueTeamMemberModel)
    Dim DeleteList As New List(Of Guid)

    ' This hook runs for every entry, changed or not, and the first failure stops everything
    ' before any data is sent.
    For Each VM In VmList
      ServerReply = Await VM.BeforeUpdateProcessUserCodeAsync
      If Not ServerReply.Success Then Return ServerReply
    Next

    ' The per-item hook runs only for entries whose model IsUpdateRequired reports as pending
    ' under ObjectStateAction.
    For Each VM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
      ServerReply = Await VM.BeforeUpdateUserCodeAsync
      If Not ServerReply.Success Then Return ServerReply
    Next

    ' The batch holds the ItemModel of each pending entry. With no pending entries the save, the
    ' sync calls and the UpdateProgress step are all skipped.
    Dim ModelList As List(Of IssueTeamMemberModel) =
              VmList.Where(Function(IssueTeamMemberViewModel) IssueTeamMemberViewModel.ItemModelBase IsNot Nothing AndAlso
                                                              IssueTeamMemberViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).
                     Select(Function(IssueTeamMemberViewModel) IssueTeamMemberViewModel.ItemModel).ToList

    'Perform the update to the server using the datapack
    If ModelList.Count > 0 Then
      ServerReply = Await DataProxy.UpdateIssueTeamMemberModelListAsync(ModelList)

      If Not ServerReply.Success Then Return ServerReply
      If ServerReply.Success Then
        'Get the LK Models
        For Each VM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
          Dim LookupReply As ServerLKModelReplyContext(Of LKIssueTeamMemberModel) =
                    Await DataProxy.IssueTeamMemberLookupItemAsync(VM.IssueTeamMember)

          'Update the LKIssueTeamMemberModel
          If LookupReply.Success AndAlso VM.LKIssueTeamMemberViewModel IsNot Nothing AndAlso
             LookupReply.Model IsNot Nothing Then
            VM.LKIssueTeamMemberViewModel.LKIssueTeamMemberModel = LookupReply.Model
          End If
        Next
      Else
        Return ServerReply
      End If

      ' Sync lists are built only for entries whose LK view model exists and has ModifyProperties
      ' set. Added or modified rows become new models carrying IssueTeamMember, IssueTeam and
      ' UserID, while deleted rows add only their key.
      For Each VM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
        ' Update the Models from the ViewModels
        If VM.LKIssueTeamMemberViewModel IsNot Nothing AndAlso VM.LKIssueTeamMemberViewModel.ModifyProperties Then
          ' Build a list of new objects and a list of deleted objects
          If VM.ItemModel.IsAddedOrModified Then
            Dim newModel As New IssueTeamMemberModel
            newModel.IssueTeamMember = VM.IssueTeamMember
            newModel.IssueTeam = VM.IssueTeam
            newModel.UserID = VM.UserID

            AddModList.Add(newModel)
          ElseIf VM.ItemModelBase.IsDeleted Then
            DeleteList.Add(VM.IssueTeamMember)
          End If
        End If
      Next

      ' Sync for the Updates
      If AddModList.Count > 0 Then
        ' The sync calls run after the main save succeeds, the add/modify sync before the delete
        ' sync, and each returns at once on failure.
        ServerReply = Await DataProxy.UpdateIssueTeamMemberListToSyncAsync(True, AddModList)

        If Not ServerReply.Success Then Return ServerReply
      End If

      If DeleteList.Count > 0 Then
        ServerReply = Await DataProxy.DeleteIssueTeamMemberListToSyncAsync(True, DeleteList)

        If Not ServerReply.Success Then Return ServerReply
      End If

      ' The Was… state is read after the save, so this hook sees entries that the save has just
      ' processed.
      For Each VM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
        ServerReply = Await VM.AfterUpdateUserCodeAsync
        If Not ServerReply.Success Then Return ServerReply
      Next

      ' Progress moves by one per saved batch, however many members it held.
      If RootViewModel IsNot Nothing Then RootViewModel.UpdateProgress += 1
    End If

    'Call any user code
    For Each VM In VmList
      ' This hook runs for every entry even when nothing was saved. On failure, that entry's
      ' Modified flag is cleared before the reply is returned.
      ServerReply = Await VM.AfterUpdateProcessUserCodeAsync
      If Not ServerReply.Success Then
        VM.Modified = False
        Return ServerReply
      End If
    Next

    'Calls the VM to accept all changes (if appropriate)
    For Each vm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      vm.ItemModel.AcceptAllChanges()
      If vm.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
        VmList.Remove(vm)
      End If
    Next
    ' The last hook or server reply is returned; when VmList is empty this is the new context
    ' created at the start.
    Return ServerReply
  End Function

  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    ' The fetch happens only while LookupsLoaded is false, and the result is True in every case,
    ' even when the user lookup fails.
    If Not Me.LookupsLoaded Then

      If Not Me.IsDependancyViewModel Then
        Dim DataProxy As New UserProxy(UseMaster, False)
        Dim ServerReply As ServerLKModelListReplyContext(Of LKUserModel)
        ServerReply = Await DataProxy.UserLookupAsync("")
        Dim UserLK As New List(Of LKUserViewModel)
        If ServerReply.Success Then
          For Each ItemModel In ServerReply.ModelList
            UserLK.Add(New LKUserViewModel With {.LKUserModel = ItemModel})
          Next
          Me.UserLK = UserLK
        Else
          ' A failed user lookup stores an empty list, so after this runs in standalone mode
          ' UserLK is not left Nothing.
          Me.UserLK = New List(Of LKUserViewModel)
        End If
        ' These notices let bound views refresh the user choices and display names once the list
        ' arrives.
        Me.RaisePropertyChanged("AvailableUserLK")
        Me.RaisePropertyChanged("UserID_DisplayName")
      End If

      ' The flag is set in dependency mode too, although nothing is fetched here in that mode.
      Me.LookupsLoaded = True

    End If
    Return True
  End Function

  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of IssueTeamMemberViewModel))
    Dim ServerReply As New ServerObjectReplyContext(Of IssueTeamMemberViewModel)

    ' Load the Model
    Using DataProxy As New IssueTeamMemberProxy(UseMaster, False)
      Dim ItemVM As IssueTeamMemberViewModel
      Dim LookupServerReply As ServerLKModelReplyContext(Of LKIssueTeamMemberModel)

      LookupServerReply = Await DataProxy.IssueTeamMemberLookupItemAsync(ID)
      ' On a failed lookup, its error context is copied into the typed reply and no view model is
      ' built.
      If Not LookupServerReply.Success Then
        ServerReply.SetError(LookupServerReply.ErrorContext, "")
        Return ServerReply
      End If

      ' A view model is built from the lookup row alone and becomes the current list item before
      ' the reply is returned.
      ItemVM = New IssueTeamMemberViewModel(Me, True, Nothing, New LKIssueTeamMemberViewModel With {.LKIssueTeamMemberModel = LookupServerReply.Model}, False)
      Await ItemVM.InitialiseDataloadAsync()
      ServerReply.ReplyObject = ItemVM

      Await Me.SetCurrentListItemAsync(ItemVM)

      Return ServerReply
    End Using

  End Function

  Public Async Function GetLookupListAsync(Optional Predicate As String = "",
                                          Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    ' The list is cleared before the request, so a failed reply leaves it empty when ClearList is
    ' True.
    If ClearList Then VmList.Clear()

    Using DataProxy As New IssueTeamMemberProxy(UseMaster, False)
      Dim ServerReply As ServerLKModelListReplyContext(Of LKIssueTeamMemberModel) =
                      Await DataProxy.IssueTeamMemberLookupAsync(Predicate)
      If Not ServerReply.Success Then Return ServerReply.ToServerReplyContext
      For Each LookupModel In ServerReply.ModelList
        Await New IssueTeamMemberViewModel(Me, True, Nothing, New LKIssueTeamMemberViewModel With {.LKIssueTeamMemberModel = LookupModel}, False).InitialiseDataloadAsync
      Next

    End Using

    ' After loading, RefreshCollectionList is told to set the current item, which the by-team and
    ' by-user lookup loaders do not do.
    Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetCurrentItem)

    Return New ServerReplyContext
  End Function

  Public Async Function GetLookupByIssueTeamAsync(IssueTeam As Guid,
                                                  Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList Then VmList.Clear()

    Using DataProxy As New IssueTeamMemberProxy(UseMaster, False)
      Dim ServerReply As ServerLKModelListReplyContext(Of LKIssueTeamMemberModel) =
                      Await DataProxy.IssueTeamMemberLookupByIssueTeamAsync(IssueTeam)
      If Not ServerReply.Success Then Return ServerReply.ToServerReplyContext
      For Each LookupModel In ServerReply.ModelList
        ' When appending, a member that already has an entry is skipped, the same rule as in the
        ' by-user lookup.
        If Not ClearList AndAlso VmList.Any(Function(x) x.IssueTeamMember = LookupModel.IssueTeamMember) Then Continue For
        Await New IssueTeamMemberViewModel(Me, True, Nothing, New LKIssueTeamMemberViewModel With {.LKIssueTeamMemberModel = LookupModel}, False).InitialiseDataloadAsync
      Next

    End Using

    ' On success a fresh reply is returned, as in the other lookup loaders.
    Return New ServerReplyContext
  End Function
#End Region

End Class
