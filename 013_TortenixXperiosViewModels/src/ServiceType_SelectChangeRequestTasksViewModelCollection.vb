' Fetches a user's change request task rows from the server and presents them as a list of item
' view models. GetItemsAsync calls the service type proxy, then LoadListAsync rebuilds the list
' from the reply and moves the current record to the first one. Each non-default constructor sets
' the parent links before calling InitialiseViewModel and then DefineMenuToolBar.
Imports System.Collections.Generic
Imports System.Collections.Immutable
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class ServiceType_SelectChangeRequestTasksViewModelCollection
	Inherits ListBaseViewModelCollection(Of ServiceType_SelectChangeRequestTasksViewModel)

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ParentContainerViewModel As IContainerViewModel)

		' With only a container parent, the collection has no updateable parent and is not marked
		' as a dependency view model.
		Me.ParentUpdateableViewModel = Nothing
		Me.ParentViewModel = Nothing
		IsDependancyViewModel = False

		Me.ParentContainerViewModel = ParentContainerViewModel

		InitialiseViewModel()

		DefineMenuToolBar()

	End Sub

	Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)

		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		' When no separate ParentViewModel is passed, the updateable parent also serves as
		' ParentViewModel.
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = ParentUpdateableViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.ParentContainerViewModel = ParentContainerViewModel

		InitialiseViewModel()

		DefineMenuToolBar()

	End Sub

	Public Overloads Function Add(ServiceType_SelectChangeRequestTasksModel As Models.ServiceType_SelectChangeRequestTasksModel) As ServiceType_SelectChangeRequestTasksViewModel

		Return New ServiceType_SelectChangeRequestTasksViewModel(Me, True) With {.ItemModel = ServiceType_SelectChangeRequestTasksModel}

	End Function

	Public Async Function GetItemsAsync(UserID As Guid) As Task(Of ServerModelListReplyContext(Of ServiceType_SelectChangeRequestTasksModel))

		Dim ServerReply As ServerModelListReplyContext(Of ServiceType_SelectChangeRequestTasksModel)

		ServerReply = Await New DataProxy.ServiceTypeProxy(UseMaster, False).SelectChangeRequestTasksAsync(UserID)

		Await LoadListAsync(ServerReply)

		' The reply is returned even after loading, so callers can check Success themselves.
		Return ServerReply

	End Function

	Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ServiceType_SelectChangeRequestTasksModel)) As Task

		' On a failed reply the existing rows are kept, because the clear and reload are skipped.
		If ServerReply.Success = True Then


			'clear the list of existing records
			VmList.Clear()

			For Each ServiceType_SelectChangeRequestTasksModel In ServerReply.ModelList

				' Models are wrapped one at a time in reply order, and each data load finishes
				' before the next row starts.
				Await New ServiceType_SelectChangeRequestTasksViewModel(Me, True) With {.ItemModel = ServiceType_SelectChangeRequestTasksModel}.InitialiseDataloadAsync

			Next

			RaisePropertyChanged(NameOf(vmList))

		End If

		' This runs on failure too, so the current record is reset to the first row either way.
		RefreshCollectionList(SetCurrentRecordEnum.First)

	End Function

End Class
