Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


''' <summary>
''' Holds one view model per sibling returned by the server for a pupil, paying account and start
''' date.
''' </summary>
Public Class Pupil_FindSiblingsAcrossTuitionViewModelCollection
   Inherits ListBaseViewModelCollection(Of Pupil_FindSiblingsAcrossTuitionViewModel)

   Public Sub New()
   End Sub

   Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

      MyBase.New()
      Me.ParentUpdateableViewModel = Nothing
      Me.ParentViewModel = Nothing
      Me.IsDependancyViewModel = False
      ' Links this collection to a Parent, The Parent being a place on the screen that will display this control.
      Me.ParentContainerViewModel = ParentContainerViewModel

      ' Set up the list format
      InitialiseViewModel()

      ' Add Menu Options specific to this View Model
      DefineMenuToolBar()
   End Sub

   ''' <summary>
   ''' When ParentViewModel is omitted, the updateable parent also serves as ParentViewModel.
   ''' </summary>
   Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

      MyBase.New()
      Me.ParentUpdateableViewModel = ParentUpdateableViewModel
      If ParentViewModel Is Nothing Then
         Me.ParentViewModel = ParentUpdateableViewModel
      Else
         Me.ParentViewModel = ParentViewModel
      End If
      ' Links this collection to a Parent, The Parent being a place set up on the screen that will manage this collection.
      Me.ParentContainerViewModel = ParentContainerViewModel

      ' Set up the list format
      InitialiseViewModel()

      ' Add Menu Options specific to this View Model
      DefineMenuToolBar()
   End Sub
   Public Function Add(ByVal Pupil_FindSiblingsAcrossTuitionModel As Pupil_FindSiblingsAcrossTuitionModel) As Pupil_FindSiblingsAcrossTuitionViewModel

      ' The constructor with Attach True already adds the item to VmList, so it is only
      ' returned here. Unlike LoadListAsync, no data load runs for it.
      Return New Pupil_FindSiblingsAcrossTuitionViewModel(Me, True) With {.ItemModel = Pupil_FindSiblingsAcrossTuitionModel}

   End Function

   ''' <summary>
   ''' The reply is returned even when it failed, so callers must check Success themselves.
   ''' </summary>
   Public Async Function GetItemsAsync(ByVal PupilID As Guid, ByVal Debtor As Guid, ByVal StartDate As Date) As Task(Of ServerModelListReplyContext(Of Pupil_FindSiblingsAcrossTuitionModel))

      ' Load all siblings from backend
      Dim ServerReply = Await New PupilProxy(Me.UseMaster, False).FindSiblingsAcrossTuitionAsync(PupilID, Debtor, StartDate)

      Await LoadListAsync(ServerReply)

      Return ServerReply
   End Function
   Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Pupil_FindSiblingsAcrossTuitionModel)) As Task

      ' On a failed reply the existing rows stay in place rather than being cleared.
      If ServerReply.Success Then
         ' Clear current collection
         Me.VmList.Clear()
         ' Load retrieved siblings into Collection
         For Each Model In ServerReply.ModelList
            ' Attach True adds the item to VmList, so no separate Add is needed.
            Dim Pupil_FindSiblingsAcrossTuition = New Pupil_FindSiblingsAcrossTuitionViewModel(Me, True) With {.ItemModel = Model}

            ' Each item finishes its data load before the next is created, so rows load one at
            ' a time.
            Await Pupil_FindSiblingsAcrossTuition.InitialiseDataloadAsync

         Next

         RaisePropertyChanged("vmList")
      End If

      ' This runs whether or not the load succeeded, so the current record is reset to the
      ' first row either way.
      RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

   End Function


End Class
