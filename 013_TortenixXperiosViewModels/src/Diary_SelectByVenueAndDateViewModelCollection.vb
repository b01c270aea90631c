' Loads the diary entries for one venue as at a given date and presents them as a list of item
' view models. GetItemsAsync fetches the models through DiaryProxy and passes the reply to
' LoadListAsync. LoadListAsync rebuilds the list from that reply and then moves the current record
' to the first item. Both wiring constructors set the parent view models before they initialise
' the collection and define its toolbar.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports HtmlAgilityPack
Imports Azure.AI.OpenAI
Imports System.Text.Json
Public Class Diary_SelectByVenueAndDateViewModelCollection
	Inherits ListBaseViewModelCollection(Of Diary_SelectByVenueAndDateViewModel)

#Region "Constructors"
	Public Sub New()
		MyBase.new()
	End Sub

	''' <summary>
	''' Used when the collection sits directly in a container, so it has no updateable or plain
	''' parent and is not a dependency view model.
	''' </summary>
	Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
		Me.ParentUpdateableViewModel = Nothing
		Me.ParentViewModel = Nothing
		Me.IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel

		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
				   ByVal ParentContainerViewModel As IContainerViewModel,
				   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		' When no separate parent view model is given, the updateable parent also serves as the
		' parent view model.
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

	Public Overloads Function Add(ByVal Diary_SelectByVenueAndDateModel As Diary_SelectByVenueAndDateModel) As Diary_SelectByVenueAndDateViewModel
		Return New Diary_SelectByVenueAndDateViewModel(Me, True) With {.ItemModel = Diary_SelectByVenueAndDateModel}
	End Function
	Public Overrides Sub RefreshModifiedItem(ID As Guid)

	End Sub
	''' <summary>
	''' Returns the server reply as well as loading it, so the caller can check Success itself.
	''' </summary>
	Public Async Function GetItemsAsync(ByVal VenueID As Guid, ByVal AsAtDate As Date) As Task(Of ServerModelListReplyContext(Of Diary_SelectByVenueAndDateModel))
		Dim ServerReply As ServerModelListReplyContext(Of Diary_SelectByVenueAndDateModel)
		ServerReply = Await New DiaryProxy(UseMaster, False).SelectByVenueAndDateAsync(VenueID, AsAtDate)
		Await LoadListAsync(ServerReply)
		Return ServerReply
	End Function
	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Diary_SelectByVenueAndDateModel)) As Task
		Dim NewVM As Diary_SelectByVenueAndDateViewModel
		' On a failed reply the existing items are kept, but the current record is still reset to
		' the first.
		If ServerReply.Success Then
			VmList.Clear()
			For Each Model In ServerReply.ModelList
				NewVM = New Diary_SelectByVenueAndDateViewModel(Me, True) With {
					.ItemModel = Model
				}
				' Each item's data load is awaited in turn, so items initialise one after another
				' rather than concurrently.
				Await NewVM.InitialiseDataloadAsync
			Next
			RaisePropertyChanged("vmList")
		End If
		RefreshCollectionList(SetCurrentRecordEnum.First)
	End Function

End Class
