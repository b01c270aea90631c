' Fetches the contact-association rows that match an organisation and an email address through the
' data proxy, and builds an item view model for each row. GetItemsAsync makes the request, passes
' the reply to LoadListAsync, and returns that same reply so the caller can check whether it
' succeeded. The constructors set the parent links before InitialiseViewModel and
' DefineMenuToolBar run.
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class ContactAssociation_SelectByEmailViewModelCollection
	Inherits ListBaseViewModelCollection(Of ContactAssociation_SelectByEmailViewModel)

#Region "   CONSTRUCTORS"
	Public Sub New()
		MyBase.New
	End Sub

	Public Sub New(ParentContainerViewModel As IContainerViewModel)
		MyBase.New()
		Me.ParentUpdateableViewModel = Nothing
		Me.ParentViewModel = Nothing
		Me.IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
		MyBase.New()
		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		' When no separate parent is given, ParentViewModel falls back to the updateable parent,
		' so it is set whenever ParentUpdateableViewModel is.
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

#Region "   ADD"
	Public Function Add(ByVal ContactAssociation_SelectByEmailModel As ContactAssociation_SelectByEmailModel) As ContactAssociation_SelectByEmailViewModel
		' The new view model gets this collection as its parent, but unlike the items built in
		' LoadListAsync its data load is not awaited here.
		Return New ContactAssociation_SelectByEmailViewModel(Me, True) With {.ItemModel = ContactAssociation_SelectByEmailModel}
	End Function
#End Region

#Region " GET ITEMS "
	Public Async Function GetItemsAsync(Organisation As Guid, Email As String) As Task(Of ServerModelListReplyContext(Of ContactAssociation_SelectByEmailModel))
		' UseMaster is passed straight to the proxy, so it affects which source the proxy reads
		' from.
		Dim ServerModelListReplyContext As ServerModelListReplyContext(Of ContactAssociation_SelectByEmailModel) = Await New ContactAssociationProxy(UseMaster, False).SelectByEmailAsync(Organisation, Email)
		Await LoadListAsync(ServerModelListReplyContext)
		Return ServerModelListReplyContext
	End Function
#End Region

#Region "   LOAD LIST"
	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ContactAssociation_SelectByEmailModel)) As Task
		' A failed reply leaves the current items untouched, but the refresh after the block still
		' runs.
		If ServerReply.Success Then
			VmList.Clear()
			For Each ContactAssociation_SelectByEmailModel As ContactAssociation_SelectByEmailModel In ServerReply.ModelList
				Dim ContactAssociation_SelectByEmailViewModel As ContactAssociation_SelectByEmailViewModel = New ContactAssociation_SelectByEmailViewModel(Me, True) With {.ItemModel = ContactAssociation_SelectByEmailModel}
				' Each item's load is awaited before the next item is built, so items load one at
				' a time in reply order.
				Await ContactAssociation_SelectByEmailViewModel.InitialiseDataloadAsync
			Next
			RaisePropertyChanged("vmList")
		End If
		' The first record becomes current after every refresh.
		RefreshCollectionList(SetCurrentRecordEnum.SetAsFirstRecord)
	End Function
#End Region


End Class
