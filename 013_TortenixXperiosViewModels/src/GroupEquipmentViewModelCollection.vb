Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class GroupEquipmentViewModelCollection
  Inherits ListBaseViewModelCollection(Of GroupEquipmentViewModel)
#Region "Constructors"
  ''' <summary>
  ''' IsDependancyViewModel defaults to True, so lookup lists come from ParentViewModel unless False
  ''' is passed.
  ''' </summary>
  Sub New(ByVal RootViewModel As IUpdateableViewModel,
          ByVal ParentViewModel As IUpdateableViewModel,
          Optional ByVal IsDependancyViewModel As Boolean = True)
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    MyBase.ComplexViewModel = False
    InitialiseViewModel()
  End Sub
#End Region
#Region "Columns"
  Public ReadOnly Property Cost_ColLabel As String
    Get
      'Property specific
      Dim Caption As String = ""
      ' A user-defined label takes precedence. Otherwise the language string is used, with the
      ' literal as its default text.
      If UserGetLabelDsc("Cost", Caption) = False Then
        Caption = XperiosLanguage.GetLanguageString("Cost", "Cost")
      End If
      Return Caption
    End Get
  End Property
  Public ReadOnly Property GroupEquipment_ColLabel As String
    Get
      'Property specific
      Dim Caption As String = ""
      If UserGetLabelDsc("GroupEquipment", Caption) = False Then
        Caption = XperiosLanguage.GetLanguageString("GroupEquipment", "Group Equipment")
      End If
      Return Caption
    End Get
  End Property
  Public ReadOnly Property GroupEquipmentDsc_ColLabel As String
    Get
      'Property specific
      Dim Caption As String = ""
      If UserGetLabelDsc("GroupEquipmentDsc", Caption) = False Then
        Caption = XperiosLanguage.GetLanguageString("GroupEquipmentDsc", "Group Equipment")
      End If
      Return Caption
    End Get
  End Property
  Public ReadOnly Property GroupID_ColLabel As String
    Get
      'Property specific
      Dim Caption As String = ""
      If UserGetLabelDsc("GroupID", Caption) = False Then
        Caption = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
      End If
      Return Caption
    End Get
  End Property
  Public ReadOnly Property Mandatory_ColLabel As String
    Get
      'Property specific
      Dim Caption As String = ""
      If UserGetLabelDsc("Mandatory", Caption) = False Then
        Caption = XperiosLanguage.GetLanguageString("Mandatory", "Mandatory")
      End If
      Return Caption
    End Get
  End Property
  Public ReadOnly Property SizeExample_ColLabel As String
    Get
      'Property specific
      Dim Caption As String = ""
      If UserGetLabelDsc("SizeExample", Caption) = False Then
        Caption = XperiosLanguage.GetLanguageString("SizeExample", "Size Example")
      End If
      Return Caption
    End Get
  End Property
  Public ReadOnly Property SizeRequired_ColLabel As String
    Get
      'Property specific
      Dim Caption As String = ""
      If UserGetLabelDsc("SizeRequired", Caption) = False Then
        Caption = XperiosLanguage.GetLanguageString("SizeRequired", "Size Required")
      End If
      Return Caption
    End Get
  End Property
#End Region
#Region "Misc Functions"
  ''' <summary>
  ''' This adds at most one stage, however many items changed. It is matched by the single
  ''' UpdateProgress increment in UpdateListAsync, which happens only when at least one model is
  ''' sent.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    'This will get called by parent immediately before the update process.

    If RootViewModel IsNot Nothing Then

      'Check if any modified items
      If (From x In VmList
          Where x.ItemModelBase IsNot Nothing AndAlso
                x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then

        'increment root view models update stages
        RootViewModel.UpdateStages += 1

      End If

    End If

  End Sub
#End Region
#Region "Lookup Properties methods"
  Private m_GroupLK As List(Of LKGroupViewModel)
  Public Property GroupLK As List(Of LKGroupViewModel)
    Get
      ' In dependency mode the parent's "GroupLK" value is read by name, and anything stored
      ' through the setter is ignored.
      If IsDependancyViewModel = True Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKGroupViewModel))("GroupLK")
      Else
        Return m_GroupLK
      End If
    End Get
    Set(value As List(Of LKGroupViewModel))
      m_GroupLK = value
    End Set
  End Property
  Public ReadOnly Property AvailableGroupLK As List(Of LKGroupViewModel)
    Get
      ' In dependency mode the parent supplies the filtered list; otherwise the local list is
      ' filtered under the "Group" key.
      If IsDependancyViewModel = True Then
        Return Me.ParentViewModel.GetValue(Of List(Of LKGroupViewModel))("AvailableGroupLK")
      Else
        Return FilterLookup(Of LKGroupViewModel)("Group", GroupLK)
      End If
    End Get
  End Property
