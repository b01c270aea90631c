' Loads the tuition applicant validation list from the server proxy into a collection of list view
' models. GetItemsAsync fetches the reply and passes it to LoadListAsync, which rebuilds the items
' only when the reply succeeded. The constructors set the parent links before calling
' InitialiseViewModel and then DefineMenuToolBar.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Constants.Enums
Imports Tortenix.Core.DataEnums

Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Public Class TuitionApplicant_SelectValidationListViewModelCollection
	Inherits ListBaseViewModelCollection(Of TuitionApplicant_SelectValidationListViewModel)
	
	Public Sub New()
		
	End Sub
	
	''' <summary>
	''' Standalone use: there is no updateable parent, and the collection is marked as not a
	''' dependency view model.
	''' </summary>
	Public Sub New(ParentContainerViewModel As IContainerViewModel)
		
		Me.ParentUpdateableViewModel = Nothing
		Me.ParentViewModel = Nothing
		MyBase.IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
		DefineMenuToolBar()
		
	End Sub
	
	Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
		
		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		' When no separate parent is passed, the updateable parent also serves as ParentViewModel.
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = ParentUpdateableViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
		DefineMenuToolBar()
		
	End Sub
	
	'Adds a single model as a VM to the collection
	Public Function Add(TuitionApplicant_SelectValidationListModel As TuitionApplicant_SelectValidationListModel) As TuitionApplicant_SelectValidationListViewModel
		
		Return New TuitionApplicant_SelectValidationListViewModel(Me, True) With {.ItemModel = TuitionApplicant_SelectValidationListModel}
		
	End Function
	
	Public Async Function GetItemsAsync() As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectValidationListModel))
		
		Dim ServerReply = Await New TuitionApplicantProxy(UseMaster, False).SelectValidationListAsync()
		
		Await LoadListAsync(ServerReply)
		
		' Returns the raw reply so callers can check Success or read ModelList themselves.
		Return ServerReply
		
	End Function
	
	Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TuitionApplicant_SelectValidationListModel)) As Task
		
		' A failed reply leaves the existing items untouched rather than clearing them.
		If ServerReply.Success = True Then
			
			VmList.Clear()
			
			For Each item In ServerReply.ModelList
				
				' Items are initialised one at a time, each awaited before the next is created.
				Await New TuitionApplicant_SelectValidationListViewModel(Me, True) With {.ItemModel = item}.InitialiseDataloadAsync()
				
			Next
			
			RaisePropertyChanged("vmList")
			
		End If
		
		' Runs whether or not the load succeeded, so the selection resets to the first record
		' either way.
		RefreshCollectionList(SetCurrentRecordEnum.ForceFirstRecord)	'this is generally always expected
		
	End Function
	
End Class
