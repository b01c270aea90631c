' Holds the teacher FTE item view models for a parent record card and moves them between the
' screen and the TeacherFTEProxy data proxy. Items come from a server reply by ID or by teacher,
' or from a model list the parent already has. Each load rebuilds vmList, selects with
' SetSelected(-1, True) and raises change notices for vmList and vmFilteredList. UpdateListAsync
' saves pending changes in a fixed order: sync updates, sync deletes, the full model list, then a
' fresh lookup model for each saved item. The parent card's UpdateStages and UpdateProgress
' counters rise through IncrementUpdateStages and through a save that had pending items.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class TeacherFTEViewModelCollection
  Inherits ListBaseViewModelCollection(Of TeacherFTEViewModel)

#Region " Constructors "

  Public Sub New()

  End Sub
  ''' <summary>
  ''' When no ParentViewModel is given, the record card also acts as the parent.
  ''' IsDependancyViewModel defaults to True, which makes the Get methods skip LoadLookups.
  ''' </summary>
  Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel,
                 Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    If IsNothing(ParentViewModel) Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

#End Region

#Region " Load "

  Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of TeacherFTEModel))

    If ServerReply.Success Then
      vmList.Clear()
      For Each Item In ServerReply.ModelList
        ' The new view model is given Me as its collection and is not added to vmList in this
        ' method.
        Dim NewItemViewModel As New TeacherFTEViewModel(Me, True) With {.ItemModelBase = Item}
      Next
      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If
    ' A failed reply leaves the old items in place, yet the selection below still runs if any of
    ' them remain.
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

  End Sub

  Public Sub LoadDependantList(ByVal ItemList As List(Of TeacherFTEModel))

    ' Swaps in a new collection instead of clearing the old one. It sets ItemModel rather than
    ' ItemModelBase, unlike the server loads.
    vmList = New ObjectModel.ObservableCollection(Of TeacherFTEViewModel) ' Clear the collection
    For Each item In ItemList
      Dim NewItemViewModel As New TeacherFTEViewModel(Me, True) With {.ItemModel = item}
    Next
    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If
    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")

  End Sub
  Public Overloads Function Add(TeacherFTEModel As TeacherFTEModel) As TeacherFTEViewModel
    ' The ID is taken from the model's TeacherFTE key so that RefreshModifiedItem can find the
    ' item later.
    Dim Item As New TeacherFTEViewModel(Me, True) With {.ID = TeacherFTEModel.TeacherFTE, .ItemModelBase = TeacherFTEModel}
    Return Item
  End Function

#End Region

#Region " Manage Collection Items "

  Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
    Dim item = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
    ' An empty property name tells bindings that every property of the item has changed.
    item.RaisePropertyChanged("")
  End Sub

  Public Sub IncrementUpdateStages()
    If Not IsNothing(ParentRecordCardViewModel) Then
      ' Counts one stage for the whole list, not one per item, so three modified rows still add 1.
      If vmList.Where(Function(x) (Not x.ItemModelBase Is Nothing) AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        ParentRecordCardViewModel.UpdateStages += 1
      End If
    End If
  End Sub

#End Region

#Region " Properties "

  Shared ReadOnly Property TeacherFTEViewModelCollection_DesignMode() As TeacherFTEViewModelCollection
    Get
      Dim NewViewModelCollection As New TeacherFTEViewModelCollection
      NewViewModelCollection.vmList.Add(TeacherFTEViewModel.TeacherFTEViewModel_DesignMode)
      Return NewViewModelCollection
    End Get
  End Property

#End Region

#Region " Data Access "

#Region " Data Access - Get "

  Public Async Overloads Function GetItem(ID As System.Guid) As Task(Of ServerReplyContext)
    Dim DataProxy As New TeacherFTEProxy
    Dim ServerReply = Await DataProxy.GetTeacherFTEAsync(ID, False)
    If ServerReply.Success Then
      If Not ServerReply.Model Is Nothing Then
        vmList.Clear()
        Dim NewItemViewModel As New TeacherFTEViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
        ' Lookups load only for a standalone collection, after the item exists and before it is
        ' selected.
        If IsDependancyViewModel = False Then LookupsLoaded = Await LoadLookups()
        SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
      End If
    End If
    Return ServerReply
  End Function

  Public Async Function GetItemsByTeacherID(ByVal TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of TeacherFTEModel))
    Dim DataProxy As New TeacherFTEProxy
    Dim ServerReply = Await DataProxy.GetTeacherFTEByTeacherIDAsync(TeacherID, False)
    LoadList(ServerReply)
    ' Runs whether or not the reply succeeded; the caller checks the returned reply.
    If IsDependancyViewModel = False Then LookupsLoaded = Await LoadLookups()
    Return ServerReply
  End Function