#End Region
#Region "Data Singular"
  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of GroupEquipmentViewModel))

    'Deleare local variables
    Dim ObjectCE As New ServerObjectReplyContext(Of GroupEquipmentViewModel)
    Dim ServerReply As ServerLKModelReplyContext(Of LKGroupEquipmentModel)
    Dim VM As GroupEquipmentViewModel

    'Create Proxy and load list
    Using Proxy As New DataProxy.GroupEquipmentProxy(UseMaster)

      'Send requisition for group
      ServerReply = Await Proxy.GroupEquipmentLookupItemAsync(ID)

      'Check if the list loaded succesfully
      If Not ServerReply.Success Then
        ' On failure ReplyObject stays unset and the current list item is not changed.
        ObjectCE.SetError(ServerReply.ErrorContext, "")
        Return ObjectCE
      End If

      'Create View Model
      VM = New GroupEquipmentViewModel(Me, True, Nothing, New LKGroupEquipmentViewModel With {.LKGroupEquipmentModel = ServerReply.Model}, False)

      'Initialise
      Await VM.InitialiseDataloadAsync

      'Return reply
      ObjectCE.ReplyObject = VM

      'set as current list item
      Await SetCurrentListItemAsync(VM)

    End Using

    'Return reply
    Return ObjectCE

  End Function
