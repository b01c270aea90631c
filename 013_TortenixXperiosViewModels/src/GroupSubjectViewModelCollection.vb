' Keeps a list of GroupSubject view models, filled from GroupSubjectProxy either as full
' GroupSubjectModel rows or as lookup rows wrapped in LKGroupSubjectViewModel, and writes changes
' back. Each loader builds new GroupSubjectViewModel instances with this collection as parent and
' awaits their InitialiseDataloadAsync; the code here never adds them to VmList itself. Subject
' lookup data is read from ParentViewModel when IsDependancyViewModel is set, and is otherwise
' fetched once by LoadLookupsAsync. UpdateListAsync runs the item hooks, one batch save, the
' lookup refresh and the sync calls in a fixed order, stopping at the first failed reply.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class GroupSubjectViewModelCollection
  Inherits ListBaseViewModelCollection(Of GroupSubjectViewModel)

#Region " Constructors "

  ''' <summary>
  ''' All four settings are assigned before InitialiseViewModel runs. Leaving IsDependancyViewModel
  ''' at its default of True makes the lookup properties read from ParentViewModel instead of the
  ''' local field.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
    Me.SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ComplexViewModel = False

    InitialiseViewModel()
  End Sub

#End Region '           Constructors

#Region " Properties "

  ''' <summary>
  ''' Each column label first asks UserGetLabelDsc for a user-defined caption and, only when that
  ''' returns False, falls back to the language string with the English text as default.
  ''' </summary>
  Public ReadOnly Property GroupID_ColLabel As String
    Get
      Dim CtrlDsc As String = ""
      If Not UserGetLabelDsc("GroupID", CtrlDsc) Then
        CtrlDsc = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
      End If
      Return CtrlDsc
    End Get
  End Property

  Public ReadOnly Property GroupSubject_ColLabel As String
    Get
      Dim CtrlDsc As String = ""
      If Not UserGetLabelDsc("GroupSubject", CtrlDsc) Then
        CtrlDsc = XperiosLanguage.GetLanguageString("GroupSubject", "Group Subject")
      End If
      Return CtrlDsc
    End Get
  End Property

  Public ReadOnly Property Subject_ColLabel As String
    Get
      Dim CtrlDsc As String = ""
      If Not UserGetLabelDsc("Subject", CtrlDsc) Then
        CtrlDsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
      End If
      Return CtrlDsc
    End Get
  End Property

#End Region '           Properties

  ''' <summary>
  ''' Adds at most one stage however many items are pending: with three added or modified items,
  ''' UpdateStages still goes up by 1. Nothing changes when there is no root view model.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If RootViewModel Is Nothing Then
      Exit Sub
    End If
    ' The Count is used directly as the If condition, so any non-zero count counts as True.
    If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count Then
      RootViewModel.UpdateStages += 1
    End If
  End Sub

#Region " Lookups "

#Region " SubjectLK "

  Private m_SubjectLK As List(Of LKSubjectViewModel)
  ''' <summary>
  ''' When dependent, the getter reads the parent's "SubjectLK" value, while the setter always
  ''' writes the local field. A value set on a dependent collection is therefore not what the getter
  ''' returns.
  ''' </summary>
  Public Property SubjectLK() As List(Of LKSubjectViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("SubjectLK")
      Else
        Return m_SubjectLK
      End If
    End Get
    Set(value As List(Of LKSubjectViewModel))
      m_SubjectLK = value
    End Set
  End Property

  ''' <summary>
  ''' A dependent collection returns the parent's filtered list unchanged. Otherwise SubjectLK is
  ''' passed through FilterLookup keyed on the "Subject" column.
  ''' </summary>
  Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKSubjectViewModel))("AvailableSubjectLK")
      End If
      Return FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
    End Get
  End Property

#End Region '           SubjectLK

