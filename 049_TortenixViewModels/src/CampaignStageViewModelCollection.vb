' Holds the campaign stage view models for a parent record card and moves them between the server
' and the screen. Loading goes through CampaignStageProxy: GetItem fetches one stage,
' GetItemsByCampaign fetches a campaign's stages and hands them to LoadList, and LoadDependantList
' fills the list from models already in memory. Each load raises change notices for vmList and
' vmFilteredList, and selects the first item when the list is not empty. UpdateListAsync sends
' changed items back through three proxy calls and then refreshes their lookup rows. The parent
' record card is told about pending and finished work through its UpdateStages and UpdateProgress
' counters.
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class CampaignStageViewModelCollection
  Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of CampaignStageViewModel)

#Region " Constructor "

  ''' <summary>
  ''' Used by the design-mode property, which needs no parents.
  ''' </summary>
  Public Sub New()
    MyBase.New()

    ' Note that if this constructor is used, the IsDependantViewModel property must be set manually for this
    ' VM to behave as expected.

  End Sub

  ''' <summary>
  ''' When ParentViewModel is omitted, the record card also serves as the parent view model.
  ''' IsDependancyViewModel defaults to True, which makes GetItem and GetItemsByCampaign skip
  ''' LoadLookups.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As Tortenix.Core.ViewModels.IRecordCardBaseViewModel, _
                 ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel,
                 Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.ICommonViewModel = Nothing, _
                 Optional IsDependancyViewModel As Boolean = True)
    MyBase.new()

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

#Region " Methods "


  ''' <summary>
  ''' Items are replaced only on a successful reply. A failed reply keeps the current items and
  ''' raises no notices, but the selection step below still runs if old items remain.
  ''' </summary>
  Private Sub LoadList(ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of CampaignStageModel))

    If ServerReply.Success Then

      vmList.Clear()

      For Each mod1 As CampaignStageModel In ServerReply.ModelList
        Dim NewCampaignStageViewModel = New CampaignStageViewModel(Me, True) With _
                {.ItemModelBase = mod1}

      Next

      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If

    'Select The First Item...
    If vmList.Count > 0 Then SetSelected(intSelectedIndex:=-1, selectFirst:=True)

  End Sub

  ''' <summary>
  ''' Fills the list without a server call. vmList gets a new collection instead of being cleared,
  ''' so bindings learn of the swap through the vmList notice. Selection runs before the notices are
  ''' raised.
  ''' </summary>
  Public Sub LoadDependantList(ByVal ItemList As List(Of CampaignStageModel))

    Me.vmList = New ObservableCollection(Of CampaignStageViewModel)

    For Each mod1 As CampaignStageModel In ItemList
      Dim NewCampaignStageViewModel = New CampaignStageViewModel(Me, True) With _
        {.ItemModel = mod1}
    Next

    'Select The First Item...
    If vmList.Count > 0 Then SetSelected(intSelectedIndex:=-1, selectFirst:=True)

    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")

  End Sub

  ''' <summary>
  ''' The stage's CampaignStage key becomes the view model's ID, which RefreshModifiedItem matches
  ''' on.
  ''' </summary>
  Public Function Add(CampaignStageModel As Models.CampaignStageModel) As CampaignStageViewModel

    Return New CampaignStageViewModel(Me, True) With _
      {.ID = CampaignStageModel.CampaignStage,
       .ItemModelBase = CampaignStageModel
      }

  End Function


  Public Overrides Sub RefreshModifiedItem(ID As Guid)

    ' Expects the ID to be present in vmList. The empty property name tells bindings that every
    ' property of that item changed.
    vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")

  End Sub

  Sub IncrementUpdateStages()
    ' Adds one to UpdateStages no matter how many items have pending changes: three edited stages
    ' still add one. Nothing happens when there is no parent or no pending change.
    If ParentRecordCardViewModel IsNot Nothing AndAlso vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
      ParentRecordCardViewModel.UpdateStages += 1
    End If
  End Sub

#End Region

