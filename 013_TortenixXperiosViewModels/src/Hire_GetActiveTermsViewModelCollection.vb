Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core

Public Class Hire_GetActiveTermsViewModelCollection
	Inherits ListBaseViewModelCollection(Of Hire_GetActiveTermsViewModel)
#Region " Constructor Logic "

	Public Sub New()
	End Sub

	''' <summary> 
	''' Parameterized constructor, which defines the "parent" <see cref="IContainerViewModel"/> 
	''' </summary>
	''' <param name="ParentContainerViewModel">Parent <see cref="IContainerViewModel"/></param> 

	Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
		' With only a container parent, there is no updateable or in-context parent, and this
		' view model is not a dependency.
		ParentUpdateableViewModel = Nothing
		Me.ParentViewModel = Nothing
		MyBase.IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	''' <summary> 
	''' Parameterized constructor, which defines the "parent" <see cref="IContainerViewModel"/> and "parent" <see cref="IUpdateableViewModel"/> 
	''' </summary>
	''' <param name="ParentUpdateableViewModel">Parent <see cref="IUpdateableViewModel"/> which will notify of changes</param> 
	''' <param name="ParentContainerViewModel">Parent <see cref="IContainerViewModel"/> which is used to host the selector</param> 
	''' <param name="ParentViewModel">Optional Parent <see cref="IUpdateableViewModel"/> which is defined when the Selector should use this view model as the in context ParentViewModel (as opposed to self)</param> 

	Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
									ByVal ParentContainerViewModel As IContainerViewModel,
									Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		' When no separate in-context parent is given, the updateable parent also serves as
		' the in-context parent.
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


#Region " Public Methods "
	''' <summary>
	''' Return an instance of the ViewModel template within the collection
	''' </summary>
	''' <param name="Hire_GetActiveTermsModel">A populated data Model</param>
	''' <returns>An instance of the ViewModel with the data Model attached</returns>
	''' <remarks>This function is primarily used when a set of ViewModels are loaded from the database server</remarks>

	Public Overloads Function Add(Hire_GetActiveTermsModel As Hire_GetActiveTermsModel) As Hire_GetActiveTermsViewModel

		'Return a new instance of the ViewModel (without actually loading the record from the database)
		Dim NewItem As Hire_GetActiveTermsViewModel
		NewItem = New Hire_GetActiveTermsViewModel(Me, True) With {.ItemModel = Hire_GetActiveTermsModel}
		Return NewItem

	End Function

#End Region

	Public Async Function GetItemsAsync(HireID As Guid, AcademicYearTerm As System.Guid) As Task(Of Core.ServerModelListReplyContext(Of Models.Hire_GetActiveTermsModel))
		Dim ServerReply As ServerModelListReplyContext(Of Models.Hire_GetActiveTermsModel)

		ServerReply = Await New DataProxy.HireProxy(UseMaster, False).GetActiveTermsAsync(HireID, AcademicYearTerm)
		Await LoadListAsync(ServerReply)

		' The reply is returned whether or not it succeeded, so callers must check Success
		' themselves.
		Return ServerReply
	End Function

	Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Models.Hire_GetActiveTermsModel)) As Task
		If ServerReply.Success Then
			' The list is cleared only after a successful reply, so a failed call leaves the
			' earlier items in place.
			VmList.Clear()
			For Each Item As Models.Hire_GetActiveTermsModel In ServerReply.ModelList
				Dim NewItem As New Hire_GetActiveTermsViewModel(Me, True) With {.ItemModel = Item}
				' Each item finishes its own data load before the next is created, so the
				' items load one after another rather than in parallel.
				Await NewItem.InitialiseDataloadAsync()
			Next
			RaisePropertyChanged("vmList")
		End If
		' Runs even when the server call fails, so a failed load keeps the previous list and
		' still moves the current record to the first entry.
		RefreshCollectionList(SetCurrentRecordEnum.First)
	End Function

End Class
