Imports Tortenix.Core.Data
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.Logging
Imports Tortenix.Core.Messaging
Imports Tortenix.Core.Models
Imports Tortenix.Core.Search
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Zendevio.Models
Imports Zendevio.DataProxy
Imports Tortenix.Core.SearchParams

Public Class ZendevioPostViewModelCollection
	Inherits ListBaseViewModelCollection(Of ZendevioPostViewModel)

    Public Sub New()
        MyBase.New()
    End Sub

	Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

		MyBase.IsDependancyViewModel = IsDependancyViewModel

		'Need to keep track of the container viewmodel to show modal dialogs
		Me.ParentContainerViewModel = ParentContainerViewModel

		InitialiseViewModel()

		DefineMenuToolBar()

	End Sub

#Region "Collection Properties"

    Public Sub IncrementUpdateStages()
		If Not ParentUpdateableViewModel Is Nothing Then
			If Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
				ParentUpdateableViewModel.UpdateStages += 1
			End If
		End If
	End Sub

	Public Shared ReadOnly Property ZendevioPostViewModelCollection_DesignMode As ZendevioPostViewModelCollection
		Get
			Dim _ViewModelCollection = New ZendevioPostViewModelCollection

			_ViewModelCollection.vmList.Add(ZendevioPostViewModel.ZendevioPostViewModel_DesignMode)

			Return _ViewModelCollection

		End Get
	End Property

#End Region

#Region "Collection Methods"

	Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)


		Dim _ServerReply As ServerReplyContext = New ServerReplyContext

		'Persist the changed objectstates
		Dim _ZendevioPostProxy As ZendevioPostProxy = New ZendevioPostProxy(Me.UseMaster)
		Dim _ZendevioPostModelListToUpdate As List(Of ZendevioPostModel) = (From ZendevioPostViewModel In Me.vmList Where ZendevioPostViewModel.ItemModelBase IsNot Nothing AndAlso ZendevioPostViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select ZendevioPostViewModel.ItemModel).ToList

		If _ZendevioPostModelListToUpdate.Count > 0 Then
			_ServerReply = Await _ZendevioPostProxy.UpdateZendevioPostListAsync(_ZendevioPostModelListToUpdate)

			For Each _ZendevioPostViewModel In (From ZendevioPostViewModelItem In Me.vmList Where ZendevioPostViewModelItem.ItemModelBase IsNot Nothing AndAlso ZendevioPostViewModelItem.ItemModelBase.WasAddedOrModifiedOrDeleted())
				_ServerReply = Await _ZendevioPostViewModel.AfterUpdateUserCodeAsync()
				If Not _ServerReply.Success Then
					'An error occurred updating the object
					Return _ServerReply
				End If
			Next

			'Copy the update stages
			If Not Me.ParentUpdateableViewModel Is Nothing Then Me.ParentUpdateableViewModel.UpdateProgress += 1
		End If

		'Update the lists last
		For Each _ZendevioPostViewModel In Me.vmList
			_ServerReply = Await _ZendevioPostViewModel.AfterUpdateProcessUserCodeAsync
			If Not _ServerReply.Success Then

				'An error occurred updating the object
                _ZendevioPostViewModel.Modified = False
                Return _ServerReply

            End If

		Next

		For Each _ZendevioPostViewModel In (From ZendevioPostItemModel In Me.vmList Where ZendevioPostItemModel.ItemModelBase IsNot Nothing AndAlso ZendevioPostItemModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList

			'Make sure that the originalvalues are updated with the current values
			_ZendevioPostViewModel.ItemModel.AcceptAllChanges()

			'Remove the deleted models from the collection.
			If _ZendevioPostViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then Me.vmList.Remove(_ZendevioPostViewModel)

		Next

		Return _ServerReply
	End Function    'UpdateListAsync

	Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
		Return Await Task.FromResult(True)
	End Function

	Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

		'Get the selected row
		Dim ZendevioPostProxy As ZendevioPostProxy = New ZendevioPostProxy(Me.UseMaster)
		Dim ServerReply As ServerModelReplyContext(Of ZendevioPostModel) = Await ZendevioPostProxy.GetZendevioPostAsync(ID)

		If ServerReply.Success Then

			If Not ServerReply.Model Is Nothing Then

				'Clear the cache of records as it would have been modified
				Me.VmList.Clear()

				Await (New ZendevioPostViewModel(Me, True, ServerReply.Model, Nothing, True)).InitialiseDataloadAsync()

				'need to load the collection of guid to the lookups
				If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync

				'Reset the current object to the first item in the list
				Me.RefreshCollectionList(SetCurrentRecordEnum.AtPosition)

				'Refresh the view model
				Me.RaisePropertyChanged("vmList")
				Me.RaisePropertyChanged("vmFilteredList")

			End If

		End If

		Return ServerReply

	End Function

	Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
		Dim _ServerReply As ServerReplyContext

		'Get the selected row
		Using ZendevioPostProxy As ZendevioPostProxy = New ZendevioPostProxy(Me.UseMaster)
			Dim ServerReply As ServerModelListReplyContext(Of ZendevioPostModel) = Await ZendevioPostProxy.GetZendevioPostListAsync(False, Offset, Take)
			Await Me.LoadListAsync(ServerReply, (Offset = 0))

			_ServerReply = ServerReply.ToServerReplyContext
		End Using

		Return _ServerReply

	End Function

	Public Async Function GetItemsByZendevioIDAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioPostModel))

		'Get the selected row
		Dim ZendevioPostProxy As ZendevioPostProxy = New ZendevioPostProxy(Me.UseMaster)
		Dim ServerReply As ServerModelListReplyContext(Of ZendevioPostModel) = Await ZendevioPostProxy.GetZendevioPostByZendevioIDAsync(ZendevioID)


		Await Me.LoadListAsync(ServerReply, True)

		If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync

		Return ServerReply

	End Function

	Public Async Function GetItemsByZendevioGroupAsync(ZendevioGroup As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioPostModel))

		'Get the selected row
		Dim ZendevioPostProxy As ZendevioPostProxy = New ZendevioPostProxy(Me.UseMaster)
		Dim ServerReply As ServerModelListReplyContext(Of ZendevioPostModel) = Await ZendevioPostProxy.GetZendevioPostByZendevioGroupAsync(ZendevioGroup)


		Await Me.LoadListAsync(ServerReply, True)

		If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync

		Return ServerReply

	End Function

	Public Async Function GetItemsByPostParentAsync(PostParent As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioPostModel))

		'Get the selected row
		Dim ZendevioPostProxy As ZendevioPostProxy = New ZendevioPostProxy(Me.UseMaster)
		Dim ServerReply As ServerModelListReplyContext(Of ZendevioPostModel) = Await ZendevioPostProxy.GetZendevioPostByPostParentAsync(PostParent)


		Await Me.LoadListAsync(ServerReply, True)

		If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync

		Return ServerReply

	End Function

