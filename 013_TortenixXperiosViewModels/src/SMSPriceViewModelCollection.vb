' Holds a list of SMS price view models and moves them between the screen and the server through
' SMSPriceProxy. Items arrive in three ways: as lookup items or lists, as full models by ID or by
' page, or as models handed in through LoadDependantListAsync, which merges by key instead of
' clearing. UpdateListAsync saves pending changes in a fixed order: user-code hooks, the main
' batch update, a lookup refresh, a separate sync update and delete, more hooks, and finally
' accepting changes and dropping deleted rows. When a root view model is set, it counts update
' stages and progress across collections.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class SMSPriceViewModelCollection
  Inherits ListBaseViewModelCollection(Of SMSPriceViewModel)

#Region "Constructors"

  ''' <summary>
  ''' Sets the root, the parent and the dependency flag before InitialiseViewModel runs, so
  ''' initialisation sees them. IsDependancyViewModel defaults to True, which makes GetItemAsync
  ''' skip loading lookups.
  ''' </summary>
  Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
    MyBase.New()
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ComplexViewModel = False
    InitialiseViewModel()
  End Sub

#End Region

#Region "Localised Properties"
  ''' <summary>  
  ''' Archive
  ''' </summary>  
  Public ReadOnly Property Archive_ColLabel As String
    Get
      Dim colDsc As String = ""
      ' A label defined by the user wins. The language string, with the second argument as its
      ' default text, is used only when UserGetLabelDsc returns False. The label properties below
      ' follow the same pattern.
      If UserGetLabelDsc("Archive", colDsc) = False Then colDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
      Return colDsc
    End Get
  End Property
  ''' <summary>  
  ''' NoOfTexts
  ''' </summary>  
  Public ReadOnly Property NoOfTexts_ColLabel As String
    Get
      Dim colDsc As String = ""
      If UserGetLabelDsc("NoOfTexts", colDsc) = False Then colDsc = XperiosLanguage.GetLanguageString("NoOfTexts", "No Of Texts")
      Return colDsc
    End Get
  End Property
  ''' <summary>  
  ''' Price
  ''' </summary>  
  Public ReadOnly Property Price_ColLabel As String
    Get
      Dim colDsc As String = ""
      If UserGetLabelDsc("Price", colDsc) = False Then colDsc = XperiosLanguage.GetLanguageString("Price", "Price")
      Return colDsc
    End Get
  End Property
  ''' <summary>  
  ''' SMSPrice
  ''' </summary>  
  Public ReadOnly Property SMSPrice_ColLabel As String
    Get
      Dim colDsc As String = ""
      If UserGetLabelDsc("SMSPrice", colDsc) = False Then colDsc = XperiosLanguage.GetLanguageString("SMSPrice", "SMSPrice")
      Return colDsc
    End Get
  End Property
  ''' <summary>  
  ''' SMSPriceDsc
  ''' </summary>  
  Public ReadOnly Property SMSPriceDsc_ColLabel As String
    Get
      Dim colDsc As String = ""
      If UserGetLabelDsc("SMSPriceDsc", colDsc) = False Then colDsc = XperiosLanguage.GetLanguageString("SMSPriceDsc", "SMSPrice")
      Return colDsc
    End Get
  End Property

#End Region

#Region "Methods"

  Public Sub IncrementUpdateStages()
    If RootViewModel IsNot Nothing Then
      ' This adds at most one stage per call, however many items are pending. For example, three
      ' modified rows and one deleted row still add only 1 to UpdateStages, and a list with no
      ' pending rows adds nothing.
      If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count() <> 0 Then
        RootViewModel.UpdateStages += 1
      End If
    End If
  End Sub

#End Region

#Region "List Functions"

  Public Overrides Function GetFilteredList() As IEnumerable(Of SMSPriceViewModel)

    ' Archived prices are hidden and the rest are sorted by NoOfTexts in ascending order, so rows
    ' for 100, 500 and 1000 texts show in that order whatever their order in VmList.
    Return Me.VmList.Where(Function(x) x.Archive = False).OrderBy(Function(x) x.NoOfTexts)

  End Function

