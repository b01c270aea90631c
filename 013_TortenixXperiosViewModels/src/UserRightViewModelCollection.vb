' Holds the user-right rows that link a user to user groups, fills them from UserRightProxy in
' several shapes, lets the screen allocate groups from a lookup list, and saves pending changes in
' staged passes. The rows live in VmList, which every loader either clears or appends to. The
' group lookup is held locally, or, when IsDependancyViewModel is true, read by name from the
' parent view model. Progress is shared with RootViewModel: IncrementUpdateStages and each
' allocation add to its UpdateStages, and UpdateListAsync adds to its UpdateProgress when it sends
' a batch. The standalone loaders call LoadLookupsAsync after filling the list, and the lookup is
' loaded only once per collection.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class UserRightViewModelCollection
  Inherits ListBaseViewModelCollection(Of UserRightViewModel)

#Region "Constructors"

  ''' <summary>
  ''' The dependency flag defaults to True, so a collection built with only a root and a parent
  ''' reads its group lookups from that parent. ComplexViewModel is always False here.
  ''' </summary>
  Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)

    Me.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ComplexViewModel = False

    ' Runs after the root, parent and flags are assigned.
    Me.InitialiseViewModel()

  End Sub

#End Region

#Region "Screen Labels"

  ''' <summary>
  ''' Each column label first asks UserGetLabelDsc for a label keyed on the field name. Only when
  ''' that returns False does it fall back to the language string, whose second argument is the
  ''' English default.
  ''' </summary>
  Public ReadOnly Property UserGroup_ColLabel As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("UserGroup", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("UserGroup", "User Group")
      End If
      Return ReturnValue
    End Get
  End Property

  Public ReadOnly Property UserID_ColLabel As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("UserID", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("UserID", "User ID")
      End If
      Return ReturnValue
    End Get
  End Property

  Public ReadOnly Property UserRight_ColLabel As String
    Get
      Dim ReturnValue As String = ""
      If Not UserGetLabelDsc("UserRight", ReturnValue) Then
        ReturnValue = XperiosLanguage.GetLanguageString("UserRight", "User Right")
      End If
      Return ReturnValue
    End Get
  End Property
#End Region

#Region "Update Support"

  ''' <summary>
  ''' Adds at most one stage per call, however many rows changed. For example, three modified rows
  ''' and one deleted row raise UpdateStages by 1, not 4. Rows without a model are ignored, and
  ''' nothing happens when there is no root.
  ''' </summary>
  Public Sub IncrementUpdateStages()

    If Me.RootViewModel Is Nothing = False Then
      If Me.VmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        Me.RootViewModel.UpdateStages += 1
      End If
    End If

  End Sub

#End Region