#Region " GetLookupBySubjectAsync "

  ''' <summary>
  ''' Items are built from lookup rows only, with no item model. With ClearList set, the list is
  ''' emptied before the server call, so a failed reply leaves it empty.
  ''' </summary>
  Public Async Function GetLookupBySubjectAsync(Subject As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList Then
      Me.VmList.Clear()
    End If

    Using Proxy As New GroupSubjectProxy(UseMaster, False)
      Dim ServerReply As ServerLKModelListReplyContext(Of LKGroupSubjectModel) = Await Proxy.GroupSubjectLookupBySubjectAsync(Subject)
      If ServerReply.Success Then

        For Each Model In ServerReply.ModelList

          ' When merging (ClearList False), a row whose GroupSubject key is already in VmList is
          ' skipped. For example, with keys A and B present and rows B and C returned, only C is
          ' created.
          If ClearList OrElse Not VmList.Any(Function(x) x.GroupSubject = Model.GroupSubject) Then
            Await (New GroupSubjectViewModel(Me, True, Nothing, New LKGroupSubjectViewModel With {.LKGroupSubjectModel = Model})).InitialiseDataloadAsync
          End If

        Next
      Else
        Return ServerReply.ToServerReplyContext
      End If

      Return New ServerReplyContext
    End Using

  End Function

#End Region '           GetLookupBySubjectAsync

#End Region '           Lookups

#Region " Get "

#Region " GetItemAsync "

  ''' <summary>
  ''' The old list is cleared only after a successful reply that carries a model, so a failed or
  ''' empty fetch keeps the current items.
  ''' </summary>
  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

    Dim CRUDProxy As New GroupSubjectProxy(UseMaster, False)

    Dim ServerReply As ServerModelReplyContext(Of GroupSubjectModel) = Await CRUDProxy.GetGroupSubjectModelAsync(ID)
    If Not ServerReply.Success OrElse ServerReply.Model Is Nothing Then Return ServerReply

    VmList.Clear()
    Await (New GroupSubjectViewModel(Me, True, ItemModel:=ServerReply.Model)).InitialiseDataloadAsync
    ' Only an independent collection loads its own lookups; LoadLookupsAsync returns at once if
    ' LookupsLoaded is already True.
    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If
    RaisePropertyChanged(NameOf(VmList))
    RaisePropertyChanged(NameOf(VmFilteredList))
    Return ServerReply

  End Function

  ''' <summary>
  ''' Offset 0 replaces the list, and any other offset appends. Calling with (0, 50) and then with
  ''' (50, 50) leaves up to 100 items.
  ''' </summary>
  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

    Using CRUDProxy As New GroupSubjectProxy(UseMaster, False)

      Dim ServerReply As ServerModelListReplyContext(Of GroupSubjectModel) = Await CRUDProxy.GetGroupSubjectModelListAsync(IncludeArchive, Offset, Take)
      Await LoadListAsync(ServerReply, Offset = 0)

      Return ServerReply.ToServerReplyContext
    End Using

  End Function

#End Region '           GetItemAsync

#Region " GetListByGroupIDAsync "

  ''' <summary>
  ''' ClearList defaults to False here, so results are appended. A failed reply loads nothing but
  ''' still triggers the lookup load, and the full reply is returned so callers get the model list.
  ''' </summary>
  Public Async Function GetItemsByGroupIDAsync(GroupID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupSubjectModel))

    Dim Proxy As New GroupSubjectProxy(UseMaster, False)
    Dim ServerReply As ServerModelListReplyContext(Of GroupSubjectModel) = Await Proxy.GetGroupSubjectModelListByGroupIDAsync(GroupID)
    Await LoadListAsync(ServerReply, ClearList)

    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If

    Return ServerReply

  End Function

#End Region '           GetListByGroupIDAsync

