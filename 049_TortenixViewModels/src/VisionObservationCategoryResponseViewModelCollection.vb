' Holds an observable list of vision observation category response view models for a record card,
' filled either from a server list reply or from a model list handed down by a parent. The
' constructor records the parent record card, container and parent view models plus a dependency
' flag that the partial part of the class reads. Loading methods rebuild vmList, call SetSelected
' and raise change notifications for vmList and vmFilteredList. IncrementUpdateStages bumps the
' record card's UpdateStages counter when any item has pending changes.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Collections.Generic
Imports System.Runtime.CompilerServices

Partial Public Class VisionObservationCategoryResponseViewModelCollection
  Inherits ListBaseViewModelCollection(Of VisionObservationCategoryResponseViewModel)

#Region " Constructors "

  Public Sub New()
    'This Constructor should only be used when creating 
    'a TOP level List that is NOT dependant on a parent
    'Viewmodel to load it, but rather this ViewModel may
    'be a dependancy Itself.

    '***New***
  End Sub

  Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                 ByVal ParentContainerViewModel As IContainerViewModel,
                 Optional ByVal ParentViewModel As ICommonViewModel = Nothing,
                 Optional ByVal IsDependancyViewModel As Boolean = True)

    Me.ParentRecordCardViewModel = ParentRecordCardViewModel

    ' When no separate parent is given, the record card also serves as ParentViewModel, which is
    ' where dependency lookups are read from by name.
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
  ''' Only a successful reply replaces the list contents. On failure the current items stay, yet the
  ''' count check below still runs and reselects them.
  ''' </summary>
  Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of VisionObservationCategoryResponseModel))

    If ServerReply.Success Then

      Me.vmList.Clear()

      For Each ItemModel As VisionObservationCategoryResponseModel In ServerReply.ModelList

        Dim ItemViewModel As New VisionObservationCategoryResponseViewModel(Me, True)
        ItemViewModel.ItemModelBase = ItemModel

      Next

      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")

    End If

    ' Selection runs after the notifications, so listeners see the rebuilt list before SetSelected
    ' acts on it.
    If Me.vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

  End Sub

  ''' <summary>
  ''' Takes models already held by a parent, with no server call and no success check. vmList is
  ''' swapped for a new collection instead of cleared, and selection runs before the change
  ''' notifications are raised.
  ''' </summary>
  Public Sub LoadDependantList(ByVal ItemList As List(Of VisionObservationCategoryResponseModel))

    vmList = New ObservableCollection(Of VisionObservationCategoryResponseViewModel)

    For Each ItemModel As VisionObservationCategoryResponseModel In ItemList

      Dim ItemViewModel As New VisionObservationCategoryResponseViewModel(Me, True) With {.ItemModel = ItemModel}

    Next

    If Me.vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")

  End Sub

  ''' <summary>
  ''' Wraps one model in a new item view model, copying its VisionObservationCategoryResponse key
  ''' into ID first so RefreshModifiedItem can later find the item by that ID.
  ''' </summary>
  Public Function Add(ByVal VisionObservationCategoryResponseModel As VisionObservationCategoryResponseModel) As VisionObservationCategoryResponseViewModel

    Dim ItemViewModel As New VisionObservationCategoryResponseViewModel(Me, True)
    ItemViewModel.ID = VisionObservationCategoryResponseModel.VisionObservationCategoryResponse
    ItemViewModel.ItemModelBase = VisionObservationCategoryResponseModel

    Return ItemViewModel

  End Function

  Public Overrides Sub RefreshModifiedItem(ID As System.Guid)

    ' Raising PropertyChanged with an empty name tells bindings that every property of the
    ' matching item may have changed.
    vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")

  End Sub

#End Region

#Region " ****  Updateable using ViewModelBase's UpdateableViewModel Pattern ****"

  Public Sub IncrementUpdateStages()

    If Me.ParentRecordCardViewModel IsNot Nothing Then

      ' Uses the same filter as the save list in UpdateListAsync, so the stage count rises exactly
      ' when that method finds items to send and raises UpdateProgress; with three changed items
      ' it still adds just one.
      If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count > 0 Then
        Me.ParentRecordCardViewModel.UpdateStages += 1 'this is back by one
      End If

    End If

  End Sub

#End Region

  'This VMCollection is for items that are to be loaded
  'from other Dependant entites
End Class