#Region "LookUp Functions"

  ''' <summary>
  ''' This function should return a SMSPriceVieWModel object from dBase using its Lookup Code
  ''' </summary>
  Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of SMSPriceViewModel))

    Dim retCtx As New ServerObjectReplyContext(Of SMSPriceViewModel)

    Using DModels As New DataProxy.SMSPriceProxy(UseMaster, False)
      Dim ServerReply As ServerLKModelReplyContext(Of LKSMSPriceModel) =
          Await DModels.SMSPriceLookupItemAsync(ID)
      ' On failure the server's error is copied into the reply and ReplyObject stays unset, so
      ' callers must check Success before using it.
      If (ServerReply.Success = False) Then
        retCtx.SetError(ServerReply.ErrorContext, "")
        Return retCtx
      End If

      ' Only the lookup part is filled here, because the full model argument is Nothing.
      Dim LKModelViewModel As SMSPriceViewModel = New SMSPriceViewModel(Me, True, Nothing, New LKSMSPriceViewModel() With {.LKSMSPriceModel = ServerReply.Model}, False)
      Await LKModelViewModel.InitialiseDataloadAsync()
      retCtx.ReplyObject = LKModelViewModel
      ' The loaded item also becomes the collection's current list item before the proxy is
      ' disposed.
      Await SetCurrentListItemAsync(LKModelViewModel)
    End Using

    Return retCtx

  End Function
  ''' <summary>
  ''' This function should load a list of SMSPriceVieWModel lookup objects from dBase into the self VmList
  ''' </summary>
  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    ' Clearing happens before the server call, so a failed lookup leaves the list empty rather
    ' than as it was.
    If (ClearList = True) Then Me.VmList.Clear()
    Using DModels As New DataProxy.SMSPriceProxy(UseMaster, False)
      Dim ServerReply As ServerLKModelListReplyContext(Of LKSMSPriceModel) =
          Await DModels.SMSPriceLookupAsync(Predicate)
      If (ServerReply.Success = False) Then Return ServerReply.ToServerReplyContext

      For Each LKModel As LKSMSPriceModel In ServerReply.ModelList
        Dim LMViewModel As SMSPriceViewModel = New SMSPriceViewModel(Me, True, Nothing, New LKSMSPriceViewModel() With {.LKSMSPriceModel = LKModel}, False)
        Await LMViewModel.InitialiseDataloadAsync()
      Next
    End Using

    ' No explicit add follows the constructor calls. The list is refreshed once, after all the
    ' items are initialised.
    RefreshCollectionList()

    ' Success is reported with a fresh reply context, not with the server's reply.
    Return New ServerReplyContext

  End Function
#End Region

