' Loads a list of send-connection-request models from the server and wraps each one in an item
' view model whose parent is this collection. GetItemsAsync fetches through the tuition applicant
' proxy and hands the reply to LoadListAsync, which rebuilds the list only when the reply succeeds
' and then refreshes the current record. The constructors set the parent links before
' InitialiseViewModel and DefineMenuToolBar run, so both calls see the final parents.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models


Public Class TuitionApplicant_SendConnectionRequestViewModelCollection
  Inherits ListBaseViewModelCollection(Of TuitionApplicant_SendConnectionRequestViewModel)

  Public Sub New()

  End Sub


  Public Sub New(ParentContainerViewModel As IContainerViewModel)

    'Ensure no parent is seen as null on viewmodel tree construction.
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    ' With only a container parent, the updateable and plain parents stay Nothing and the
    ' collection is not marked as a dependency view model.
    Me.ParentContainerViewModel = ParentContainerViewModel

    'Perform all view model initialisation
    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
                 ParentContainerViewModel As IContainerViewModel,
                 Optional ParentViewModel As IUpdateableViewModel=Nothing)

    'Ensure no parent is seen as null on viewmodel tree construction.
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' When no separate parent is passed, the updateable parent also serves as the plain parent.
    If ParentViewModel Is Nothing
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel

    'Perform all view model initialisation
    InitialiseViewModel()
    DefineMenuToolBar()

  End Sub

  Public Function Add(TuitionApplicant_SendConnectionRequestModel As TuitionApplicant_SendConnectionRequestModel) As TuitionApplicant_SendConnectionRequestViewModel
    Return New TuitionApplicant_SendConnectionRequestViewModel(Me, True) With {.ItemModel = TuitionApplicant_SendConnectionRequestModel}
  End Function

  Public Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SendConnectionRequestModel))
    Dim ServerReply = Await New Tortenix.Xperios.DataProxy.TuitionApplicantProxy(Me.UseMaster, False).SendConnectionRequestAsync()
    Await LoadListAsync(ServerReply)

    Return ServerReply
  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SendConnectionRequestModel)) As Task

    ' A failed reply leaves the existing items untouched.
    If ServerReply.Success Then
      Me.VmList.Clear()

      For Each ItemModel In ServerReply.ModelList
        Await (New TuitionApplicant_SendConnectionRequestViewModel(Me, True) With {.ItemModel = ItemModel}).InitialiseDataloadAsync()
      Next
      Me.RaisePropertyChanged("vmList")
    End If

    ' Runs whether or not the reply succeeded, moving the current record to the first item.
    Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

  End Function

End Class