#Region "User Group Properties"

  Private m_UserGroupLK As List(Of LKUserGroupViewModel)

  ''' <summary>
  ''' For a dependent collection the getter ignores the local field and fetches the parent's
  ''' "UserGroupLK" value. The setter always writes the local field, which LoadLookupsAsync fills
  ''' only for a standalone collection.
  ''' </summary>
  Public Property UserGroupLK As List(Of LKUserGroupViewModel)
    Get
      If Me.IsDependancyViewModel = True Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKUserGroupViewModel))("UserGroupLK")
      Else
        Return m_UserGroupLK
      End If
    End Get
    Set
      m_UserGroupLK = Value
    End Set
  End Property

  ''' <summary>
  ''' A standalone collection derives this list from UserGroupLK through the base FilterLookup keyed
  ''' on "UserGroup". A dependent one reads the parent's "AvailableUserGroupLK".
  ''' </summary>
  Public ReadOnly Property AvailableUserGroupLK As List(Of LKUserGroupViewModel)
    Get
      If Me.IsDependancyViewModel = True Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKUserGroupViewModel))("AvailableUserGroupLK")
      Else
        Return Me.FilterLookup(Of LKUserGroupViewModel)("UserGroup", UserGroupLK)
      End If
    End Get
  End Property

  ''' <summary>
  ''' The choice rests on VmFilteredList, not VmList. These two messages are fixed English text and
  ''' are not passed through XperiosLanguage.
  ''' </summary>
  Public ReadOnly Property UserRightMemberDsc As String
    Get
      If Me.VmFilteredList.Count <> 0 Then
        Return "User is a member of the following Groups"
      Else
        Return "User is not a member of any Groups.  Switch to Edit mode and allocate at least one group"
      End If
    End Get
  End Property

  Public ReadOnly Property SelectGroups_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("SelectGroups_Label", "Select Available Groups from the Left column to add to user")
    End Get
  End Property

  Public ReadOnly Property AvailableGroups_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("AvailableGroups_Label", "Available Groups")
    End Get
  End Property
  Public ReadOnly Property AllocateAccess_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("AllocateAccess_Label", "Click to Allocate Access to selected items")
    End Get
  End Property
  Public ReadOnly Property DeAllocateAccess_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("DeAllocateAccess_Label", "Click to De-Allocate Access to selected items")
    End Get
  End Property
  Public ReadOnly Property AllocatedGroups_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("AllocatedGroups_Label", "Allocated Groups")
    End Get
  End Property

  'Could be implemented as a prefiltered collection, but doing it this is way, as the filtered list is lost on every refresh to the collection
  Public ReadOnly Property AvailableGroups As IEnumerable(Of LKUserGroupViewModel)
    Get
      If Me.AvailableUserGroupLK Is Nothing Then
        Return Nothing
      Else
        ' When any non-deleted row holds the all-F GUID as its group, no groups are offered at
        ' all.
        If Me.VmList.FirstOrDefault(Function(g) g.ObjectState <> Core.DataEnums.ObjectStateEnum.Deleted AndAlso g.UserGroup = System.Guid.Parse("FFFFFFFF-FFFF-FFFF-FFFF-FFFFFFFFFFFF")) IsNot Nothing Then
          Return Nothing
        Else
          ' Any row counts here, including rows marked Deleted, so a group whose row is pending
          ' deletion is not offered again. Example: the lookup has A, B and C, and the rows are A
          ' (Original) and B (Deleted); only C is returned. The query is lazy and is re-evaluated
          ' each time the view enumerates it.
          Return Me.AvailableUserGroupLK.Where(Function(x) Me.VmList.FirstOrDefault(Function(g) g.UserGroup = x.ID) Is Nothing)
        End If
      End If
    End Get
  End Property

  Private m_AllocateButtonCommand As Object
  Public ReadOnly Property AllocateButtonCommand As Object
    Get
      ' Created on first read. If the bootstrapper resolves no ICommandFactory, Nothing is
      ' returned and creation is tried again on the next read.
      If m_AllocateButtonCommand Is Nothing Then
        Dim factory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
        If factory IsNot Nothing Then
          m_AllocateButtonCommand = factory.CreateCommandInstance(AddressOf AllocateButtonCommandExecute, AddressOf AllocateButtonCommandCanExecute)
        End If
      End If
      Return (m_AllocateButtonCommand)
    End Get
  End Property
  ''' <summary>
  ''' The allocate button is never disabled by the command itself.
  ''' </summary>
  Private Function AllocateButtonCommandCanExecute() As Boolean
    Return True
  End Function

#End Region