#Region " GetListBySubjectAsync "

  ''' <summary>
  ''' Same flow as GetItemsByGroupIDAsync, filtered by Subject instead of GroupID.
  ''' </summary>
  Public Async Function GetItemsBySubjectAsync(Subject As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupSubjectModel))

    Dim Proxy As New GroupSubjectProxy(UseMaster, False)
    Dim ServerReply As ServerModelListReplyContext(Of GroupSubjectModel) = Await Proxy.GetGroupSubjectModelListBySubjectAsync(Subject)
    Await LoadListAsync(ServerReply, ClearList)

    If Not Me.IsDependancyViewModel Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync
    End If

    Return ServerReply

  End Function

#End Region '           GetListBySubjectAsync

#Region " LoadListAsync "

  ''' <summary>
  ''' A failed reply leaves the list as it is and raises no change notification. A successful one
  ''' raises it for both VmList and VmFilteredList after all items are initialised.
  ''' </summary>
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of GroupSubjectModel), Optional ClearList As Boolean = True) As Task
    If Not ServerReply.Success Then Exit Function

    If ClearList Then
      VmList.Clear()
    End If
    For Each Model In ServerReply.ModelList
      Await (New GroupSubjectViewModel(Me, True, ItemModel:=Model)).InitialiseDataloadAsync
    Next

    RaisePropertyChanged(NameOf(VmList))
    RaisePropertyChanged(NameOf(VmFilteredList))
  End Function

  ''' <summary>
  ''' Matches incoming models to existing items by the GroupSubject key. A match gets the new model
  ''' in place, and an unmatched model gets a new view model. Existing items with no match in
  ''' ItemList are left in the list. Every item is re-initialised and then has its linked tables
  ''' loaded.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ItemList As List(Of GroupSubjectModel)) As Task

    For Each Model In ItemList
      Dim vm As GroupSubjectViewModel = VmList.Where(Function(x) x.GroupSubject = Model.GroupSubject).FirstOrDefault
      If vm Is Nothing Then
        vm = New GroupSubjectViewModel(Me, True, Model)
      Else
        vm.ItemModel = Model
      End If
      Await vm.InitialiseDataloadAsync

      Await vm.GetLinkedTablesAsync
    Next

  End Function

#End Region '           LoadListAsync

#End Region '           Get

#Region " Update "

