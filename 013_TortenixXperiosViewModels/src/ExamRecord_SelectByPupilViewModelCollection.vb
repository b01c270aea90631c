' Holds the exam records for one pupil, requested through ExamRecordProxy.SelectByPupilAsync and
' shown as one view model per returned model. Every fetch goes through LoadListAsync, which
' replaces VmList only when the reply reports success. It then refreshes the list so the first
' record is current. The reply itself is returned so callers can inspect its outcome.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class ExamRecord_SelectByPupilViewModelCollection
	Inherits ListBaseViewModelCollection(Of ExamRecord_SelectByPupilViewModel)

	Public Sub New()
	End Sub

	Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

		' This constructor records only a container: it clears both parent links and marks the
		' list as not a dependency.
		MyBase.ParentUpdateableViewModel = Nothing
		MyBase.ParentViewModel = Nothing
		MyBase.IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel

		Call InitialiseViewModel()
		Call DefineMenuToolBar()
	End Sub

	Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
		MyBase.New()

		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		If ParentViewModel Is Nothing = True Then
			Me.ParentViewModel = ParentUpdateableViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.ParentContainerViewModel = ParentContainerViewModel

		Call InitialiseViewModel()
		Call DefineMenuToolBar()
	End Sub

	Public Function Add(ByVal ExamRecord_SelectByPupilModel As Models.ExamRecord_SelectByPupilModel) As ExamRecord_SelectByPupilViewModel

		Return New ExamRecord_SelectByPupilViewModel(Me, True) With {.ItemModel = ExamRecord_SelectByPupilModel}

	End Function

	Public Async Function GetItemsAsync(ByVal PupilID As Guid) As Task(Of ServerModelListReplyContext(Of Models.ExamRecord_SelectByPupilModel))

		Dim ServerReply As ServerModelListReplyContext(Of Models.ExamRecord_SelectByPupilModel) = Await New DataProxy.ExamRecordProxy(UseMaster, False).SelectByPupilAsync(PupilID)
		Await LoadListAsync(ServerReply)
		' The reply is returned even when Success is False, so the caller must check it.
		Return ServerReply

	End Function

	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Models.ExamRecord_SelectByPupilModel)) As Task

		If ServerReply.Success = True Then
			VmList.Clear()
			For Each BvmItem As Models.ExamRecord_SelectByPupilModel In ServerReply.ModelList
				' Items are created and their data loaded one at a time in server order, and each
				' appends itself to VmList through its constructor.
				Await (New ExamRecord_SelectByPupilViewModel(Me, True) With {.ItemModel = BvmItem}).InitialiseDataloadAsync
			Next
			RaisePropertyChanged("vmList")
		End If
		RefreshCollectionList(DataEnums.SetCurrentRecordEnum.FirstRecord)

	End Function

End Class
