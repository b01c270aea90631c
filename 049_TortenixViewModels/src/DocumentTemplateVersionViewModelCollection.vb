' Wraps document template version records in view models for binding, loads them from the server
' through DocumentTemplateVersionProxy, and saves pending changes back. GetItem,
' GetItemsByDocumentTemplate and LoadDependantList fill vmList, then select an item and raise
' change notices for vmList and vmFilteredList. UpdateListAsync sends added, modified and deleted
' items to the server in stages and reports progress to the parent record card. The parent record
' card, container and the IsDependancyViewModel flag set in the constructor decide whether lookups
' are loaded and whether counters are updated.
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Public Class DocumentTemplateVersionViewModelCollection
  Inherits ListBaseViewModelCollection(Of DocumentTemplateVersionViewModel)

  Public Sub New()
    MyBase.New()

  End Sub

  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
                 ParentContainerViewModel As IContainerViewModel,
                 Optional ParentViewModel As ICommonViewModel = Nothing,
                 Optional IsDependancyViewModel As Boolean = True)
    MyBase.New()
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    ' When no separate parent is given, the record card also acts as the general parent.
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

  Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of DocumentTemplateVersionModel))
    ' On failure the old items stay, so SetSelected below can still run on the previous list.
    If ServerReply.Success Then
      vmList.Clear()
      For Each item In ServerReply.ModelList
        ' Each item is built with this collection as its parent.
        Dim vItem As New DocumentTemplateVersionViewModel(Me, True)
        vItem.ItemModelBase = item
      Next
      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If
    If vmList.Count > 0 Then SetSelected()
  End Sub


  Public Sub LoadDependantList(ItemList As List(Of DocumentTemplateVersionModel))
    ' A new collection instance replaces vmList instead of clearing it, so anything bound to
    ' vmList needs the change notice raised below.
    vmList = New ObjectModel.ObservableCollection(Of DocumentTemplateVersionViewModel)
    For Each item In ItemList
      ' The model is set through ItemModel here, while the server-reply loaders set it through
      ' ItemModelBase.
      Dim vItem As New DocumentTemplateVersionViewModel(Me, True) With {.ItemModel = item}
    Next
    If vmList.Count > 0 Then SetSelected()
    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")
  End Sub

  Public Function Add(DocumentTemplateVersionModel As DocumentTemplateVersionModel) As DocumentTemplateVersionViewModel
    ' The ID is taken from the model's DocumentTemplateVersion key, so RefreshModifiedItem can
    ' later find this item by that key.
    Return New DocumentTemplateVersionViewModel(Me, True) With {.ID = DocumentTemplateVersionModel.DocumentTemplateVersion,
                                                                .ItemModelBase = DocumentTemplateVersionModel}
  End Function

  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    ' Only the first item with a matching ID raises its change notice.
    vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged
  End Sub

  Public Sub IncrementUpdateStages()
    If ParentRecordCardViewModel IsNot Nothing Then
      ' Adds one stage whenever at least one item has pending changes, whatever the number of
      ' changed items.
      If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        ParentRecordCardViewModel.UpdateStages += 1
      End If
    End If
  End Sub

  Public Shared ReadOnly Property DocumentTemplateVersionViewModelCollection_DesignMode As DocumentTemplateVersionViewModelCollection
    Get
      ' Each read of this property builds a new collection holding one design-time item.
      Dim retVal As New DocumentTemplateVersionViewModelCollection

      Dim c_DocumentTemplateVersionViewModel As DocumentTemplateVersionViewModel = DocumentTemplateVersionViewModel.DocumentTemplateVersionViewModel_DesignMode
      retVal.vmList.Add(c_DocumentTemplateVersionViewModel)

      Return retVal
    End Get
  End Property

  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
    Dim ServerReply As ServerModelReplyContext(Of DocumentTemplateVersionModel)
    Dim DocumentTemplateVersionProxy As New DocumentTemplateVersionProxy
    ServerReply = Await DocumentTemplateVersionProxy.GetDocumentTemplateVersionAsync(ID)
    If ServerReply.Success Then
      ' A successful reply with no model leaves the current list unchanged.
      If ServerReply.Model IsNot Nothing Then
        vmList.Clear()
        Dim vmItem As New DocumentTemplateVersionViewModel(Me, True)
        vmItem.ItemModelBase = ServerReply.Model
        ' Lookups load only for a standalone collection, not one that depends on a parent.
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
        SetSelected()
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
      End If
    End If
    Return ServerReply
  End Function

  Public Async Function GetItemsByDocumentTemplate(DocumentTemplate As Guid) As Task(Of ServerModelListReplyContext(Of DocumentTemplateVersionModel))
    Dim ServerReply As ServerModelListReplyContext(Of DocumentTemplateVersionModel)
    Dim DocumentTemplateVersionProxy As New DocumentTemplateVersionProxy
    ServerReply = Await DocumentTemplateVersionProxy.GetDocumentTemplateVersionByDocumentTemplateAsync(DocumentTemplate)
    LoadList(ServerReply)
    ' This runs even when the server reply failed.
    If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()
    Return ServerReply
  End Function

  Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
    Dim ServerReply As New ServerReplyContext
    Dim DocumentTemplateVersionProxy As New DocumentTemplateVersionProxy

    Dim DocumentTemplateVersionList As New List(Of syncDocumentTemplateVersionModel)
    Dim PurgeIDList As New List(Of Guid)

    ' If an item has changed lookup properties and is also deleted, it goes to the sync update
    ' list and not to the purge list, because that branch is tested first.
    For Each item In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
      If item.LKDocumentTemplateVersionViewModel IsNot Nothing AndAlso item.LKDocumentTemplateVersionViewModel.ModifyProperties Then
        Dim DocumentTemplateVersionModel As New syncDocumentTemplateVersionModel
        With DocumentTemplateVersionModel
          .DocumentTemplateVersion = item.DocumentTemplateVersion
          .DocumentTemplate = item.DocumentTemplate
          .DocumentTemplateVersionNo = item.DocumentTemplateVersionNo
          .DocumentTemplateVersionDateModified = item.DocumentTemplateVersionDateModified
          .DocumentTemplateImage = item.DocumentTemplateImage
        End With
        DocumentTemplateVersionList.Add(DocumentTemplateVersionModel)
      ElseIf item.ItemModelBase.IsDeleted Then
        PurgeIDList.Add(item.DocumentTemplateVersion)
      End If
    Next


    If DocumentTemplateVersionList.Count > 0 Then
      ' The first failing call ends the save and returns its reply, so later stages do not run.
      ServerReply = Await DocumentTemplateVersionProxy.UpdateDocumentTemplateVersionListToSyncAsync(True, DocumentTemplateVersionList)
      If Not ServerReply.Success Then
        Return ServerReply
      End If
    End If

    If PurgeIDList.Count > 0 Then
      ServerReply = Await DocumentTemplateVersionProxy.DeleteDocumentTemplateVersionListToSyncAsync(True, PurgeIDList)
      If Not ServerReply.Success Then
        Return ServerReply
      End If
    End If

    ' Every changed item goes into this full update, including those already sent in the sync
    ' calls. Example: A has ModifyProperties, B is deleted and C is modified. The sync list is
    ' [A], the purge list is [B] and this list is [A, B, C].
    Dim DocumentTemplateVersionModelList As List(Of DocumentTemplateVersionModel) = vmList.Where(Function(DocumentTemplateVersionViewModel) DocumentTemplateVersionViewModel.ItemModelBase IsNot Nothing AndAlso DocumentTemplateVersionViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).
                                            Select(Function(DocumentTemplateVersionViewModel) DocumentTemplateVersionViewModel.ItemModel).ToList()
    If DocumentTemplateVersionModelList.Count > 0 Then
      ServerReply = Await DocumentTemplateVersionProxy.UpdateDocumentTemplateVersionListAsync(DocumentTemplateVersionModelList)
      If ServerReply.Success Then
        Dim ServerLKModelReply As ServerLKModelReplyContext(Of LKDocumentTemplateVersionModel)
        ' After a successful update, each added or modified item gets fresh lookup data from the
        ' server.
        For Each item In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
          ServerLKModelReply = Await DocumentTemplateVersionProxy.DocumentTemplateVersionLookupItemAsync(item.DocumentTemplateVersion)
          If ServerLKModelReply.Success Then
            If item.LKDocumentTemplateVersionViewModel IsNot Nothing Then
              item.LKDocumentTemplateVersionViewModel.LKDocumentTemplateVersionModel = ServerLKModelReply.Model
            End If
          End If
        Next
      End If

      If ParentRecordCardViewModel IsNot Nothing Then
        ' Progress rises even if the full update failed, as long as there were changed items.
        ParentRecordCardViewModel.UpdateProgress += 1
      End If
    End If

    ' The reply is from the last server call made, or a new empty context if no call was needed.
    Return ServerReply
  End Function

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' Finishes at once with True, because there are no lookups to load.
    Return Await Task.FromResult(True)
  End Function
End Class
