' Loads the prospectus items for a centre and language code into a bindable list of item view
' models. GetItems fetches them through ProspectusProxy and passes the reply to LoadList, which
' rebuilds vmList. LoadList creates each item with Attach set to True and does not add the item to
' vmList itself. The design-mode property builds a one-row collection for the designer.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports System.Threading.Tasks
Imports Tortenix.DataProxy

Public Class Prospectus_SelectItemsByCentreViewModelCollection
	Inherits ListBaseViewModelCollection(Of Prospectus_SelectItemsByCentreViewModel)

#Region "Constructors"

	Public Sub New()

	End Sub

	Public Sub New(ParentContainerViewModel As IContainerViewModel)

		' Grid of list of records
		Me.ParentRecordCardViewModel = Nothing
		Me.ParentViewModel = Nothing
		IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel

	End Sub

	''' <summary>
	''' Without a ParentViewModel, the parent record card also serves as the parent view model.
	''' </summary>
	Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel,
	   ParentContainerViewModel As IContainerViewModel,
	   Optional ParentViewModel As ICommonViewModel = Nothing)

		' Grid of list of records (optionally restricted by the parent record)
		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = ParentRecordCardViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If

		Me.ParentContainerViewModel = ParentContainerViewModel
	End Sub

#End Region

#Region "Item Load and Add"

	''' <summary>
	''' The list is cleared and refilled only when the reply succeeds, with one notification for
	''' vmList and one for vmFilteredList raised after the loop. A failed reply keeps the previous
	''' items.
	''' </summary>
	Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of Prospectus_SelectItemsByCentreModel))

		If ServerReply.Success Then

			vmList.Clear()
			For Each ItemModel In ServerReply.ModelList
				Dim NewItem As New Prospectus_SelectItemsByCentreViewModel(Me, True) With {.ItemModel = ItemModel}
			Next
			RaisePropertyChanged("vmList")		' Refresh all records at once

			RaisePropertyChanged("vmFilteredList")
		End If

		' Selection is reapplied whenever the list is non-empty, including after a failed reply.
		If vmList.Count > 0 Then
			Call SetSelected(-1, True)
		End If

	End Sub

	Public Function Add(Prospectus_SelectItemsByCentreModel As Prospectus_SelectItemsByCentreModel) As Prospectus_SelectItemsByCentreViewModel

		Dim NewItem As New Prospectus_SelectItemsByCentreViewModel(Me, True) With {.ItemModel = Prospectus_SelectItemsByCentreModel}
		Return NewItem
	End Function

#End Region

#Region "Design Mode"

	Public Overrides Sub RefreshModifiedItem(ID As Guid)
	End Sub

	Public Shared ReadOnly Property Prospectus_SelectItemsByCentreViewModelCollection_DesignMode As Prospectus_SelectItemsByCentreViewModelCollection
		Get
			Dim vmProspectus_SelectItemsByCentreViewModelCollection = New Prospectus_SelectItemsByCentreViewModelCollection(Nothing)
			vmProspectus_SelectItemsByCentreViewModelCollection.vmList.Add(Prospectus_SelectItemsByCentreViewModel.Prospectus_SelectItemsByCentreViewModel_DesignMode)

			Return vmProspectus_SelectItemsByCentreViewModelCollection
		End Get
	End Property

#End Region

#Region "Item Load"

	''' <summary>
	''' Each call uses a new proxy, and the reply is returned after loading so the caller can check
	''' Success.
	''' </summary>
	Public Async Function GetItems(CentreID As Guid, LanguageCode As String) As Task(Of ServerModelListReplyContext(Of Prospectus_SelectItemsByCentreModel))

		Dim dproxy = New ProspectusProxy
		Dim ServerReply = Await dproxy.SelectItemsByCentreAsync(CentreID, LanguageCode, False)
		LoadList(ServerReply)
		Return ServerReply

	End Function

#End Region
#Region "Load Lookups"

	''' <summary>
	''' There is nothing to load, so this completes with True.
	''' </summary>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)

		Return Await Task.FromResult(True)
	End Function

#End Region

End Class
