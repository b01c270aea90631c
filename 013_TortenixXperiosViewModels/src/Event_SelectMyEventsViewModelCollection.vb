' Holds the event rows for one teacher and academic year, fetched through the event proxy and
' wrapped as one view model per server model. GetItemsAsync fetches the rows, and LoadListAsync
' rebuilds VmList only on a successful reply. Whether the reply succeeds or fails, loading ends by
' refreshing the list to its first record. The constructors differ only in which parent view
' models they record before initialisation.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class Event_SelectMyEventsViewModelCollection
	Inherits ListBaseViewModelCollection(Of Event_SelectMyEventsViewModel)

	Public Sub New()
	End Sub

	Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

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
			' An omitted ParentViewModel defaults to the updateable parent.
			Me.ParentViewModel = ParentUpdateableViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.ParentContainerViewModel = ParentContainerViewModel

		Call InitialiseViewModel()
		Call DefineMenuToolBar()
	End Sub

	Public Function Add(ByVal Event_SelectMyEventsModel As Models.Event_SelectMyEventsModel) As Event_SelectMyEventsViewModel

		' The item's constructor attaches it to VmList, and the With initializer sets the model
		' afterwards.
		Return New Event_SelectMyEventsViewModel(Me, True) With {.ItemModel = Event_SelectMyEventsModel}

	End Function

	Public Async Function GetItemsAsync(ByVal TeacherID As Guid, ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of Models.Event_SelectMyEventsModel))

		Dim ServerReply As ServerModelListReplyContext(Of Models.Event_SelectMyEventsModel) = Await New DataProxy.EventProxy(UseMaster, False).SelectMyEventsAsync(TeacherID, AcademicYear)
		Await LoadListAsync(ServerReply)
		Return ServerReply

	End Function

	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Models.Event_SelectMyEventsModel)) As Task

		If ServerReply.Success = True Then
			' On failure the existing rows are kept; on success an empty ModelList leaves VmList
			' empty.
			VmList.Clear()
			For Each BvmItem As Models.Event_SelectMyEventsModel In ServerReply.ModelList
				Await (New Event_SelectMyEventsViewModel(Me, True) With {.ItemModel = BvmItem}).InitialiseDataloadAsync
			Next
			RaisePropertyChanged("vmList")
		End If
		RefreshCollectionList(DataEnums.SetCurrentRecordEnum.FirstRecord)

	End Function

End Class
