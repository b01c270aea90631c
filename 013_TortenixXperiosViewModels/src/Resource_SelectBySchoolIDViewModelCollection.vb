


Public Class Resource_SelectBySchoolIDViewModelCollection
       Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of Resource_SelectBySchoolIDViewModel)


	Public Sub New()
		MyBase.New
		
	End Sub


	Public Sub New(ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel)
		
		'Inialise with last knwon reference - use the container, as it will manage persistance
		ParentUpdateableViewModel = Nothing
		ParentViewModel = Nothing
		' This constructor leaves both parents unset and does not mark the collection as a
		' dependency.
		IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel
		
		'Initialise view model (if not initialised)
		InitialiseViewModel
		
		'Add toolbar
		DefineMenuToolBar
		
	End Sub


       Public Sub New(ByVal ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel, ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing)

           'Initialise with last knwon reference - use the container, as it will manage persistance
           Me.ParentUpdateableViewModel = ParentUpdateableViewModel
           ' When no separate parent view model is given, the updateable parent serves as both
           ' parents.
           If (ParentViewModel Is Nothing) Then
               Me.ParentViewModel = ParentUpdateableViewModel
           Else
               Me.ParentViewModel = ParentViewModel
           End If
           Me.ParentContainerViewModel = ParentContainerViewModel

           'Initialise view model (if not initialised)
           InitialiseViewModel()

           'Add toolbar
           DefineMenuToolBar()

       End Sub


	
	Public Function Add(ByVal Resource_SelectBySchoolIDModel As Tortenix.Xperios.Models.Resource_SelectBySchoolIDModel) As Resource_SelectBySchoolIDViewModel
		Return (New Resource_SelectBySchoolIDViewModel(Me, True) With { _
			.ItemModel = Resource_SelectBySchoolIDModel _
		})
	End Function

	'Load the collection with dataload parameters 
       Public Async Function GetItemsAsync(ByVal SchoolID As System.Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Resource_SelectBySchoolIDModel))
		
		Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Resource_SelectBySchoolIDModel) 
		ServerReply = Await (New Tortenix.Xperios.DataProxy.ResourceProxy(Me.UseMaster, False)).SelectBySchoolIDAsync(SchoolID)
		
		Await LoadListAsync(ServerReply)
		' The reply goes back to the caller so it can check Success, because a failed reply
		' leaves the list unchanged.
		Return ServerReply
		
	End Function


	'Load the collection from the server collection context
       Private Async Function LoadListAsync(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.Resource_SelectBySchoolIDModel)) As Task
		
		'Evaluate result context
		If ServerReply.Success = True Then
			'Clear our selection list
			VmList.Clear()
			
			'Iterate our returned items
			For Each X As Tortenix.Xperios.Models.Resource_SelectBySchoolIDModel In ServerReply.ModelList
				
				Dim NewX As New Resource_SelectBySchoolIDViewModel(Me, True)
				NewX.ItemModel = X
				' Each entry's data load is awaited before the next entry is created, so
				' entries are prepared one at a time in server order.
				Await NewX.InitialiseDataloadAsync
				
			Next
			
			'Refresh our view model list
			RaisePropertyChanged("vmList")
		End If
		
		' This runs even when the reply failed, so the current selection is refreshed while
		' the list keeps its previous entries.
		RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.SearchIfIsNothing)
		
	End Function
	
End Class