#Region " CommitEditsAsync "

  ''' <summary>
  ''' Any failed hook or server call returns immediately. The remaining steps and the final
  ''' AcceptAllChanges are then skipped, so pending states stay in place.
  ''' </summary>
  Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

    Dim ServerReply As New ServerReplyContext
    Dim Proxy As New GroupSubjectProxy(UseMaster, False)

    Dim ModelList As New List(Of GroupSubjectModel)
    Dim LKDeleteList As New List(Of Guid)

    For Each GroupSubjectViewModel In VmList
      ' The pre-process hook runs for every item, changed or not, before anything is saved.
      ServerReply = Await GroupSubjectViewModel.BeforeUpdateProcessUserCodeAsync
      If Not ServerReply.Success Then
        Return ServerReply
      End If
    Next
    ' From here on only items whose model requires an update for the given ObjectStateAction take
    ' part.
    For Each GroupSubjectViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

      ServerReply = Await GroupSubjectViewModel.BeforeUpdateUserCodeAsync
      If Not ServerReply.Success Then
        Return ServerReply
      End If

    Next
    Dim UpdateModelList As List(Of GroupSubjectModel) = VmList.Where(Function(GroupSubjectViewModel) GroupSubjectViewModel.ItemModelBase IsNot Nothing AndAlso GroupSubjectViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(GroupSubjectViewModel) GroupSubjectViewModel.ItemModel).ToList()
    If UpdateModelList.Count > 0 Then

      ' All changed models go to the server in a single call.
      ServerReply = Await Proxy.UpdateGroupSubjectModelListAsync(UpdateModelList)
      If Not ServerReply.Success Then
        Return ServerReply
      End If

      ' For each item saved as added or modified, the lookup row is fetched again to refresh its
      ' LK model. A failed fetch or a missing LK view model is passed over without stopping the
      ' save.
      For Each GroupSubjectViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
        Dim LKReply As ServerLKModelReplyContext(Of LKGroupSubjectModel) = Await Proxy.GroupSubjectLookupItemAsync(GroupSubjectViewModel.GroupSubject)
        If LKReply.Success AndAlso GroupSubjectViewModel.LKGroupSubjectViewModel IsNot Nothing AndAlso LKReply.Model IsNot Nothing Then
          GroupSubjectViewModel.LKGroupSubjectViewModel.LKGroupSubjectModel = LKReply.Model
        End If
      Next

      ' Sync lists are built only for items whose LK view model has ModifyProperties set. Added or
      ' modified items become new models carrying just the three keys, and deleted items
      ' contribute only their GroupSubject key.
      For Each GroupSubjectViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

        If GroupSubjectViewModel.LKGroupSubjectViewModel IsNot Nothing AndAlso GroupSubjectViewModel.LKGroupSubjectViewModel.ModifyProperties Then
          If GroupSubjectViewModel.ItemModel.IsAddedOrModified Then
            ModelList.Add(New GroupSubjectModel With {.GroupSubject = GroupSubjectViewModel.GroupSubject, .GroupID = GroupSubjectViewModel.GroupID, .Subject = GroupSubjectViewModel.Subject})
          ElseIf GroupSubjectViewModel.ItemModelBase.IsDeleted Then
            LKDeleteList.Add(GroupSubjectViewModel.GroupSubject)
          End If
        End If

      Next

      If ModelList.Count > 0 Then
        ' The upsert sync runs before the delete sync, and each is sent only when its list is
        ' non-empty.
        ServerReply = Await Proxy.UpdateGroupSubjectListToSyncAsync(True, ModelList)
        If Not ServerReply.Success Then
          Return ServerReply
        End If
      End If
      If LKDeleteList.Count > 0 Then
        ServerReply = Await Proxy.DeleteGroupSubjectListToSyncAsync(True, LKDeleteList)
        If Not ServerReply.Success Then
          Return ServerReply
        End If
      End If

      For Each GroupSubjectViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
        ServerReply = Await GroupSubjectViewModel.AfterUpdateUserCodeAsync
        If Not ServerReply.Success Then
          Return ServerReply
        End If
      Next

      ' UpdateProgress rises once per collection save, and only when at least one model was sent.
      If Me.RootViewModel IsNot Nothing Then
        Me.RootViewModel.UpdateProgress += 1
      End If
    End If

    ' The post-process hook runs for every item even when nothing was saved. On failure, that
    ' item's Modified flag is cleared before returning.
    For Each GroupSubjectViewModel In VmList

      ServerReply = Await GroupSubjectViewModel.AfterUpdateProcessUserCodeAsync
      If Not ServerReply.Success Then
        GroupSubjectViewModel.Modified = False
        Return ServerReply
      End If

    Next

    ' ToList takes a snapshot so that VmList.Remove inside the loop does not change the sequence
    ' being enumerated. Items whose state reads Deleted after accepting changes are removed.
    For Each GroupSubjectViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      GroupSubjectViewModel.ItemModel.AcceptAllChanges()

      If GroupSubjectViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
        VmList.Remove(GroupSubjectViewModel)
      End If

    Next
    ' Returns the reply from the last post-process hook, or the initial empty ServerReplyContext
    ' when VmList is empty.
    Return ServerReply

  End Function

#End Region '           CommitEditsAsync