#Region "Data Load Functions"


  ''' <summary>
  ''' This function should download a SMSPriceVieWModel from dBase using its ID and add it to the self VmList
  ''' </summary>
  Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

    Dim DModels As New DataProxy.SMSPriceProxy(UseMaster, False)
    Dim ServerReply As ServerModelReplyContext(Of SMSPriceModel) = Await DModels.GetSMSPriceModelAsync(ID)

    ' A failed call or an empty model leaves VmList as it was, and the server reply is returned
    ' either way.
    If ServerReply.Success = True AndAlso ServerReply.Model IsNot Nothing Then
      VmList.Clear()

      Dim MViewModel As New SMSPriceViewModel(Me, True, ServerReply.Model, Nothing, False)
      Await MViewModel.InitialiseDataloadAsync
      ' Only a collection that is not a dependency loads its lookups and records the result in
      ' LookupsLoaded.
      If IsDependancyViewModel = False Then
        LookupsLoaded = Await LoadLookupsAsync()
      End If
      RaisePropertyChanged(NameOf(Me.VmList))
      RaisePropertyChanged(NameOf(Me.VmFilteredList))
    End If
    Return ServerReply

  End Function


  ''' <summary>
  ''' This function should download a list of SMSPriceVieWModel from dBase and add them to the self VmList
  ''' </summary>
  Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)

    Using DModels As New DataProxy.SMSPriceProxy(UseMaster, False)

      Dim ServerReply As ServerModelListReplyContext(Of SMSPriceModel) = Await DModels.GetSMSPriceModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
      ' Offset = 0 decides whether the list is cleared. A first page (Offset 0, Take 50) replaces
      ' the list, while the next page (Offset 50) is appended to it.
      Await LoadListAsync(ServerReply, Offset = 0)

      Return ServerReply.ToServerReplyContext

    End Using

  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of SMSPriceModel), Optional ClearList As Boolean = True) As Task

    ' On failure nothing changes, and the list is not even cleared.
    If ServerReply.Success = True Then
      If ClearList = True Then VmList.Clear()
      For Each MModel As SMSPriceModel In ServerReply.ModelList
        Dim SPViewModel As New SMSPriceViewModel(Me, True, MModel, Nothing, False)
        Await SPViewModel.InitialiseDataloadAsync
      Next
      RaisePropertyChanged(NameOf(Me.VmList))
      RaisePropertyChanged(NameOf(Me.VmFilteredList))
    End If

  End Function

  ''' <summary>
  ''' This function should load a list of supplied VmXTable Models
  ''' </summary>
  Public Async Function LoadDependantListAsync(ItemList As List(Of SMSPriceModel)) As Task

    ' Merges by SMSPrice key instead of clearing. An existing view model keeps its place and
    ' receives the new model, while a new key gets a new view model. When VmList holds duplicate
    ' keys, only the first match is updated. Linked tables are loaded for every item, and no
    ' change notification is raised here.
    For Each MModel As SMSPriceModel In ItemList
      Dim CheckViewModel As SMSPriceViewModel =
          VmList.Where(Function(x) x.SMSPrice = MModel.SMSPrice).FirstOrDefault()
      If CheckViewModel Is Nothing Then
        CheckViewModel = New SMSPriceViewModel(Me, True, MModel, Nothing, False)
      Else
        CheckViewModel.ItemModel = MModel
      End If
      Await CheckViewModel.InitialiseDataloadAsync()

      Await CheckViewModel.GetLinkedTablesAsync()
    Next

  End Function

  Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.Update) As Task(Of ServerReplyContext)

    Dim IServerReply As New ServerReplyContext
    Dim DModels As New DataProxy.SMSPriceProxy(UseMaster, False)
    Dim ModelUpdateList As New List(Of SMSPriceModel)
    Dim ModelDeleteList As New List(Of Guid)

    ' In stage one the process-level hook runs on every item, changed or not. The first failure
    ' stops the whole update before anything is sent.
    For Each MViewModel As SMSPriceViewModel In VmList
      IServerReply = Await MViewModel.BeforeUpdateProcessUserCodeAsync
      If (IServerReply.Success = False) Then Return IServerReply
    Next

    ' In stage two the per-item hook runs only on items that need an update for the chosen
    ' ObjectStateAction.
    For Each mViewModel As SMSPriceViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
      IServerReply = Await mViewModel.BeforeUpdateUserCodeAsync
      If (IServerReply.Success = False) Then Return IServerReply
    Next

    'Process Main SQL Update List
    Dim mList As List(Of SMSPriceModel) = VmList.Where(Function(SMSPriceViewModel) SMSPriceViewModel.ItemModelBase IsNot Nothing AndAlso SMSPriceViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(SMSPriceViewModel) SMSPriceViewModel.ItemModel).ToList
    If (mList.Count > 0) Then
      IServerReply = Await DModels.UpdateSMSPriceModelListAsync(mList)
      If (IServerReply.Success = False) Then Return IServerReply

      If IServerReply.Success = True Then
        'Refresh the lookup models of the added or modified items.
        For Each XSMSPriceViewModel As SMSPriceViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
          ' Each saved row's lookup model is fetched again by its SMSPrice key. It is swapped in
          ' only if the item already has a lookup view model and the server returned one. A failed
          ' lookup is ignored.
          Dim LKServerReply As ServerLKModelReplyContext(Of LKSMSPriceModel) = Await DModels.SMSPriceLookupItemAsync(XSMSPriceViewModel.SMSPrice)
          If LKServerReply.Success AndAlso XSMSPriceViewModel.LKSMSPriceViewModel IsNot Nothing AndAlso LKServerReply.Model IsNot Nothing Then
            XSMSPriceViewModel.LKSMSPriceViewModel.LKSMSPriceModel = LKServerReply.Model
          End If
        Next
      Else
        Return IServerReply
      End If

      'Process Temp Update Table.
      For Each vmModel As SMSPriceViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

        ' Sync entries are built only for items whose lookup view model has ModifyProperties set.
        ' Added or modified rows are copied field by field into a new model, and deleted rows
        ' contribute only their key.
        If vmModel.LKSMSPriceViewModel IsNot Nothing Then
          If vmModel.LKSMSPriceViewModel.ModifyProperties = True Then
            If vmModel.ItemModel.IsAddedOrModified Then
              Dim tmpMemo As New SMSPriceModel
              tmpMemo.SMSPrice = vmModel.SMSPrice
              tmpMemo.SMSPriceDsc = vmModel.SMSPriceDsc
              tmpMemo.NoOfTexts = vmModel.NoOfTexts
              tmpMemo.Price = vmModel.Price
              tmpMemo.Archive = vmModel.Archive

              ModelUpdateList.Add(tmpMemo)
            ElseIf (vmModel.ItemModelBase.IsDeleted) Then
              ModelDeleteList.Add(vmModel.SMSPrice)
            End If
          End If
        End If
      Next

      If ModelUpdateList.Count > 0 Then
        ' Sync updates run before sync deletes. A failure in either ends the update with that
        ' reply, after the main update has already been saved.
        IServerReply = Await DModels.UpdateSMSPriceListToSyncAsync(True, ModelUpdateList)
        If (IServerReply.Success = False) Then Return IServerReply
      End If

      If ModelDeleteList.Count > 0 Then
        IServerReply = Await DModels.DeleteSMSPriceListToSyncAsync(True, ModelDeleteList)
        If (IServerReply.Success = False) Then Return IServerReply
      End If

      ' These hooks are chosen by WasAddedOrModifiedOrDeleted rather than by IsUpdateRequired.
      For Each bmViewModel As SMSPriceViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
        IServerReply = Await bmViewModel.AfterUpdateUserCodeAsync
        If (IServerReply.Success = False) Then Return IServerReply
      Next

      If RootViewModel IsNot Nothing Then
        ' Progress moves by one for each saved batch, not for each row.
        RootViewModel.UpdateProgress += 1
      End If
    End If

    For Each MViewModel As SMSPriceViewModel In VmList
      IServerReply = Await MViewModel.AfterUpdateProcessUserCodeAsync
      If (IServerReply.Success = False) Then
        ' The failing item's Modified flag is cleared before its reply is returned, and the items
        ' after it are not visited.
        MViewModel.Modified = False
        Return IServerReply
      End If
    Next

    'Finalise
    For Each mViewModel As SMSPriceViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      mViewModel.ItemModel.AcceptAllChanges()
      ' A row that is still marked Deleted after AcceptAllChanges is dropped from the list.
      If mViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
        VmList.Remove(mViewModel)
      End If
    Next

    ' When VmList is empty this is the reply created at the start. Otherwise it is the last
    ' after-process hook's reply.
    Return IServerReply

  End Function

#End Region

#End Region

#Region "Lookup List Functions - Client Specific"
  ''' <summary>
  ''' No lookups are loaded for this list. The method only reports True, which GetItemAsync stores
  ''' in LookupsLoaded.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    'Add All Lookup items in this list on this display into the VM List here.

    'Finally set the lookups loaded true
    Return Await Task.FromResult(True)

  End Function
#End Region

End Class
