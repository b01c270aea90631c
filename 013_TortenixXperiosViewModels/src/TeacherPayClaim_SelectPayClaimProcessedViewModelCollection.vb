' Fetches one teacher's processed pay claims for a pay claim date from the server and shows them
' as a list of item view models. GetItemsAsync gets the reply and LoadListAsync rebuilds the list
' from it. The reply is returned so the caller can check whether it succeeded. Each constructor
' sets the parent links before InitialiseViewModel runs.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class TeacherPayClaim_SelectPayClaimProcessedViewModelCollection
	Inherits ListBaseViewModelCollection(Of TeacherPayClaim_SelectPayClaimProcessedViewModel)

#Region "CONST CONSTRUCTOR"

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Used when the collection sits directly under a container, with no updateable parent and not
	''' marked as a dependency.
	''' </summary>
	Public Sub New(ParentContainerViewModel As IContainerViewModel)
		ParentUpdateableViewModel = Nothing
		Me.ParentViewModel = Nothing
		MyBase.IsDependancyViewModel = False
		MyBase.ParentContainerViewModel = ParentContainerViewModel

		InitialiseViewModel()
	End Sub

	Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		' When no separate parent view model is given, the updateable parent is also used as the
		' parent view model.
		Me.ParentViewModel = If(ParentViewModel Is Nothing, ParentUpdateableViewModel, ParentViewModel)
		MyBase.ParentContainerViewModel = ParentContainerViewModel

		InitialiseViewModel()
	End Sub

#End Region

#Region "CONST ADD CHILD"

	''' <summary>
	''' Wraps a model that is already loaded in a new child view model owned by this collection,
	''' without calling the server.
	''' </summary>
	Public Function Add(TeacherPayClaim_SelectPayClaimProcessedModel As TeacherPayClaim_SelectPayClaimProcessedModel) As TeacherPayClaim_SelectPayClaimProcessedViewModel
		Dim TeacherPayClaim_SelectPayClaimProcessedViewModel As New TeacherPayClaim_SelectPayClaimProcessedViewModel(Me, True) With {
			.ItemModel = TeacherPayClaim_SelectPayClaimProcessedModel
		}
		Return TeacherPayClaim_SelectPayClaimProcessedViewModel
	End Function

#End Region

#Region "DATA RETRIEVAL"

	Public Async Function GetItemsAsync(TeacherID As Guid, PayClaimDate As Date) As Task(Of ServerModelListReplyContext(Of TeacherPayClaim_SelectPayClaimProcessedModel))
		Dim ServerReply As ServerModelListReplyContext(Of TeacherPayClaim_SelectPayClaimProcessedModel) = Await New TeacherPayClaimProxy(MyBase.UseMaster, False).SelectPayClaimProcessedAsync(TeacherID, PayClaimDate)

		Await LoadListAsync(ServerReply)
		Return ServerReply
	End Function

	Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TeacherPayClaim_SelectPayClaimProcessedModel)) As Task
		If ServerReply.Success Then
			' The list is cleared only on success, so a failed reply leaves the previous items in
			' place.
			MyBase.VmList.Clear()

			For Each TeacherPayClaim_SelectPayClaimProcessedModel In ServerReply.ModelList
				' Items are set up one at a time, in the order the server returned them.
				Await New TeacherPayClaim_SelectPayClaimProcessedViewModel(Me, True) With {.ItemModel = TeacherPayClaim_SelectPayClaimProcessedModel}.InitialiseDataloadAsync()
			Next

			RaisePropertyChanged(NameOf(VmList))
		End If

		' Runs whether or not the reply succeeded, and selects the first record.
		RefreshCollectionList(DataEnums.SetCurrentRecordEnum.FirstRecord)
	End Function

#End Region

End Class
