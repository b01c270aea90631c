' Fetches a group member's active terms for an academic year term through the group member proxy
' and holds them as a list of item view models. Callers build it with a container, and optionally
' an updateable parent, then call GetItemsAsync, which loads the reply into the list and returns
' it.
Imports Tortenix.Xperios.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.DataEnums
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Core.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Core.Utilities

#Region "GroupMember_GetActiveTerms ViewModel Collection"

Public Class GroupMember_GetActiveTermsViewModelCollection
	Inherits ListBaseViewModelCollection(Of GroupMember_GetActiveTermsViewModel)

	Sub New()
	End Sub

	''' <summary>
	''' Standalone form with no updateable parent; unlike the other overload, it sets
	''' IsDependancyViewModel to False explicitly.
	''' </summary>
	Sub New(ParentContainerViewModel As IContainerViewModel)
		MyBase.New()
		Me.ParentUpdateableViewModel = Nothing
		Me.ParentViewModel = Nothing
		MyBase.IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	''' <summary>
	''' ParentUpdateableViewModel a IsDependancyViewModel (Viewmodel cascades updates to parent)
	''' </summary>
	Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing) 'Autocreating Viewmodel Collection created by Parent Updateable Viewmodel
		MyBase.New()
		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		' When no separate ParentViewModel is given, the updateable parent serves as both
		' references.
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = ParentUpdateableViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	Public Function Add(GroupMember_GetActiveTermsModel As GroupMember_GetActiveTermsModel) As GroupMember_GetActiveTermsViewModel
		Return New GroupMember_GetActiveTermsViewModel(Me, True) With {.ItemModel = GroupMember_GetActiveTermsModel}
	End Function

	Public Async Function GetItemsAsync(GroupMemberID As Guid, AcademicYearTerm As Guid) As Task(Of ServerModelListReplyContext(Of GroupMember_GetActiveTermsModel))
		Dim serverReply As ServerModelListReplyContext(Of GroupMember_GetActiveTermsModel) = Await New GroupMemberProxy(UseMaster, False).GetActiveTermsAsync(GroupMemberID, AcademicYearTerm)
		Await LoadListAsync(serverReply)
		' The reply is returned even when Success is False, so callers must check it.
		Return serverReply
	End Function

	Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of GroupMember_GetActiveTermsModel)) As Task
		' A failed reply leaves the existing items in place, but the notification and refresh
		' below still run.
		If ServerReply.Success Then
			VmList.Clear()
			For Each item In ServerReply.ModelList
				' Each item is awaited before the next is built, so items initialise one at a time
				' in server order.
				Await (New GroupMember_GetActiveTermsViewModel(Me, True) With {.ItemModel = item}).InitialiseDataloadAsync
			Next
		End If
		RaisePropertyChanged("vmList")
		RefreshCollectionList(SetCurrentRecordEnum.ApplicationSettingSelected)
	End Function

End Class

#End Region
