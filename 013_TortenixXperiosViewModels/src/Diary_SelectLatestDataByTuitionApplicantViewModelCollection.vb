' Wraps the Diary_SelectLatestDataByTuitionApplicantModel records fetched for one owner Guid, each
' one shown through its own item view model. The constructors set the parent links and then call
' InitialiseViewModel and DefineMenuToolBar, in that order. GetItemsAsync gets the data from
' DiaryProxy and passes the reply to LoadListAsync, which rebuilds VmList and then sets the
' current record.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' ViewModel collection class that holds a strongly typed collection of Diary_SelectLatestDataByTuitionApplicantModel objects. Inherits from ListBaseViewModelCollection of type Diary_SelectLatestDataByTuitionApplicantViewModel.
''' </summary>
Public Class Diary_SelectLatestDataByTuitionApplicantViewModelCollection
	Inherits ListBaseViewModelCollection(Of Diary_SelectLatestDataByTuitionApplicantViewModel)

#Region "Constructors"
	''' <summary>
	''' Sets no parent links and does not call InitialiseViewModel or DefineMenuToolBar.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Both parent references are cleared and the collection is not marked as a dependency, so only
	''' the container is linked.
	''' </summary>
	Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
		ParentUpdateableViewModel = Nothing
		ParentViewModel = Nothing
		IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		' When no separate parent is passed, the updateable parent is used for both, so New(a, c)
		' leaves ParentViewModel = a.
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

#Region "Add"
	Public Shadows Function Add(ByVal Diary_SelectLatestDataByTuitionApplicantModel As Diary_SelectLatestDataByTuitionApplicantModel) As Diary_SelectLatestDataByTuitionApplicantViewModel
		' The item is created with this collection as its owner, and its model is set after
		' construction.
		Dim DiarySLDByTuitionAppVM As New Diary_SelectLatestDataByTuitionApplicantViewModel(Me, True)
		DiarySLDByTuitionAppVM.ItemModel = Diary_SelectLatestDataByTuitionApplicantModel
		Return DiarySLDByTuitionAppVM
	End Function
#End Region

#Region "Load"
	''' <summary>
	''' Loads a Diary_SelectLatestDataByTuitionApplicantViewModelCollection with Diary_SelectLatestDataByTuitionApplicantModel objects as defined by the passed arguments. 
	''' </summary>
	''' <param name="Owner">Parameter(s) used to define the Diary_SelectLatestDataByTuitionApplicantModel objects to load into the Diary_SelectLatestDataByTuitionApplicantViewModelCollection </param>
	Public Async Function GetItemsAsync(ByVal Owner As Guid) As Task(Of ServerModelListReplyContext(Of Diary_SelectLatestDataByTuitionApplicantModel))

		Dim ServerReply As ServerModelListReplyContext(Of Diary_SelectLatestDataByTuitionApplicantModel) = Await New DiaryProxy(UseMaster, False).SelectLatestDataByTuitionApplicantAsync(Owner)
		Await LoadListAsync(ServerReply)

		' The reply is returned even when Success is False, so the caller can check for failure.
		Return ServerReply

	End Function

	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Diary_SelectLatestDataByTuitionApplicantModel)) As Task

		If ServerReply.Success Then

			' The list is cleared only after a successful reply, so a failed call leaves the
			' earlier items in place.
			VmList.Clear()
			For Each Model As Diary_SelectLatestDataByTuitionApplicantModel In ServerReply.ModelList
				' Each item is awaited through InitialiseDataloadAsync before the next is created,
				' so items load one at a time.
				Await (New Diary_SelectLatestDataByTuitionApplicantViewModel(Me, True) With {.ItemModel = Model}).InitialiseDataloadAsync()
			Next
			RaisePropertyChanged(NameOf(vmList))

		End If

		' Runs whether or not the reply succeeded, and sets the first record as current.
		RefreshCollectionList(SetCurrentRecordEnum.First)

	End Function

#End Region

End Class