#Region " Properties "

  ''' <summary>
  ''' Sample collection holding one design-mode item, for use by the designer.
  ''' </summary>
  Shared ReadOnly Property CampaignStageViewModelCollection_DesignMode As CampaignStageViewModelCollection
    Get
      Dim vm = New CampaignStageViewModelCollection
      vm.vmList.Add(CampaignStageViewModel.CampaignStageViewModel_DesignMode)
      Return vm
    End Get
  End Property

#End Region

#Region " Proxy Icommands "

#Region " Get Items "

#Region " Single Item "

  ''' <summary>
  ''' The reply is returned whether or not it succeeded. On success the list is cut down to the
  ''' single fetched stage, and lookups load only when this collection does not depend on a parent.
  ''' </summary>
  Public Shadows Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

    Dim ServerReply As ServerModelReplyContext(Of CampaignStageModel)

    'get CampaignStage from from server
    Dim CampaignStageProxy As New CampaignStageProxy
    ServerReply = Await CampaignStageProxy.GetCampaignStageAsync(ID, False)

    If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
      'clear top level items because only a single record was requested.

      vmList.Clear()

      'sync collection from server if there were changes
      Dim NewCampaignStageViewModel As New CampaignStageViewModel(Me, True)

      With NewCampaignStageViewModel
        .ItemModelBase = ServerReply.Model
      End With


      'select the first item
      If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()

      SetSelected(-1, True)

      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")

    End If

    Return ServerReply

  End Function

#End Region

#Region " Item List "

  ''' <summary>
  ''' LoadList runs before the lookups load. The raw reply is returned so callers can check Success
  ''' themselves.
  ''' </summary>
  Public Async Function GetItemsByCampaign(ByVal Campaign As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of CampaignStageModel))

    Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of CampaignStageModel)

    'get CampaignStage from from server
    Dim CampaignStageProxy As New CampaignStageProxy

    ServerReply = Await CampaignStageProxy.GetCampaignStageByCampaignAsync(Campaign, False)

    LoadList(ServerReply)

    If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()

    Return ServerReply

  End Function

#End Region

#End Region

#Region " Update List "

  ''' <summary>
  ''' Sends pending changes in this order: sync rows, then sync deletions, then the full model list.
  ''' It stops at the first failure and returns that reply. When nothing is pending, no call runs
  ''' and the freshly built ServerReplyContext is returned.
  ''' </summary>
  Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

    Dim ServerReply As New ServerReplyContext

    'update to server
    Dim CampaignStageProxy As New CampaignStageProxy

    'SYNC DB
    Dim SyncCampaignStage As New List(Of syncCampaignStageModel)
    Dim DeleteCampaignStage As New List(Of System.Guid)

    For Each CampaignStage As CampaignStageViewModel In vmList _
    .Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted())

      ' A pending item is added as a sync row only when its lookup view model flags
      ' ModifyProperties. A deleted item reaches the delete list only when that flag is not set,
      ' because ElseIf skips it after the first branch. Example: one edited stage with the flag,
      ' one deleted stage without it and one untouched stage give one sync row and one delete ID.
      If CampaignStage.LKCampaignStageViewModel IsNot Nothing AndAlso CampaignStage.LKCampaignStageViewModel.ModifyProperties Then

        Dim syncCampaignStageModel As New syncCampaignStageModel
        With syncCampaignStageModel
          .CampaignStage = CampaignStage.CampaignStage
          .CampaignStageDsc = CampaignStage.CampaignStageDsc
          .Campaign = CampaignStage.Campaign
          .CampaignStageDate = CampaignStage.CampaignStageDate

          .Archive = CampaignStage.Archive
        End With

        SyncCampaignStage.Add(syncCampaignStageModel)

      ElseIf CampaignStage.ItemModelBase.IsDeleted Then

        DeleteCampaignStage.Add(CampaignStage.CampaignStage)

      End If

    Next

    ' sync/archive CampaignStage
    If SyncCampaignStage.Count > 0 Then

      ServerReply = Await CampaignStageProxy.UpdateCampaignStageListToSyncAsync(True, SyncCampaignStage, False)
      If Not ServerReply.Success Then Return ServerReply

    End If

    ' delete CampaignStage (to remove from sync table)
    If DeleteCampaignStage.Count > 0 Then

      ServerReply = Await CampaignStageProxy.DeleteCampaignStageListToSyncAsync(True, DeleteCampaignStage, False)
      If Not ServerReply.Success Then Return ServerReply

    End If

    ' In that example, both the edited and the deleted stage land here, since this filter repeats
    ' the loop's IsAddedOrModifiedOrDeleted test.
    Dim MyModelList As List(Of CampaignStageModel) = _
      vmList.Where(Function(CampaignStageViewModel) _
                      CampaignStageViewModel.ItemModelBase IsNot Nothing AndAlso _
                      CampaignStageViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted _
                  ).Select(Function(CampaignStageViewModel) CampaignStageViewModel.ItemModel).ToList()

    If MyModelList.Count > 0 Then
      ServerReply = Await CampaignStageProxy.UpdateCampaignStageListAsync(MyModelList, False)

      If ServerReply.Success Then

        ' Only added or modified items have their lookup rows re-read, with one server call per
        ' item. Failed lookups are ignored.
        For Each itm In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)

          'refresh CampaignStage table
          Dim ServerLKReplyContext As ServerLKModelReplyContext(Of LKCampaignStageModel)
          ServerLKReplyContext = Await CampaignStageProxy.CampaignStageLookupItemAsync(itm.CampaignStage, False)

          If ServerLKReplyContext.Success AndAlso itm.LKCampaignStageViewModel IsNot Nothing Then
            itm.LKCampaignStageViewModel.LKCampaignStageModel = ServerLKReplyContext.Model
          End If

        Next

      End If

      ' UpdateProgress rises once whenever a model list was sent, even if that update failed.
      If ParentRecordCardViewModel IsNot Nothing Then
        ParentRecordCardViewModel.UpdateProgress += 1
      End If

    End If

    Return ServerReply

  End Function


#End Region

#Region " Delete Item "

#End Region

#End Region

#Region " Intrinsic Overrides "

  ''' <summary>
  ''' There are no lookups to load here. It always reports True, so callers set LookupsLoaded.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    Return Await Task.FromResult(True)
  End Function

#End Region

End Class