#Region "Data Access etc..."

  ''' <summary>
  ''' With ClearList True the list is emptied before the server call, so a failed call leaves it
  ''' empty and returns the server's error. A success returns a fresh ServerReplyContext.
  ''' </summary>
  Public Async Function GetLookupByUserGroupAsync(ByVal UserGroup As Guid, Optional ByVal ClearList As Boolean = True) As System.Threading.Tasks.Task(Of Core.ServerReplyContext)

    If ClearList = True Then
      Me.VmList.Clear()
    End If

    Using DataProxy As New DataProxy.UserRightProxy(Me.UseMaster)

      Dim ServerReply = Await DataProxy.UserRightLookupByUserGroupAsync(UserGroup)

      If ServerReply.Success = True Then

        For Each Item In ServerReply.ModelList

          Dim UserRightModel = Item

          'Has this UserRight been teatured before?
          If ClearList = False AndAlso Me.VmList.Any(Function(x) x.UserRight = UserRightModel.UserRight) = True Then Continue For

          ' Lookup rows are built with no item model, and the lookup model is wrapped in an
          ' LKUserRightViewModel.
          Await New UserRightViewModel(Me, True, Nothing, New LKUserRightViewModel With {.LKUserRightModel = UserRightModel}).InitialiseDataloadAsync

        Next

      Else
        Return ServerReply.ToServerReplyContext
      End If

    End Using

    Return New Core.ServerReplyContext

  End Function

  Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of Core.ServerReplyContext)

    Using DataProxy As New DataProxy.UserRightProxy(Me.UseMaster)

    Dim ServerReply = Await DataProxy.GetUserRightModelAsync(ID)

    If ServerReply.Success = True Then

      ' A successful reply with no model leaves the current list untouched, and that reply is
      ' still returned to the caller.
      If ServerReply.Model Is Nothing = False Then

        Me.VmList.Clear()

        Await New UserRightViewModel(Me, True, ServerReply.Model, Nothing).InitialiseDataloadAsync

        If Not Me.IsDependancyViewModel Then
          ' Only a standalone collection loads its own group lookup; a dependent one reads it from
          ' the parent.
          Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Me.RaisePropertyChanged("VmList")
        Me.RaisePropertyChanged("VmFilteredList")

      End If

    End If

    Return ServerReply

    End Using

  End Function
  Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of Core.ServerReplyContext)

    Using DataProxy As New DataProxy.UserRightProxy(Me.UseMaster)

      Dim ServerReply = Await DataProxy.GetUserRightModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

      ' Paging rule: offset 0 replaces the list and later offsets append. For example, Offset 0
      ' with Take 50 loads rows 1 to 50, then Offset 50 adds rows 51 to 100.
      Await LoadListAsync(ServerReply, Offset = 0)

      Return ServerReply.ToServerReplyContext

    End Using

  End Function
  ''' <summary>
  ''' Unlike the lookup loaders, ClearList defaults to False here, so the rows for the user are
  ''' appended to whatever is already loaded.
  ''' </summary>
  Public Async Function GetItemsByUserIDAsync(ByVal UserID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of UserRightModel))

    Using DataProxy As New DataProxy.UserRightProxy(Me.UseMaster)

    Dim ServerReply = Await DataProxy.GetUserRightModelListByUserIDAsync(UserID)

    Await LoadListAsync(ServerReply, ClearList)

    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If

    Return ServerReply

    End Using

  End Function
  ''' <summary>
  ''' ClearList defaults to False, so these rows are appended as well.
  ''' </summary>
  Public Async Function GetItemsByUserGroupAsync(ByVal UserGroup As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of UserRightModel))

    Using DataProxy As New DataProxy.UserRightProxy(Me.UseMaster)

    Dim ServerReply = Await DataProxy.GetUserRightModelListByUserGroupAsync(UserGroup)

    Await LoadListAsync(ServerReply, ClearList)

    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If

    Return ServerReply

    End Using

  End Function

  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of UserRightModel), Optional ByVal ClearList As Boolean = True) As Task

    ' A failed reply leaves VmList unchanged and raises no change notifications. Any clearing
    ' happens only after a success.
    If ServerReply.Success Then

      If ClearList Then
        Me.VmList.Clear()
      End If

      For Each Item In ServerReply.ModelList

        Await New UserRightViewModel(Me, True, Item, Nothing).InitialiseDataloadAsync

      Next

      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")

    End If

  End Function

  ''' <summary>
  ''' Adds an attached row for a new right of the parent's user; its model is marked Added, so
  ''' UpdateListAsync saves it.
  ''' </summary>
  Public Async Function AddNewItemAsync() As Task(Of UserRightViewModel)
    ' The user ID is taken from the parent by the property name "UserID", so the parent must
    ' expose that value.
    Dim NewModel As New UserRightModel With {.UserID = Me.ParentViewModel.GetValue(Of Guid)("UserID"), .ObjectState = Core.DataEnums.ObjectStateEnum.Added}
    Dim NewItem As New UserRightViewModel(Me, True, NewModel, Nothing)
    Await NewItem.InitialiseDataloadAsync
    Return NewItem
  End Function

  ''' <summary>
  ''' This is an Async Sub, so the command invoker does not wait for it to finish. The loop takes
  ''' only selected groups not yet held by a non-deleted row.
  ''' </summary>
  Public Async Sub AllocateButtonCommandExecute(ByVal Param As Object)

    For Each child In Me.AvailableUserGroupLK.Where(Function(x) x.IsSelected = True AndAlso Not Me.VmList.Any(Function(g) g.ObjectState <> Core.DataEnums.ObjectStateEnum.Deleted AndAlso g.UserGroup = x.ID))

      Dim usergroupchild = child

      'Get an available ID
      Dim NewUserRight = Me.VmList.FirstOrDefault(Function(x) x.ObjectState = Core.DataEnums.ObjectStateEnum.Deleted)

      If NewUserRight Is Nothing Then
        NewUserRight = Await Me.AddNewItemAsync()
      Else
        NewUserRight.ObjectState = Core.DataEnums.ObjectStateEnum.Original
      End If

      NewUserRight.UserGroup = usergroupchild.ID

      If Me.RootViewModel IsNot Nothing Then
        Me.RootViewModel.UpdateStages += 1
      End If

    Next

    ' The parent is enabled for change notification and marked modified only when notification was
    ' off; otherwise its state is left as it is.
    If Me.ParentViewModel.ChangeNotificationEnabled = False Then
      Me.ParentViewModel.EnableChangeNotification()
      Me.ParentViewModel.SetModifiedState(True)
    End If

    ' Both notifications are needed so the available and allocated lists on the screen both redraw
    ' after the change.
    Me.RaisePropertyChanged("AvailableGroups")
    Me.RaisePropertyChanged("VmFilteredList")

  End Sub
  ''' <summary>
  ''' The filter is sent as predicate text of the form tblUserRight.UserID ='&lt;guid&gt;'. This
  ''' proxy is built without UseMaster.
  ''' </summary>
  Public Async Function LoadUserRightByUserIDAsync(ByVal UserID As Guid) As Task(Of Core.ServerReplyContext)

    Using DataProxy As New DataProxy.UserRightProxy()

    Dim ServerReply = Await DataProxy.UserRightLookupAsync(String.Concat("tblUserRight.UserID ='", UserID.ToString, "'"))

    ' VmList is replaced by a new list rather than cleared, so anything holding the old list
    ' instance no longer sees these rows.
    Me.VmList = New NotifyingList(Of UserRightViewModel)

    If ServerReply.Success = True Then
      For Each item In ServerReply.ModelList
        Dim lkUserRight As LKUserRightModel = item
        ' Unlike the other loaders, InitialiseDataloadAsync is not awaited on these rows.
        Dim itemViewModel As New UserRightViewModel(Me, True, Nothing, New LKUserRightViewModel With {.LKUserRightModel = lkUserRight})
      Next
    End If

    ' The refresh and first-record selection run even when the reply failed.
    Me.RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.First)

    Return ServerReply

    End Using

  End Function

  Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of Core.ServerObjectReplyContext(Of UserRightViewModel))

    ' The built row travels back in ReplyObject; on failure only the error context is set.
    Dim ReturnValue As New Core.ServerObjectReplyContext(Of UserRightViewModel)

    Using DataProxy As New DataProxy.UserRightProxy(Me.UseMaster)

      Dim ServerReply = Await DataProxy.UserRightLookupItemAsync(ID)

      If ServerReply.Success = True Then

        Dim item As New UserRightViewModel(Me, True, Nothing, New LKUserRightViewModel With {.LKUserRightModel = ServerReply.Model})

        Await item.InitialiseDataloadAsync

        ReturnValue.ReplyObject = item

        ' A successfully loaded lookup item also becomes the current list item.
        Await Me.SetCurrentListItemAsync(item)

      Else

        ReturnValue.SetError(ServerReply.ErrorContext)

      End If

    End Using

    Return ReturnValue

  End Function
  ''' <summary>
  ''' Failure returns before RefreshCollectionList, so the first-record selection happens only after
  ''' a successful load.
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of Core.ServerReplyContext)

    If ClearList = True Then Me.VmList.Clear()

    Using DataProxy As New DataProxy.UserRightProxy(Me.UseMaster)

      Dim ServerReply = Await DataProxy.UserRightLookupAsync(Predicate)

      If ServerReply.Success = True Then

        For Each item In ServerReply.ModelList

          Await New UserRightViewModel(Me, True, Nothing, New LKUserRightViewModel With {.LKUserRightModel = item}).InitialiseDataloadAsync

        Next

      Else
        Return ServerReply.ToServerReplyContext
      End If

    End Using

    Me.RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.First)

    Return New Core.ServerReplyContext

  End Function
  ''' <summary>
  ''' Same flow as GetLookupByUserGroupAsync, keyed on the user instead of the group.
  ''' </summary>
  Public Async Function GetLookupByUserIDAsync(ByVal UserID As Guid, Optional ByVal ClearList As Boolean = True) As System.Threading.Tasks.Task(Of Core.ServerReplyContext)
    If ClearList = True Then
      Me.VmList.Clear()
    End If

    Using DataProxy As New DataProxy.UserRightProxy(Me.UseMaster)

      Dim ServerReply = Await DataProxy.UserRightLookupByUserIDAsync(UserID)

      If ServerReply.Success = True Then

        For Each Item In ServerReply.ModelList

          Dim UserRightModel = Item

          'Has this UserRight been teatured before?
          If ClearList = False AndAlso Me.VmList.Any(Function(x) x.UserRight = UserRightModel.UserRight) = True Then Continue For

          Await New UserRightViewModel(Me, True, Nothing, New LKUserRightViewModel With {.LKUserRightModel = UserRightModel}).InitialiseDataloadAsync

        Next

      Else
        Return ServerReply.ToServerReplyContext
      End If

    End Using

    Return New Core.ServerReplyContext

  End Function

  ''' <summary>
  ''' Merges by UserRight key: a matching row gets the new model, and any other item gets a new row.
  ''' Rows absent from ItemList are never removed. Every merged row is then initialised and has its
  ''' linked tables loaded.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of UserRightModel)) As Task

    For Each Item In ItemList

      Dim itemchild = Item
      Dim Child = Me.VmList.FirstOrDefault(Function(x) x.UserRight = itemchild.UserRight)
      If Child Is Nothing Then
        Child = New UserRightViewModel(Me, True, Item, Nothing)
      Else
        Child.ItemModel = Item
      End If

      Await Child.InitialiseDataloadAsync

      Await Child.GetLinkedTablesAsync

    Next

  End Function

  ''' <summary>
  ''' Runs the save in ordered passes, and any failed step returns its error at once. The passes are
  ''' pre-process for every row, user code for rows needing an update, one batch update, a lookup
  ''' refresh, sync lists, after-update code, post-process for every row, and finally accepting
  ''' changes.
  ''' </summary>
  Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As Core.DataEnums.ObjectStateActionEnum = Core.DataEnums.ObjectStateActionEnum.All) As Task(Of Core.ServerReplyContext)

    Dim ServerReply As New Core.ServerReplyContext

    Using DataProxy As New DataProxy.UserRightProxy(Me.UseMaster)

    Dim NewModelListToSync As New List(Of UserRightModel)
    Dim DeletedModelListToSync As New List(Of Guid)

    'Initialise Data preSave
    For Each item In Me.VmList
      ServerReply = Await item.BeforeUpdateProcessUserCodeAsync
      'Abort save and return the error context
      If ServerReply.Success = False Then Return ServerReply
    Next

    For Each item In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
      ServerReply = Await item.BeforeUpdateUserCodeAsync
      'Abort save and return the error context
      If ServerReply.Success = False Then Return ServerReply
    Next

    ' This query is lazy, and the ToList on the next line fixes which rows are sent.
    Dim UpdateVmList = Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

    Dim NewModelList = (From UserRightViewModel In UpdateVmList Select UserRightViewModel.ItemModel).ToList

    If NewModelList.Count > 0 Then
      ServerReply = Await DataProxy.UpdateUserRightModelListAsync(NewModelList)

      'Abort save and return the error context
      If ServerReply.Success = False Then Return ServerReply

      'Ensure all ID's become mapped to the correct selection.  This list should never have too many rows...
      If ServerReply.Success = True Then
        ' After the batch save, each added or modified row re-reads its lookup model from the
        ' server, so its displayed values match what was stored.
        For Each item In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)

          Dim LKItemModel = Await DataProxy.UserRightLookupItemAsync(item.UserRight)

          If LKItemModel.Success = True Then

            If item.LKUserRightViewModel IsNot Nothing AndAlso LKItemModel.Model IsNot Nothing Then
              item.LKUserRightViewModel.LKUserRightModel = LKItemModel.Model
            End If

          End If

        Next

      ElseIf ServerReply.Success = False Then
        Return ServerReply
      End If

      ' AcceptAllChanges runs only at the end, so IsUpdateRequired still selects the same rows as
      ' before the batch save.
      For Each item In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

        ' Only rows whose lookup has ModifyProperties set are queued for sync; other rows are
        ' saved but not synced.
        If item.LKUserRightViewModel IsNot Nothing AndAlso item.LKUserRightViewModel.ModifyProperties = True Then

          If item.ItemModel.IsAddedOrModified Then

            ' The sync copy carries only the key, user and group fields.
            Dim NewItem As New UserRightModel

            NewItem.UserRight = item.UserRight
            NewItem.UserID = item.UserID
            NewItem.UserGroup = item.UserGroup

            NewModelListToSync.Add(NewItem)

          ElseIf item.ItemModelBase.IsDeleted = True Then

            DeletedModelListToSync.Add(item.UserRight)

          End If

        End If

      Next

      If NewModelListToSync.Count > 0 Then
        ServerReply = Await DataProxy.UpdateUserRightListToSyncAsync(True, NewModelListToSync)
        'Abort save and return the error context
        If ServerReply.Success = False Then Return ServerReply
      End If

      If DeletedModelListToSync.Count > 0 Then
        ServerReply = Await DataProxy.DeleteUserRightListToSyncAsync(True, DeletedModelListToSync)
        'Abort save and return the error context
        If ServerReply.Success = False Then Return ServerReply
      End If

      For Each item In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)

        ServerReply = Await item.AfterUpdateUserCodeAsync
        'Abort save and return the error context
        If ServerReply.Success = False Then Return ServerReply
      Next

      If Me.RootViewModel Is Nothing = False Then
        ' Progress rises by one per batch sent, not per row, and not at all when nothing needed
        ' saving.
        Me.RootViewModel.UpdateProgress += 1
      End If

    End If

    ' Post-processing covers every row and runs even when no batch was sent.
    For Each item In Me.VmList

      ServerReply = Await item.AfterUpdateProcessUserCodeAsync
      'Abort save and return the error context
      If ServerReply.Success = False Then
        ' On failure only the failing row is marked unmodified before the error returns; earlier
        ' rows keep their state.
        item.Modified = False
        Return ServerReply
      End If

    Next

    'Take post save actions
    For Each item In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      item.ItemModel.AcceptAllChanges()
      If item.ItemModel.ObjectState = Core.DataEnums.ObjectStateEnum.Deleted Then Me.VmList.Remove(item)
    Next

    ' Returns the last reply seen. For an empty VmList this is the new ServerReplyContext created
    ' at the start.
    Return ServerReply

    End Using

  End Function

  ''' <summary>
  ''' Runs its body once per collection. A dependent collection only sets the flag, and a failed
  ''' lookup call leaves an empty list but still counts as loaded. The function always returns True.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    If Me.LookupsLoaded = False Then

      If Me.IsDependancyViewModel = False Then

        Dim DataProxy As New DataProxy.UserGroupProxy(Me.UseMaster)

        Dim ServiceServerReply = Await DataProxy.UserGroupLookupAsync()

        Dim LKList As New List(Of LKUserGroupViewModel)

        If ServiceServerReply.Success Then
          For Each child In ServiceServerReply.ModelList
            LKList.Add(New LKUserGroupViewModel With {.LKUserGroupModel = child})
          Next
          Me.UserGroupLK = LKList
        Else
          Me.UserGroupLK = New List(Of LKUserGroupViewModel)
        End If

        Me.RaisePropertyChanged("AvailableUserGroupLK")
        Me.RaisePropertyChanged("UserGroup_DisplayName")

      End If

      Me.LookupsLoaded = True

    End If

    Return True

  End Function

#End Region

End Class