#End Region

#Region " Data Access - Save "

  Public Async Overloads Function UpdateListAsync() As Task(Of ServerReplyContext)

    Dim Reply As New ServerReplyContext
    Dim DataProxy As New TeacherFTEProxy

    Dim syncList As New List(Of syncTeacherFTEModel)
    ' Force no logging by BulkCopy to avoid live log table 20 NOV 2018
    Const BulkCopy = False

    Dim DeletedIDList As New List(Of Guid)
    ' Items whose lookup view model reports ModifyProperties go to the sync update, even if they
    ' are deleted. Only the remaining deleted items go to the sync delete list.
    For Each item In vmList.Where(Function(x) (Not x.ItemModelBase Is Nothing) AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
      ' Modify the properties in the tortenix model
      If Not item.LKTeacherFTEViewModel Is Nothing AndAlso item.LKTeacherFTEViewModel.ModifyProperties Then
        Dim syncTeacherFTE As New syncTeacherFTEModel
        With syncTeacherFTE
          .TeacherFTE = item.TeacherFTE
          .TeacherID = item.TeacherID
          .FTEDate = item.FTEDate
          .FTE = item.FTE

        End With
        syncList.Add(syncTeacherFTE)

      Else
        ' Maybe the item has been marked as deleted.
        If item.ItemModelBase.IsDeleted Then DeletedIDList.Add(item.TeacherFTE)
      End If
    Next

    If syncList.Count > 0 Then
      Reply = Await DataProxy.UpdateTeacherFTEListToSyncAsync(True, syncList, BulkCopy)
      ' A failed sync step returns at once, so the later steps and the progress count are skipped.
      If Not Reply.Success Then Return Reply
    End If

    ' Now delete the LK items as needed 22 NOV 2018
    If DeletedIDList.Count > 0 Then
      Reply = Await DataProxy.DeleteTeacherFTEListToSyncAsync(True, DeletedIDList, BulkCopy)
      If Not Reply.Success Then Return Reply
    End If

    ' Run this update SQL to set the ModifyDateTime and ModifyUser on the Model
    ' First grab a list of models to save
    Dim ItemList = (From item In vmList
                   Where Not IsNothing(item.ItemModelBase) AndAlso item.ItemModelBase.IsAddedOrModifiedOrDeleted
                   Select item.ItemModel).ToList()
    ' With nothing pending, Reply stays the new ServerReplyContext created at the start.
    If ItemList.Count > 0 Then
      Reply = Await DataProxy.UpdateTeacherFTEListAsync(ItemList, BulkCopy)
      If Reply.Success Then

        ' Now get the LK details after we have saved  
        For Each item In vmList.Where(Function(x) (Not x.ItemModelBase Is Nothing) AndAlso x.ItemModelBase.WasAddedOrModified)
          Dim LKModelReply = Await DataProxy.TeacherFTELookupItemAsync(item.TeacherFTE, False)
          If LKModelReply.Success Then
            If Not item.LKTeacherFTEViewModel Is Nothing Then item.LKTeacherFTEViewModel.LKTeacherFTEModel = LKModelReply.Model
          End If
        Next
      End If
      ' Progress rises once the list save has been attempted, whether or not it succeeded.
      If Not IsNothing(ParentRecordCardViewModel) Then ParentRecordCardViewModel.UpdateProgress += 1
    End If

    Return Reply

  End Function

#End Region

#End Region

#Region " LoadLookups "

  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' No lookups are needed for this collection, so this completes at once with True.
    Return Await Task.FromResult(True)
  End Function

#End Region

End Class
