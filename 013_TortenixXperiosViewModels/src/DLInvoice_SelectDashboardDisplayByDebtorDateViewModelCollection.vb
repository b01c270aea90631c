' Loads a read-only set of dashboard rows for one debtor and date range and wraps each row in a
' view model. GetItemsAsync fetches the rows through the invoice proxy and hands the reply to
' LoadListAsync, which rebuilds the list. Each row view model is given its model and initialised
' before its transaction-type and payment-schedule child collections are built and loaded from the
' model's own lists. Those children get this collection as their parent view model.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core.ValueConverters
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core


Public Class DLInvoice_SelectDashboardDisplayByDebtorDateViewModelCollection
	Inherits ListBaseViewModelCollection(Of DLInvoice_SelectDashboardDisplayByDebtorDateViewModel)

	Public Sub New()
	End Sub
	Public Sub New(ParentContainerViewModel As IContainerViewModel)
		' With only a container, the collection has no updateable or parent view model and is not
		' treated as a dependency.
		MyBase.ParentUpdateableViewModel = Nothing
		MyBase.ParentViewModel = Nothing
		MyBase.IsDependancyViewModel = False
		MyBase.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
	End Sub
	Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
		MyBase.ParentUpdateableViewModel = ParentUpdateableViewModel
		' If no separate parent is given, the updateable parent also serves as the parent view
		' model.
		MyBase.ParentViewModel = If(ParentViewModel Is Nothing, ParentUpdateableViewModel, ParentViewModel)
		MyBase.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
	End Sub

	Public Overloads Function Add(ByVal DLInvoice_SelectDashboardDisplayByDebtorDateModel As Models.DLInvoice_SelectDashboardDisplayByDebtorDateModel) As DLInvoice_SelectDashboardDisplayByDebtorDateViewModel
		' Wraps one model in a new row view model owned by this collection, without loading its
		' child collections.
		Return New DLInvoice_SelectDashboardDisplayByDebtorDateViewModel(Me, True) With {.ItemModel = DLInvoice_SelectDashboardDisplayByDebtorDateModel}
	End Function

	Public Async Function GetItemsAsync(ByVal Debtor As System.Guid, ByVal DateFrom As System.DateTime, ByVal DateTo As System.DateTime) As Task(Of Core.ServerModelListReplyContext(Of DLInvoice_SelectDashboardDisplayByDebtorDateModel))
		Dim ServerReply = Await New DLInvoiceProxy(UseMaster, False).SelectDashboardDisplayByDebtorDateAsync(Debtor, DateFrom, DateTo)
		Await LoadListAsync(ServerReply)
		' The reply is returned so the caller can check Success and read the raw models.
		Return ServerReply
	End Function

	Private Async Function LoadListAsync(ByVal ServerReply As Core.ServerModelListReplyContext(Of DLInvoice_SelectDashboardDisplayByDebtorDateModel)) As Task
		If ServerReply.Success Then
			' The list is cleared only after a successful reply, so a failed call keeps the rows
			' already shown.
			VmList.Clear()
			For Each oModel In ServerReply.ModelList
				Dim DLInvoice_SelectDashboardDisplayByDebtorDateViewModel = New DLInvoice_SelectDashboardDisplayByDebtorDateViewModel(Me, True)
				DLInvoice_SelectDashboardDisplayByDebtorDateViewModel.ItemModel = oModel
				' Initialisation runs after ItemModel is set and before the child collections are
				' created.
				Await DLInvoice_SelectDashboardDisplayByDebtorDateViewModel.InitialiseDataloadAsync()
				DLInvoice_SelectDashboardDisplayByDebtorDateViewModel.DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModelCollection = New DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me)
				Await DLInvoice_SelectDashboardDisplayByDebtorDateViewModel.DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeViewModelCollection.LoadListAsync(oModel.DLInvoice_SelectDashboardDisplayByDebtorDate_TransTypeModelList)
				DLInvoice_SelectDashboardDisplayByDebtorDateViewModel.DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModelCollection = New DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me)
				Await DLInvoice_SelectDashboardDisplayByDebtorDateViewModel.DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleViewModelCollection.LoadListAsync(oModel.DLInvoice_SelectDashboardDisplayByDebtorDate_PaymentScheduleModelList)

			Next
			' One change notice is raised for the whole list after all rows are loaded.
			RaisePropertyChanged(NameOf(VmList))
		End If
		' This runs even when the reply failed, so the current record is reset to the first row.
		RefreshCollectionList(SetCurrentRecordEnum.First)
	End Function
End Class
