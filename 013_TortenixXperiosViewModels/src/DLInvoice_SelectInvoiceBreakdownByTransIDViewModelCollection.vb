' Loads the invoice breakdown rows for one transaction ID into a list of view models.
' GetItemsAsync fetches the rows through the invoice proxy, then LoadListAsync rebuilds the list
' from the reply. For each returned model, LoadListAsync creates a view model, initialises it, and
' attaches a child collection of trans-type rows taken from that model's nested list. The
' constructors set the parent links before InitialiseViewModel runs.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class DLInvoice_SelectInvoiceBreakdownByTransIDViewModelCollection
  Inherits ListBaseViewModelCollection(Of DLInvoice_SelectInvoiceBreakdownByTransIDViewModel)

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ParentContainerViewModel As IContainerViewModel)
    ' With only a container, the parent links are cleared and the collection is not marked as a
    ' dependency.
    Me.ParentUpdateableViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
  End Sub

  Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel,
                 Optional ParentViewModel As IUpdateableViewModel = Nothing)
    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    ' If no separate parent view model is given, the updateable parent is used for both links.
    Me.ParentViewModel = If(ParentViewModel Is Nothing, ParentUpdateableViewModel, ParentViewModel)
    Me.ParentContainerViewModel = ParentContainerViewModel
    InitialiseViewModel()
  End Sub

  Public Function Add(DLInvoice_SelectInvoiceBreakdownByTransIDModel As DLInvoice_SelectInvoiceBreakdownByTransIDModel) As DLInvoice_SelectInvoiceBreakdownByTransIDViewModel
      Return New DLInvoice_SelectInvoiceBreakdownByTransIDViewModel(Me, True) With {.ItemModel = DLInvoice_SelectInvoiceBreakdownByTransIDModel}
  End Function

  Public Async Function GetItemsAsync(TransID As Guid) As Task(
    Of ServerModelListReplyContext(Of DLInvoice_SelectInvoiceBreakdownByTransIDModel))
    Dim ServerReply = Await (New DLInvoiceProxy(Me.UseMaster, False)) _
      .SelectInvoiceBreakdownByTransIDAsync(TransID)

    ' The list is loaded before the reply is returned, so the caller can read the reply and the
    ' refreshed list together.
    Await LoadListAsync(ServerReply)

    Return ServerReply
  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(
    Of DLInvoice_SelectInvoiceBreakdownByTransIDModel)) As Task
    If ServerReply.Success Then
      ' The list is cleared only on success, so a failed reply leaves the earlier items in place.
      VmList.Clear()
      For Each DLInvoice_SelectInvoiceBreakdownByTransIDModel As DLInvoice_SelectInvoiceBreakdownByTransIDModel In ServerReply.ModelList
        Dim vmItem = New DLInvoice_SelectInvoiceBreakdownByTransIDViewModel(Me, True) With {
         .ItemModel = DLInvoice_SelectInvoiceBreakdownByTransIDModel
        }
        Await vmItem.InitialiseDataloadAsync()

        ' The child collection receives this collection as its parent view model.
        vmItem.DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection = New DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection(ParentUpdateableViewModel,
                       ParentContainerViewModel, Me)
        Await vmItem.DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeViewModelCollection.
                        LoadListAsync(DLInvoice_SelectInvoiceBreakdownByTransIDModel.DLInvoice_SelectInvoiceBreakdownByTransID_TransTypeModelList)
      Next
      Me.RaisePropertyChanged(NameOf(VmList))
    End If

    ' This runs even when the reply failed, resetting the current record to the first item.
    RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
  End Function

End Class
