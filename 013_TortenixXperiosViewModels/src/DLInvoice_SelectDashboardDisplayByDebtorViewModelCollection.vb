Option Explicit On
Option Strict On
Imports Tortenix.Xperios.Models

Public Class DLInvoice_SelectDashboardDisplayByDebtorViewModelCollection
	Inherits ListBaseViewModelCollection(Of DLInvoice_SelectDashboardDisplayByDebtorViewModel)

	Public Sub New()
		MyBase.New
	End Sub

	''' <summary>
	''' Create a Container with the provided ContainerViewModel.
	''' </summary>
	Public Sub New(ParentContainerViewModel As IContainerViewModel)
		MyBase.New
		' A container list has no parent view models and is not a dependency list.
		Me.ParentUpdateableViewModel = Nothing
		Me.ParentViewModel = Nothing
		Me.IsDependancyViewModel = False

		Me.ParentContainerViewModel = ParentContainerViewModel
		Me.InitialiseViewModel
	End Sub

	''' <summary>
	''' Create a Dependency list with the provided ParentUpdateableViewModel and a ContainerViewModel.
	''' </summary>
	Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
		MyBase.New
		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		' When no ParentViewModel is given, it falls back to ParentUpdateableViewModel.
		Me.ParentViewModel = If(ParentViewModel Is Nothing, ParentUpdateableViewModel, ParentViewModel)

		Me.ParentContainerViewModel = ParentContainerViewModel
		Me.InitialiseViewModel
	End Sub


	''' <summary>
	''' Create a new viewmodel for the provided model
	''' </summary>
	Public Function Add(ByVal DLInvoice_SelectDashboardDisplayByDebtorModel As DLInvoice_SelectDashboardDisplayByDebtorModel) As DLInvoice_SelectDashboardDisplayByDebtorViewModel
		' Instantiate the viewmodel
		Return New DLInvoice_SelectDashboardDisplayByDebtorViewModel(Me, True) With {
				.ItemModel = DLInvoice_SelectDashboardDisplayByDebtorModel
			}
	End Function


	''' <summary>
	''' Gets the invoice dashboard display items for the debtor
	''' </summary>
	Public Async Function GetItemsAsync(ByVal Debtor As System.Guid) As Task(Of Core.ServerModelListReplyContext(Of DLInvoice_SelectDashboardDisplayByDebtorModel))

		' Start the server query and get the model list reply
		Dim ServerReply = Await New Xperios.DataProxy.DLInvoiceProxy(Me.UseMaster, False).SelectDashboardDisplayByDebtorAsync(Debtor)

		' Load the main list
		Await LoadListAsync(ServerReply)

		' Return the full server reply
		Return ServerReply
	End Function

	''' <summary>
	''' Overload the LoadListAsync to also load the defined foreign list
	''' </summary>
	Private Overloads Async Function LoadListAsync(ByVal ServerReply As Core.ServerModelListReplyContext(Of DLInvoice_SelectDashboardDisplayByDebtorModel)) As Task
		' If success clear the current viewmodel list
		' Failure Return (Leave the original list)
		If ServerReply.Success Then
			' The list is cleared only after a successful reply, so a failed call leaves the items
			' already shown in place.
			VmList.Clear()
		Else
			' A failed reply still sends a ping refresh before leaving, the same signal as the
			' success path at the end.
			RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.ping)
			Exit Function
		End If
		' Now add each viewmodel to it.
		For Each ItemModel As DLInvoice_SelectDashboardDisplayByDebtorModel In ServerReply.ModelList
			Dim VM = New DLInvoice_SelectDashboardDisplayByDebtorViewModel(Me, True) With
				{
					.ItemModel = ItemModel
				}
			' The item finishes its own data load before its sub-lists are attached and filled.
			Await VM.InitialiseDataloadAsync()
			' This collection is passed as the sub-lists' ParentViewModel, so each sub-list's
			' parent is this list rather than the outer updateable view model.
			VM.DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModelCollection = New DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me)
			Await VM.DLInvoice_SelectDashboardDisplayByDebtor_TransTypeViewModelCollection.LoadListAsync(ItemModel.DLInvoice_SelectDashboardDisplayByDebtor_TransTypeModelList)
			VM.DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModelCollection = New DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModelCollection(Me.ParentUpdateableViewModel, Me.ParentContainerViewModel, Me)
			Await VM.DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleViewModelCollection.LoadListAsync(ItemModel.DLInvoice_SelectDashboardDisplayByDebtor_PaymentScheduleModelList)
		Next
		' Change notice is raised once after all items load, not per item.
		RaisePropertyChanged(NameOf(VmList))

		RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.ping)

	End Function
End Class