#End Region
#Region "Data Lookup"
  ''' <summary>
  ''' The list is cleared before the request, so a failed reply leaves it empty rather than as it
  ''' was.
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "",
                                           Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

    'Deleare local variables
    Dim ServerReply As ServerLKModelListReplyContext(Of LKGroupEquipmentModel)
    Dim VM As GroupEquipmentViewModel

    'Clear View Model if requested
    If ClearList = True Then VmList.Clear()

    'Create Proxy and load list
    Using Proxy As New DataProxy.GroupEquipmentProxy(UseMaster)

      'Send requisition for group
      ServerReply = Await Proxy.GroupEquipmentLookupAsync(Predicate)

      'Check if the list loaded succesfully
      If Not ServerReply.Success Then Return ServerReply.ToServerReplyContext

      For Each LKModel In ServerReply.ModelList

        'Create View Model
        VM = New GroupEquipmentViewModel(Me, True, Nothing, New LKGroupEquipmentViewModel With {.LKGroupEquipmentModel = LKModel}, False)

        'Initialise
        Await VM.InitialiseDataloadAsync

      Next

    End Using

    'Refresh collection lists
    RefreshCollectionList()

    'Return reply
    Return New ServerReplyContext

  End Function
#End Region
#Region "Data Lookup GroupID"
  Public Async Function GetLookupByGroupIDAsync(ByVal GroupID As Guid,
                                                Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

    'Deleare local variables
    Dim ServerReply As ServerLKModelListReplyContext(Of LKGroupEquipmentModel)
    Dim VM As GroupEquipmentViewModel

    'Clear View Model if requested
    If ClearList = True Then VmList.Clear()

    'Create Proxy and load list
    Using Proxy As New DataProxy.GroupEquipmentProxy(UseMaster)

      'Send requisition for group
      ServerReply = Await Proxy.GroupEquipmentLookupByGroupIDAsync(GroupID)

      'Check if the list loaded succesfully
      If Not ServerReply.Success Then Return ServerReply.ToServerReplyContext

      For Each LKModel In ServerReply.ModelList

        ' When appending, items whose GroupEquipment is already listed are skipped. With ClearList
        ' True there is no such check.
        If ClearList = False Then

          'Check if vm already exists
          If VmList.Any(Function(x) x.GroupEquipment = LKModel.GroupEquipment) Then Continue For

        End If

        'Create View Model
        VM = New GroupEquipmentViewModel(Me, True, Nothing, New LKGroupEquipmentViewModel With {.LKGroupEquipmentModel = LKModel}, False)

        'Initialise
        Await VM.InitialiseDataloadAsync

      Next

    End Using

    'Return reply
    Return New ServerReplyContext

  End Function
#End Region
#Region "Data Main List By Contract Parameters"
  Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

    'Delcare local variables
    Dim ServerReply As ServerModelReplyContext(Of GroupEquipmentModel)

    'Create Proxy and load list
    Dim Proxy As New DataProxy.GroupEquipmentProxy(UseMaster)

    'Send requisition for group
    ServerReply = Await Proxy.GetGroupEquipmentModelAsync(ID)

    'Check if the list loaded succesfully
    If ServerReply.Success = True Then

      ' The list is cleared only when a model came back, so a failed or empty reply leaves it
      ' untouched.
      If ServerReply.Model IsNot Nothing Then

        'Clear View Model if requested
        VmList.Clear()

        'Create View Model
        Dim VM As New GroupEquipmentViewModel(Me, True, ServerReply.Model, Nothing, False)

        'Initialise
        Await VM.InitialiseDataloadAsync

        ' Lookups are loaded only when standalone, since a dependency reads them from its parent.
        If IsDependancyViewModel = False Then

          'Load Lookup table values
          LookupsLoaded = Await LoadLookupsAsync()

        End If

        'RaiseProperty Changed
        RaisePropertyChanged("VmList")
        RaisePropertyChanged("VmFilteredList")

      End If

    End If

    'Return result
    Return ServerReply

  End Function
  ''' <summary>
  ''' Only the first page replaces the list. For example, Offset 0 with Take 50 clears it, and
  ''' Offset 50 appends the next page.
  ''' </summary>
  Public Async Function GetListAsync(ByVal Offset As Integer,
                                     ByVal Take As Integer) As Task(Of ServerReplyContext)

    'Deleare local variables
    Dim ServerReply As ServerModelListReplyContext(Of GroupEquipmentModel)

    'Create Proxy and load list
    Using Proxy As New DataProxy.GroupEquipmentProxy(UseMaster)

      'Send requisition for group
      ServerReply = Await Proxy.GetGroupEquipmentModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

      'Create View Model
      Await LoadListAsync(ServerReply, Offset = 0)

      'Return result
      Return ServerReply.ToServerReplyContext

    End Using

  End Function
#End Region
#Region "Data Depandants"
  ''' <summary>
  ''' ClearList defaults to False here, so results are appended. Lookups are loaded even when the
  ''' reply failed.
  ''' </summary>
  Public Async Function GetItemsByGroupIDAsync(GroupID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of GroupEquipmentModel))

    'Create Proxy and load list
    Dim Proxy As New DataProxy.GroupEquipmentProxy(UseMaster)

    'Send requisition to proxy
    Dim ServerReply As ServerModelListReplyContext(Of GroupEquipmentModel) = Await Proxy.GetGroupEquipmentModelListByGroupIDAsync(GroupID)

    'Create View Model
    Await LoadListAsync(ServerReply, ClearList)

    If IsDependancyViewModel = False Then

      'Load Lookup table values
      LookupsLoaded = Await LoadLookupsAsync()

    End If

    'Return result
    Return ServerReply

  End Function
#End Region
#Region "Load List"
  ''' <summary>
  ''' A failed reply exits before clearing, so existing items stay and no change notification is
  ''' raised.
  ''' </summary>
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of GroupEquipmentModel), Optional ClearList As Boolean = True) As Task

    'Check if the list loaded succesfully
    If ServerReply.Success = False Then Exit Function

    'Clear View Model if requested
    If ClearList = True Then VmList.Clear()

    For Each Model In ServerReply.ModelList

      'Create View Model
      Dim VM As New GroupEquipmentViewModel(Me, True, Model, Nothing, False)

      'Initialise
      Await VM.InitialiseDataloadAsync

    Next

    'RaiseProperty Changed
    RaisePropertyChanged("VmList")
    RaisePropertyChanged("VmFilteredList")

  End Function
#End Region
#Region "Load Dependants"
  ''' <summary>
  ''' Items are matched on GroupEquipment. A matched view model takes the new model; otherwise a new
  ''' one is built. Listed items absent from ItemList are kept.
  ''' </summary>
  Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of GroupEquipmentModel)) As Task

    Dim VM As GroupEquipmentViewModel

    For Each Model In ItemList

      'Check if model vm is in list
      VM = (From x In VmList Where x.GroupEquipment = Model.GroupEquipment).FirstOrDefault

      If VM IsNot Nothing Then

        'Set model
        VM.ItemModel = Model

      Else

        'Create View Model
        VM = New GroupEquipmentViewModel(Me, True, Model, Nothing, False)

      End If

      'Initialise
      Await VM.InitialiseDataloadAsync

      'Get Linked Tables
      Await VM.GetLinkedTablesAsync

    Next

  End Function
#End Region
#Region "Data Persist"
  ''' <summary>
  ''' The order is BeforeUpdateProcess on all items, BeforeUpdate on changed items, server update,
  ''' lookup refresh, sync update then sync delete, AfterUpdate, progress, AfterUpdateProcess on
  ''' all, then accepting changes. Any failure returns at once, so no changes are accepted.
  ''' </summary>
  Public Overloads Async Function UpdateListAsync(Optional ByVal ObjectStateAction As Core.DataEnums.ObjectStateActionEnum = Core.DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

    'Delcare local variables
    Dim ServerReply As New ServerReplyContext

    'Create Proxy and load list
    Dim Proxy As New DataProxy.GroupEquipmentProxy(UseMaster)

    'Lookups equipment models
    Dim ModelListToSync As New List(Of GroupEquipmentModel)
    Dim ModelListToDelete As New List(Of Guid)

    For Each VM In VmList
      ' This runs for every item, changed or not, and the first failure stops the save.
      ServerReply = Await VM.BeforeUpdateProcessUserCodeAsync
      If ServerReply.Success = False Then Return ServerReply
    Next

    For Each VM In (From x In VmList
                    Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
      ServerReply = Await VM.BeforeUpdateUserCodeAsync
      If ServerReply.Success = False Then Return ServerReply
    Next

    'Save changes
    Dim ModelList = (From GroupEquipmentViewModel In VmList
                     Where GroupEquipmentViewModel.ItemModelBase IsNot Nothing AndAlso GroupEquipmentViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                     Select GroupEquipmentViewModel.ItemModel).ToList

    ' With nothing to send, the server calls, AfterUpdate code and the progress increment are
    ' skipped, but AfterUpdateProcess still runs on every item.
    If ModelList.Count > 0 Then

      'Send requisition to proxy
      ServerReply = Await Proxy.UpdateGroupEquipmentModelListAsync(ModelList)

      If ServerReply.Success = False Then Return ServerReply

      If ServerReply.Success Then

        'Save changes
        For Each VM In (From x In VmList
                        Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)

          'Refresh group equipment lookup item
          Dim ServerLKReply = Await Proxy.GroupEquipmentLookupItemAsync(VM.GroupEquipment)

          ' A failed or empty refresh is ignored and leaves the old lookup model in place.
          If ServerLKReply.Success AndAlso VM.LKGroupEquipmentViewModel IsNot Nothing AndAlso ServerLKReply.Model IsNot Nothing Then
            'Set group equipment LK
            VM.LKGroupEquipmentViewModel.LKGroupEquipmentModel = ServerLKReply.Model
          End If

        Next

      End If

      'Save Lookups equipment models
      For Each M In (From x In VmList
                     Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

        ' Only items whose lookup view model has ModifyProperties set go into the sync lists.
        If M.LKGroupEquipmentViewModel IsNot Nothing AndAlso M.LKGroupEquipmentViewModel.ModifyProperties Then

          If M.ItemModel.IsAddedOrModified Then

            ' The sync copy is a new model built from the view model's current values, not the
            ' item model itself.
            Dim V As New GroupEquipmentModel With {
              .GroupEquipment = M.GroupEquipment,
              .GroupEquipmentDsc = M.GroupEquipmentDsc,
              .GroupID = M.GroupID,
              .SizeRequired = M.SizeRequired,
              .SizeExample = M.SizeExample,
              .Mandatory = M.Mandatory,
              .Cost = M.Cost}
            ModelListToSync.Add(V)

          ElseIf M.ItemModelBase.IsDeleted Then
            ModelListToDelete.Add(M.GroupEquipment)

          End If

        End If

      Next

      If ModelListToSync.Count > 0 Then

        'Send requisition to proxy
        ServerReply = Await Proxy.UpdateGroupEquipmentListToSyncAsync(True, ModelListToSync)

        If ServerReply.Success = False Then Return ServerReply

      End If

      If ModelListToDelete.Count > 0 Then

        'Send requisition to proxy
        ServerReply = Await Proxy.DeleteGroupEquipmentListToSyncAsync(True, ModelListToDelete)

        If ServerReply.Success = False Then Return ServerReply

      End If

      ' Deleted items are included, unlike in the lookup refresh above.
      For Each VM In (From x In VmList
                      Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
        ServerReply = Await VM.AfterUpdateUserCodeAsync
        If ServerReply.Success = False Then Return ServerReply
      Next

      If RootViewModel IsNot Nothing Then

        'increment root view models update progress
        RootViewModel.UpdateProgress += 1

      End If

    End If

    For Each VM In VmList
      ServerReply = Await VM.AfterUpdateProcessUserCodeAsync
      ' On failure this item is marked not modified before returning, and no item reaches
      ' AcceptAllChanges.
      If ServerReply.Success = False Then VM.Modified = False : Return ServerReply
    Next

    'Accept changes on updated view models
    For Each VM In (From x In VmList
                    Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList

      'Set model back to original state
      VM.ItemModel.AcceptAllChanges()

      'Remove deleted items from list
      If VM.ItemModel.ObjectState = Core.DataEnums.ObjectStateEnum.Deleted Then VmList.Remove(VM)

    Next

    'Return reply
    Return ServerReply

  End Function
#End Region
#Region "Load Lookups"

  ''' <summary>
  ''' A failed lookup request still sets an empty list and marks lookups loaded, so later calls do
  ''' not retry. In dependency mode nothing is loaded here but the flag is still set.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    'Check if already laods
    If LookupsLoaded Then Return True

    If IsDependancyViewModel = False Then

      'Create Proxy and load list
      Dim Proxy As New DataProxy.GroupProxy(UseMaster)

      'Load GroupID Lookup List
      Dim ServerReply As ServerLKModelListReplyContext(Of LKGroupModel) = Await Proxy.GroupLookupAsync()

      Dim LKVMlist As New List(Of LKGroupViewModel)
      If ServerReply.Success = True Then

        'Loop Lookup models
        For Each LKModel In ServerReply.ModelList

          'Add to local collection
          LKVMlist.Add(New LKGroupViewModel With {.LKGroupModel = LKModel})

        Next

        'Set prperty as lookup list
        Me.GroupLK = LKVMlist

      Else
        'Set prperty as lookup list
        Me.GroupLK = New List(Of LKGroupViewModel)

      End If

      'RaisePropertyChanged for lookups
      RaisePropertyChanged("AvailableGroupLK")
      RaisePropertyChanged("GroupID_DisplayName")

    End If

    'Set lookups as loaded
    Me.LookupsLoaded = True

    'Set load complete
    Return True

  End Function

#End Region

End Class
