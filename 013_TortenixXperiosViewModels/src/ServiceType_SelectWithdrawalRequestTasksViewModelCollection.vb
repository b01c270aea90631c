' Fetches a user's withdrawal request task rows through a service proxy and holds them as item
' view models. GetItemsAsync makes the call and passes the reply to LoadListAsync, which clears
' the list and wraps each returned model only on success, then refreshes the view. Each
' constructor sets parent links before InitialiseViewModel and DefineMenuToolBar.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ServiceType_SelectWithdrawalRequestTasksViewModelCollection : Inherits ListBaseViewModelCollection(Of ServiceType_SelectWithdrawalRequestTasksViewModel)
	Public Sub New()
		MyBase.New
	End Sub
	''' <summary>
	''' With no updateable parent, both parent links are cleared and the collection is not a
	''' dependency view model.
	''' </summary>
	Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
		Me.ParentUpdateableViewModel = Nothing
		Me.ParentViewModel = Nothing
		MyBase.IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel

		InitialiseViewModel
		DefineMenuToolBar
	End Sub
	Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel=Nothing)
		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		' An omitted ParentViewModel falls back to the updateable parent.
		If (ParentViewModel Is Nothing) Then
			Me.ParentViewModel = ParentUpdateableViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If

		Me.ParentContainerViewModel = ParentContainerViewModel

		InitialiseViewModel
		DefineMenuToolBar
	End Sub

	Public Function Add(ByVal ServiceType_SelectWithdrawalRequestTasksModel As ServiceType_SelectWithdrawalRequestTasksModel) As ServiceType_SelectWithdrawalRequestTasksViewModel
		Return New ServiceType_SelectWithdrawalRequestTasksViewModel(Me, True) With {.ItemModel = ServiceType_SelectWithdrawalRequestTasksModel}
	End Function

	Public Async Function GetItemsAsync(ByVal UserID As Guid) As Task(Of ServerModelListReplyContext(Of ServiceType_SelectWithdrawalRequestTasksModel))
		Dim mServerReply As ServerModelListReplyContext(Of ServiceType_SelectWithdrawalRequestTasksModel) = Await (New ServiceTypeProxy(Me.UseMaster, False)).SelectWithdrawalRequestTasksAsync(UserID)
		Await LoadListAsync(mServerReply)

		' Returned unchanged so the caller can check Success.
		Return mServerReply
	End Function
	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ServiceType_SelectWithdrawalRequestTasksModel)) As Task
		If (ServerReply.Success) Then
			' Only reached on success, so a failed reply keeps the old items.
			Me.VmList.Clear

			For Each ItemModel As ServiceType_SelectWithdrawalRequestTasksModel In ServerReply.ModelList
				' Each item's load is awaited before the next, so items initialise one at a time
				' in server order.
				Await (New ServiceType_SelectWithdrawalRequestTasksViewModel(Me, True) With {.ItemModel = ItemModel}).InitialiseDataloadAsync
			Next

			RaisePropertyChanged("vmList")
		End If

		' Runs even on a failed reply, selecting the last record.
		Me.RefreshCollectionList(SetCurrentRecordEnum.Last)
	End Function

End Class
