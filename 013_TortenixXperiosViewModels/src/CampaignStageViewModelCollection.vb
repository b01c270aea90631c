' Wraps a list of campaign stage view models and moves them to and from the server through
' CampaignStageProxy. The load methods build each item by constructing a CampaignStageViewModel
' with this collection as its parent, from either a full CampaignStageModel or a lookup
' LKCampaignStageModel, and awaiting its InitialiseDataloadAsync. UpdateListAsync saves changed
' items in one batch, mirrors the changes through the proxy's sync calls, runs each item's
' user-code hooks in a fixed order, and then accepts the changes. The root view model's
' UpdateStages and UpdateProgress counters are bumped so a caller can track the stages of a save.
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class CampaignStageViewModelCollection
  Inherits ListBaseViewModelCollection(Of CampaignStageViewModel)


  ''' <summary>
  ''' The dependency flag decides whether the get methods load lookups themselves (False) or leave
  ''' that to a parent (True, the default). Root, parent and flag are set before InitialiseViewModel
  ''' so that it can see them.
  ''' </summary>
  Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)

      MyBase.New()

    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel


    ComplexViewModel = False

    Me.InitialiseViewModel()


  End Sub


  ''' <summary>
  ''' Each *_ColLabel property first asks UserGetLabelDsc for a user-defined label and only falls
  ''' back to the language string, with the English default, when that call returns False.
  ''' </summary>
  Public ReadOnly Property Archive_ColLabel() As String
    Get
      Dim ColLabel As String = ""
      If Not Me.UserGetLabelDsc("Archive", ColLabel) Then
        ColLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
      End If

      Return ColLabel
    End Get
  End Property

  Public ReadOnly Property Campaign_ColLabel() As String
    Get
      Dim ColLabel As String = ""
      If Not Me.UserGetLabelDsc("Campaign", ColLabel) Then
        ColLabel = XperiosLanguage.GetLanguageString("Campaign", "Campaign")
      End If

      Return ColLabel
    End Get
  End Property

  Public ReadOnly Property CampaignStage_ColLabel() As String
    Get
      Dim ColLabel As String = ""
      If Not Me.UserGetLabelDsc("CampaignStage", ColLabel) Then
        ColLabel = XperiosLanguage.GetLanguageString("CampaignStage", "Campaign Stage")
      End If

      Return ColLabel
    End Get
  End Property

  Public ReadOnly Property CampaignStageDate_ColLabel() As String
    Get
      Dim ColLabel As String = ""
      If Not Me.UserGetLabelDsc("CampaignStageDate", ColLabel) Then
        ColLabel = XperiosLanguage.GetLanguageString("CampaignStageDate", "Campaign Stage Date")
      End If

      Return ColLabel
    End Get
  End Property

  ''' <summary>
  ''' Falls back to the same default text, "Campaign Stage", as CampaignStage_ColLabel, so both
  ''' columns show the same heading unless a user label or language string sets them apart.
  ''' </summary>
  Public ReadOnly Property CampaignStageDsc_ColLabel() As String
    Get
      Dim ColLabel As String = ""
      If Not Me.UserGetLabelDsc("CampaignStageDsc", ColLabel) Then
        ColLabel = XperiosLanguage.GetLanguageString("CampaignStageDsc", "Campaign Stage")
      End If

      Return ColLabel
    End Get
  End Property


#Region "Methods"

  ''' <summary>
  ''' Adds at most one to the root's UpdateStages however many children have changed, and does
  ''' nothing when there is no root or no child holds an added, modified or deleted model.
  ''' </summary>
  Public Sub IncrementUpdateStages()

    'See if any child models have changed
    If Me.RootViewModel IsNot Nothing Then

      If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then

        With Me.RootViewModel
          .UpdateStages += 1
        End With

      End If

    End If

  End Sub

#End Region

#Region "Server Calls"

  ''' <summary>
  ''' Builds a view model from the lookup model alone, passing Nothing for the full item model, then
  ''' makes it the current list item. On a failed lookup the proxy's error context is copied with an
  ''' empty message and no view model is created.
  ''' </summary>
  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of CampaignStageViewModel))

    Dim ReplyContext As New ServerObjectReplyContext(Of CampaignStageViewModel)

    Using DataProxy As CampaignStageProxy = New CampaignStageProxy(Me.UseMaster, False)

      '<AddTableSecurityCheck>
      '</AddTableSecurityCheck>

      '<AddTableSpecificLookupItem>
      Dim LKModelReply As ServerLKModelReplyContext(Of LKCampaignStageModel) = Await DataProxy.CampaignStageLookupItemAsync(ID)
      '</AddTableSpecificLookupItem>
      If LKModelReply.Success = False Then
        ReplyContext.SetError(LKModelReply.ErrorContext, "")
        Return ReplyContext
      End If

      Dim CampaignStageViewModel = New CampaignStageViewModel(Me, True, Nothing, New LKCampaignStageViewModel With {.LKCampaignStageModel = LKModelReply.Model}, False)
      Await CampaignStageViewModel.InitialiseDataloadAsync

      ReplyContext.ReplyObject = CampaignStageViewModel

      ' Runs after InitialiseDataloadAsync so that the item handed to SetCurrentListItemAsync is
      ' already loaded.
      Await Me.SetCurrentListItemAsync(CampaignStageViewModel)

    End Using

    '<OnAfterGetModel>
    '<OnAfterGetModelProcessUserCode>
    '</OnAfterGetModelProcessUserCode>
    '</OnAfterGetModel>

    Return ReplyContext

  End Function

  '<GetLookupList>
  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    ' Clearing happens before the server call, so a failed lookup leaves the list empty rather
    ' than holding the old items.
    If ClearList Then
      Me.VmList.Clear()
    End If

    Using DataProxy As CampaignStageProxy = New CampaignStageProxy(Me.UseMaster, False)

      '<AddTableSecurityCheck>
      '</AddTableSecurityCheck>

      Dim LKModelListReply As ServerLKModelListReplyContext(Of LKCampaignStageModel) = Await DataProxy.CampaignStageLookupAsync(Predicate)
      If LKModelListReply.Success = False Then
        Return LKModelListReply.ToServerReplyContext()
      End If


      ' The loop never adds to VmList itself; each item is given this collection as parent and its
      ' InitialiseDataloadAsync is awaited.
      For Each LKModel As LKCampaignStageModel In LKModelListReply.ModelList

        Await (New CampaignStageViewModel(Me, True, Nothing, New LKCampaignStageViewModel With {.LKCampaignStageModel = LKModel}, False)).InitialiseDataloadAsync()

      Next

    End Using

    ' Reached only when the lookup succeeded, so a failure returns before the collection is
    ' refreshed.
    Me.RefreshCollectionList(SetCurrentRecordEnum.Refresh)

    Return New ServerReplyContext()

  End Function
  '</GetLookupList>

  '<GetLookupListByCampaign>
  Public Async Function GetLookupByCampaignAsync(Campaign As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

    ' Defaults to clearing; with ClearList False the results are appended to what is already
    ' loaded.
    If ClearList Then
      Me.VmList.Clear()
    End If

    Using DataProxy As CampaignStageProxy = New CampaignStageProxy(Me.UseMaster, False)

      '<AddTableSecurityCheck>
      '</AddTableSecurityCheck>

      Dim LKModelListReply As ServerLKModelListReplyContext(Of LKCampaignStageModel) = Await DataProxy.CampaignStageLookupByCampaignAsync(Campaign)
      If LKModelListReply.Success = False Then
        Return LKModelListReply.ToServerReplyContext()
      End If


      For Each LKModel As LKCampaignStageModel In LKModelListReply.ModelList

        ' In append mode a stage whose CampaignStage key is already in the list is skipped, so
        ' calling twice for the same campaign does not duplicate rows. When the list was just
        ' cleared the check is not needed.
        If Not ClearList AndAlso Me.VmList.Any(Function(x) x.CampaignStage = LKModel.CampaignStage) Then
          Continue For
        End If


        Await (New CampaignStageViewModel(Me, True, Nothing, New LKCampaignStageViewModel With {.LKCampaignStageModel = LKModel}, False)).InitialiseDataloadAsync()

      Next

    End Using

    ' Unlike GetLookupListAsync, no RefreshCollectionList call follows, so the caller must refresh
    ' if it needs to.
    Return New ServerReplyContext()

  End Function
  '</GetLookupListByCampaign>

  '<AddDBOperations>
  '<GetItem>
  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

    '<AddTableSecurityCheck>
    '</AddTableSecurityCheck>

    Dim ReplyModel As ServerModelReplyContext(Of CampaignStageModel) = Await (New CampaignStageProxy(Me.UseMaster, False)).GetCampaignStageModelAsync(ID)
    ' The list is cleared only when a model actually comes back; a successful reply with no model
    ' leaves the list as it was.
    If ReplyModel.Success Then

      If ReplyModel.Model IsNot Nothing Then

        '<ResetListOnSingleReturn>
        Me.VmList.Clear()
        '</ResetListOnSingleReturn>

        Dim CampaignStageViewModel = New CampaignStageViewModel(Me, True, ReplyModel.Model, Nothing, False)
        ' Lookups are loaded only for a top-level collection; a dependency collection relies on
        ' its parent.
        Await CampaignStageViewModel.InitialiseDataloadAsync()

        '<ChildLookupsOnSingleReturn>
        '</ChildLookupsOnSingleReturn>

        If Me.IsDependancyViewModel = False Then
          '<SetListsOnSingleReturn>
          '</SetListsOnSingleReturn>
          Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        '<AddRecordMapping>
        '</AddRecordMapping>

        Me.RaisePropertyChanged("VmList")
        ' Both notifications are raised because the filtered list is derived from VmList and bound
        ' separately.
        Me.RaisePropertyChanged("VmFilteredList")

      End If

    End If
    ' The full model reply is returned whether or not the call succeeded, so the caller reads
    ' Success itself.
    Return ReplyModel

  End Function
  '</GetItem>

  '<GetList>
  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

    ' Paging: Offset 0 clears the list and later pages append. For example, (0, 50) replaces the
    ' list with the first 50 rows and (50, 50) adds the next 50. The shared
    ' XperiosViewModel.IncludeArchive setting decides whether archived stages come back.
    Using DataProxy As CampaignStageProxy = New CampaignStageProxy(Me.UseMaster, False)

      '<AddTableSecurityCheck>
      '</AddTableSecurityCheck>

      Dim ReplyModelList As ServerModelListReplyContext(Of CampaignStageModel) = Await DataProxy.GetCampaignStageModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
      Await Me.LoadListAsync(ReplyModelList, Offset = 0)

      Return ReplyModelList.ToServerReplyContext()

    End Using

  End Function
  '</GetList>

  '<GetItemsByCampaign>
  Public Async Function GetItemsByCampaignAsync(Campaign As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of CampaignStageModel))

    '<AddTableSecurityCheck>
    '</AddTableSecurityCheck>

    Dim ReplyModelList As ServerModelListReplyContext(Of CampaignStageModel) = Await (New CampaignStageProxy(Me.UseMaster, False)).GetCampaignStageModelListByCampaignAsync(Campaign)
    ' ClearList defaults to False here, so results are appended; unlike GetLookupByCampaignAsync
    ' there is no duplicate-key check.
    Await Me.LoadListAsync(ReplyModelList, ClearList)

    ' Lookups are loaded for a top-level collection even when the server call failed.
    If Me.IsDependancyViewModel = False Then
      '<SetListsOnSingleReturn>
      '</SetListsOnSingleReturn>
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If

    Return ReplyModelList

  End Function
  '</GetItemsByCampaign>
  '</AddDBOperations>

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of CampaignStageModel), Optional ClearList As Boolean = True) As Task

    ' On failure nothing changes: the list is not cleared and no notifications are raised.
    If ServerReply.Success Then

      If ClearList Then
        Me.VmList.Clear()
      End If

      '<UseOrderBy>
      For Each Model As CampaignStageModel In ServerReply.ModelList

        Await New CampaignStageViewModel(Me, True, Model, Nothing, False).InitialiseDataloadAsync()

      Next
      '</UseOrderBy>

      Me.RaisePropertyChanged("VmList")
      Me.RaisePropertyChanged("VmFilteredList")

    End If

  End Function


  '<LoadDependantList>
  Public Async Function LoadDependantListAsync(ItemList As List(Of CampaignStageModel)) As Task

    '<UseOrderBy>
    For Each Model As CampaignStageModel In ItemList

      ' Items are matched by their CampaignStage key. A match has its ItemModel replaced in place;
      ' otherwise a new view model is created. List entries absent from ItemList are kept.
      Dim ViewModel As CampaignStageViewModel = Me.VmList.Where(Function(x) x.CampaignStage = Model.CampaignStage).FirstOrDefault
      If ViewModel Is Nothing Then
        ViewModel = New CampaignStageViewModel(Me, True, Model, Nothing, False)
      Else
        ViewModel.ItemModel = Model
      End If

      Await ViewModel.InitialiseDataloadAsync

      ' Linked tables are fetched after the item is initialised, for both reused and new view
      ' models.
      Await ViewModel.GetLinkedTablesAsync

    Next
    '</UseOrderBy>

  End Function
  '</LoadDependantList>

  Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

    ' Returned as is when the list is empty, since no loop below then assigns ServerReply.
    Dim ServerReply As New ServerReplyContext
    Dim DataProxy As CampaignStageProxy = New CampaignStageProxy(Me.UseMaster, False)
    Dim ModelListUpdated As New List(Of CampaignStageModel)
    Dim ModelListDeleted As New List(Of Guid)

    '<InheritDependancies>
    '<InheritDependanciesItem>
    'Perform the update
    For Each ChildViewModel As CampaignStageViewModel In Me.VmList

      ' The first hook runs for every child, changed or not, and any failure stops the update
      ' before anything is sent to the server.
      ServerReply = Await ChildViewModel.BeforeUpdateProcessUserCodeAsync()
      If ServerReply.Success = False Then
        Return ServerReply
      End If

    Next
    '</InheritDependanciesItem>
    '</InheritDependancies>

    '[AddStageBeforeUpdate]

    '<BeforeUpdateProcess>
    '<UpdateVmListBefore>
    '<BeforeSaveRecurse>
    'Perform the update
    For Each ChildViewModel As CampaignStageViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

      ' Only children whose model needs saving for the given ObjectStateAction get this hook, and
      ' it runs before the batch is built.
      ServerReply = Await ChildViewModel.BeforeUpdateUserCodeAsync()
      If ServerReply.Success = False Then
        Return ServerReply
      End If

    Next
    '</BeforeSaveRecurse>
    '</UpdateVmListBefore>
    '</BeforeUpdateProcess>

    '[AddStageUpdate]

    '<UpdateVmListDatabase>
    'Get the list of models to be saved
    Dim ModelList As List(Of CampaignStageModel) = (From CampaignStageViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)) Select CampaignStageViewModel.ItemModel).ToList
    ' With nothing to save, everything through the UpdateProgress increment is skipped and control
    ' goes straight to the after-update hooks and change acceptance.
    If ModelList.Count > 0 Then

      ' All changed models go to the server in a single call; a failure returns before any lookup
      ' refresh or sync work.
      ServerReply = Await DataProxy.UpdateCampaignStageModelListAsync(ModelList)
      If ServerReply.Success = False Then
        Return ServerReply
      End If
      '</UpdateVmListDatabase>

      '<UpdateVmListLookups>
      'Save new lookups
      For Each ChildViewModel As CampaignStageViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
        '<TableLookupSave>
        Dim LKReply As ServerLKModelReplyContext(Of LKCampaignStageModel) = Await DataProxy.CampaignStageLookupItemAsync(ChildViewModel.CampaignStage)
        ' The lookup model is replaced only when the fetch succeeded and both the existing lookup
        ' view model and the returned model exist; otherwise the old lookup data stays.
        If LKReply.Success = True AndAlso ChildViewModel.LKCampaignStageViewModel IsNot Nothing AndAlso LKReply.Model IsNot Nothing Then
          ChildViewModel.LKCampaignStageViewModel.LKCampaignStageModel = LKReply.Model
        End If
        '</TableLookupSave>
      Next

      '<AddUpdateDependancies>
      For Each ChildViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

        ' Only children whose lookup view model has ModifyProperties set are mirrored through the
        ' sync calls; others are saved by the batch above only.
        If ChildViewModel.LKCampaignStageViewModel IsNot Nothing AndAlso ChildViewModel.LKCampaignStageViewModel.ModifyProperties Then

          If ChildViewModel.ItemModel.IsAddedOrModified Then

            ' A fresh model is filled field by field from the view model's current key,
            ' description, campaign, date and archive values, and is sent instead of the tracked
            ' ItemModel.
            Dim ModelUpdated As CampaignStageModel = New CampaignStageModel
            ModelUpdated.CampaignStage = ChildViewModel.CampaignStage
            '[AddPropDataMapByName(CampaignStageDsc,CampaignStage)]
            ModelUpdated.CampaignStageDsc = ChildViewModel.CampaignStageDsc
            '[AddPropDataMapByName(Campaign,CampaignStage)]
            ModelUpdated.Campaign = ChildViewModel.Campaign
            '[AddPropDataMapByName(CampaignStageDate,CampaignStage)]
            ModelUpdated.CampaignStageDate = ChildViewModel.CampaignStageDate
            '[AddPropDataMapByName(Archive,CampaignStage)]
            ModelUpdated.Archive = ChildViewModel.Archive

            'Now we have all the changed keys etc we can update the dependent table
            ModelListUpdated.Add(ModelUpdated)
          ElseIf ChildViewModel.ItemModelBase.IsDeleted Then
            ' Deletions are passed to the sync call by CampaignStage key only.
            ModelListDeleted.Add(ChildViewModel.CampaignStage)
          End If
        End If
      Next

      'Do we need to update anything?
      If ModelListUpdated.Count > 0 Then

        ' Sync updates run before sync deletes; either failure returns at once, leaving the batch
        ' save already done.
        ServerReply = Await DataProxy.UpdateCampaignStageListToSyncAsync(True, ModelListUpdated)
        If ServerReply.Success = False Then
          Return ServerReply
        End If

      End If

      If ModelListDeleted.Count > 0 Then

        ServerReply = Await DataProxy.DeleteCampaignStageListToSyncAsync(True, ModelListDeleted)
        If ServerReply.Success = False Then
          Return ServerReply
        End If

      End If
      '</UpdateVmListLookups>

      '<AfterUpdateProcess>
      '<UpdateVmListAfter>
      '<AfterSaveRecurse>
      'Perform the update
      For Each ChildViewModel As CampaignStageViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)

        ' This filter uses the Was* state, so it picks up the children that this save just added,
        ' modified or deleted.
        ServerReply = Await ChildViewModel.AfterUpdateUserCodeAsync()
        If ServerReply.Success = False Then
          Return ServerReply
        End If

      Next
      '</AfterSaveRecurse>
      '</UpdateVmListAfter>

      '[AddStageAfterUpdate]

      If Me.RootViewModel IsNot Nothing Then
        ' UpdateProgress goes up by one per collection save that actually sent models, not once
        ' per item.
        With Me.RootViewModel
          .UpdateProgress += 1
        End With
      End If
      '</AfterUpdateProcess>

    End If

    '<AfterUpdateProcess>

    'Update vm list to remove state
    For Each ChildViewModel As CampaignStageViewModel In Me.VmList

      ' Runs for every child whether or not anything was saved. On a failure that child's Modified
      ' flag is cleared before returning, and the changes are not accepted.
      ServerReply = Await ChildViewModel.AfterUpdateProcessUserCodeAsync()
      If ServerReply.Success = False Then
        ChildViewModel.Modified = False
        Return ServerReply
      End If

    Next
    '</AfterUpdateProcess>

    'Accept changes for all updated items
    For Each ViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      'Accept all changes
      ViewModel.ItemModel.AcceptAllChanges()

      ' ToList takes a copy of the filtered children before any AcceptAllChanges call, so the
      ' IsUpdateRequired filter is not re-evaluated after acceptance and items can be removed from
      ' VmList while the loop runs. Children whose state is still Deleted after acceptance are
      ' dropped from the list.
      If ViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
        Me.VmList.Remove(ViewModel)
      End If

    Next

    ' When models were saved, this is the reply from the last hook that ran, which succeeded.
    Return ServerReply

  End Function

#Region "Lookups"

  ''' <summary>
  ''' This collection has no lookups of its own, so it always reports success and callers set
  ''' LookupsLoaded to True.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

    Return Await Task.FromResult(True)

  End Function
#End Region
#End Region

End Class
