' Holds view models for prospectus items selected by venue and service type, each wrapping one
' model returned by ProspectusItemProxy. GetItemsAsync fetches the server reply and hands it to
' LoadListAsync, which rebuilds the list and refreshes the bound collection. The reply is returned
' so callers can check whether it succeeded. The constructors record the parents and the container
' before InitialiseViewModel and DefineMenuToolBar run.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums

Public Class ProspectusItem_SelectByVenueAndServiceTypeViewModelCollection
	Inherits ListBaseViewModelCollection(Of ProspectusItem_SelectByVenueAndServiceTypeViewModel)

#Region " Constructors "

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)

		' This constructor sets up a collection with no updateable parent and no parent view
		' model, and marks it as not a dependency.
		ParentUpdateableViewModel = Nothing
		ParentViewModel = Nothing
		IsDependancyViewModel = False

		Me.ParentContainerViewModel = ParentContainerViewModel

		InitialiseViewModel()
		DefineMenuToolBar()

	End Sub

	Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)

		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		' When no separate ParentViewModel is given, the updateable parent fills both roles.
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

#Region " Data Methods "

	Public Function Add(ByVal ProspectusItem_SelectByVenueAndServiceTypeModel As ProspectusItem_SelectByVenueAndServiceTypeModel) As ProspectusItem_SelectByVenueAndServiceTypeViewModel

		Dim tmpNewItem As New ProspectusItem_SelectByVenueAndServiceTypeViewModel(Me, True)
		tmpNewItem.ItemModel = ProspectusItem_SelectByVenueAndServiceTypeModel

		Return tmpNewItem

	End Function

	''' <summary> Gets the table objects from the database. </summary>
	Public Async Function GetItemsAsync(ByVal VenueID As Guid, ByVal ServiceType As Guid, ByVal LanguageCode As String) As Task(Of ServerModelListReplyContext(Of ProspectusItem_SelectByVenueAndServiceTypeModel))

		Dim ServerReply = Await (New ProspectusItemProxy(UseMaster, False)).SelectByVenueAndServiceTypeAsync(VenueID, ServiceType, LanguageCode)
		Await LoadListAsync(ServerReply)

		Return ServerReply

	End Function

	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ProspectusItem_SelectByVenueAndServiceTypeModel)) As Task

		' A failed reply leaves the current items in place, but the refresh below still runs.
		If ServerReply.Success Then
			VmList.Clear()
			For Each Model In ServerReply.ModelList
				Dim tmpNewItem As New ProspectusItem_SelectByVenueAndServiceTypeViewModel(Me, True)
				tmpNewItem.ItemModel = Model
				' Each item's data load is awaited before the next item is created, so items load
				' one at a time in reply order.
				Await tmpNewItem.InitialiseDataloadAsync()
			Next
			RaisePropertyChanged("vmList")
		End If

		RefreshCollectionList(SetCurrentRecordEnum.KeepCurrentRecordIfPossible)

	End Function

#End Region

End Class
