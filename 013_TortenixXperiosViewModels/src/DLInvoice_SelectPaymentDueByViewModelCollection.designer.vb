Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class DLInvoice_SelectPaymentDueByViewModelCollection
	Inherits ListBaseViewModelCollection(Of DLInvoice_SelectPaymentDueByViewModel)

#Region "Constructors"

	Public Sub New()
	End Sub

	Public Sub New(ParentContainerViewModel As IContainerViewModel)
		Me.ParentUpdateableViewModel = Nothing
		Me.ParentViewModel = Nothing
		MyBase.IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel

		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = ParentUpdateableViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.ParentContainerViewModel = ParentContainerViewModel

		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

#End Region

#Region "Public Functions"
	Public Function Add(ByVal DLInvoice_SelectPaymentDueByModel As DLInvoice_SelectPaymentDueByModel) As DLInvoice_SelectPaymentDueByViewModel
		Return (New DLInvoice_SelectPaymentDueByViewModel(Me, True) With {.ItemModel = DLInvoice_SelectPaymentDueByModel})
	End Function

	'Returns the DLInvoice_SelectPaymentDueByModels for the list of model values returned by DLInvoice_SelectPaymentDueBy
	Public Async Function GetItemsAsync(ByVal TransID As Guid) As Task(Of ServerModelListReplyContext(Of DLInvoice_SelectPaymentDueByModel))

		Dim ServerReply = Await New DLInvoiceProxy(MyBase.UseMaster, False).SelectPaymentDueByAsync(TransID)

		Await LoadListAsync(ServerReply)

		Return ServerReply

	End Function

	'Populates the view model collection
	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of DLInvoice_SelectPaymentDueByModel)) As Task

		If ServerReply Is Nothing Then Throw New ArgumentNullException("isNull", "LoadListAsync - ServerReply == nothing")
		If ServerReply.Success Then
			MyBase.VmList.Clear()
			For Each DLInvoice_SelectPaymentDueByModel As DLInvoice_SelectPaymentDueByModel In ServerReply.ModelList

				'NOTE WE NEED TO SET THE DLInvoice_SelectPaymentDueByModel PROPERTY OF THE ITEM VIEW MODEL QUICK AS THIS IS USED IN 
				'DERIVATIVE CLASSES TO DETERMINE IF THE ITEM CONTAINS AN ITEM OF THE LIST EG MainAccountModel
				Await (New DLInvoice_SelectPaymentDueByViewModel(Me, True) With {.ItemModel = DLInvoice_SelectPaymentDueByModel}).InitialiseDataloadAsync()

			Next

			Me.RaisePropertyChanged("vmList")

		End If

		'Select the start of the list
		RefreshCollectionList()
	End Function
#End Region	

End Class  'DLInvoice_SelectPaymentDueByViewModelCollection