#End Region '           Update

  ''' <summary>
  ''' An independent collection fetches all Subject lookups with an empty predicate. A failed fetch
  ''' leaves SubjectLK as an empty list, and the method still sets LookupsLoaded and returns True,
  ''' so the fetch is not retried. A dependent collection only sets the flag.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    If LookupsLoaded Then Return True

    If Not Me.IsDependancyViewModel Then

      Dim Proxy As New SubjectProxy(UseMaster, False)

      Dim ServerReply As ServerLKModelListReplyContext(Of LKSubjectModel) = Await Proxy.SubjectLookupAsync("")
      Dim ViewModelList As New List(Of LKSubjectViewModel)

      If ServerReply.Success Then
        For Each Model In ServerReply.ModelList
          ViewModelList.Add(New LKSubjectViewModel With {.LKSubjectModel = Model})
        Next
        Me.SubjectLK = ViewModelList
      Else
        Me.SubjectLK = New List(Of LKSubjectViewModel)
      End If
      Me.RaisePropertyChanged("AvailableSubjectLK")

      Me.RaisePropertyChanged("Subject_DisplayName")
    End If

    Me.LookupsLoaded = True

    Return True
  End Function

#Region " Lookup "

  ''' <summary>
  ''' Builds one view model from a lookup row without clearing VmList and makes it the current list
  ''' item. On failure, the lookup's error context is copied into the returned reply.
  ''' </summary>
  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of GroupSubjectViewModel))

    Dim ServerReply As New ServerObjectReplyContext(Of GroupSubjectViewModel)
    Using LookupProxy As New GroupSubjectProxy(UseMaster, False)
      Dim LKReply As ServerLKModelReplyContext(Of LKGroupSubjectModel) = Await LookupProxy.GroupSubjectLookupItemAsync(ID)
      If Not LKReply.Success Then
        ServerReply.SetError(LKReply.ErrorContext, "")
        Return ServerReply
      End If

      Dim Vm As New GroupSubjectViewModel(Me, True, Nothing, New LKGroupSubjectViewModel With {.LKGroupSubjectModel = LKReply.Model})
      Await Vm.InitialiseDataloadAsync
      ServerReply.ReplyObject = Vm

      Await SetCurrentListItemAsync(Vm)
    End Using

    Return ServerReply

  End Function

  ''' <summary>
  ''' The predicate is passed to the proxy unchanged. RefreshCollectionList runs only after a
  ''' successful load and keeps the current record unchanged.
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList Then
      VmList.Clear()
    End If

    Using Proxy As New GroupSubjectProxy(UseMaster, False)
      Dim ServerReply As ServerLKModelListReplyContext(Of LKGroupSubjectModel) = Await Proxy.GroupSubjectLookupAsync(Predicate)
      If ServerReply.Success Then
        For Each Model In ServerReply.ModelList
          Await (New GroupSubjectViewModel(Me, True, Nothing, New LKGroupSubjectViewModel With {.LKGroupSubjectModel = Model})).InitialiseDataloadAsync
        Next
      Else
        Return ServerReply.ToServerReplyContext
      End If
    End Using

    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.NoChange)
    Return New ServerReplyContext

  End Function

  ''' <summary>
  ''' Mirrors GetLookupBySubjectAsync, but filters by GroupID, with the same merge-by-GroupSubject
  ''' rule when ClearList is False.
  ''' </summary>
  Public Async Function GetLookupByGroupIDAsync(GroupID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    If ClearList Then
      Me.VmList.Clear()
    End If

    Using Proxy As New GroupSubjectProxy(UseMaster, False)
      Dim ServerReply As ServerLKModelListReplyContext(Of LKGroupSubjectModel) = Await Proxy.GroupSubjectLookupByGroupIDAsync(GroupID)
      If ServerReply.Success Then

        For Each Model In ServerReply.ModelList

          If ClearList OrElse Not VmList.Any(Function(x) x.GroupSubject = Model.GroupSubject) Then
            Await (New GroupSubjectViewModel(Me, True, Nothing, New LKGroupSubjectViewModel With {.LKGroupSubjectModel = Model})).InitialiseDataloadAsync
          End If

        Next
      Else
        Return ServerReply.ToServerReplyContext
      End If

      Return New ServerReplyContext
    End Using

  End Function

#End Region '           Lookup

End Class