#End Region

#Region "Overridable List Loader Methods"

	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ZendevioPostModel), Optional ByVal ClearList As Boolean = True) As Task
		If ServerReply.Success Then

			If ClearList Then Me.vmList.Clear()

			For Each _ZendevioPostModel As ZendevioPostModel In ServerReply.ModelList
				Await (New ZendevioPostViewModel(Me, True, _ZendevioPostModel, Nothing, True)).InitialiseDataloadAsync()
			Next

			Me.RaisePropertyChanged("vmList")
			Me.RaisePropertyChanged("vmFilteredList")

		End If

		'Reset the current object to the first item in the list
		Me.RefreshCollectionList(SetCurrentRecordEnum.AtPosition)
	End Function

	''' <summary>
	''' Load the model list based only on a specific ID value
	''' </summary>
	Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ZendevioPostModel)) As Task

		For Each _ZendevioPostModel In ItemList
			Dim _aViewModel = Me.vmList.Where(Function(x) x.ZendevioPost = _ZendevioPostModel.ZendevioPost).FirstOrDefault
			If _aViewModel Is Nothing Then
				_aViewModel = New ZendevioPostViewModel(Me, True, _ZendevioPostModel, Nothing, True)
			Else
				_aViewModel.ItemModel = _ZendevioPostModel
			End If
			Await _aViewModel.InitialiseDataloadAsync
			Await _aViewModel.GetLinkedTablesAsync

		Next

		'Reset the current object to the first item in the list
		Me.RefreshCollectionList(SetCurrentRecordEnum.AtPosition)

	End Function

#End Region

End Class
