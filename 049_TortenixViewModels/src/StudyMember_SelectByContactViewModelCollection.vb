Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class StudyMember_SelectByContactViewModelCollection

	Inherits ListBaseViewModelCollection(Of StudyMember_SelectByContactViewModel)

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Creates a New Version of the Collection where the ViewModels are NOT bound to the Database
	''' </summary>
	Public Sub New(ParentContainerViewModel As IContainerViewModel)
		' This constructor leaves both parents empty and marks the collection as not a
		' dependency.
		Me.ParentRecordCardViewModel = Nothing
		Me.ParentViewModel = Nothing
		Me.IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel
	End Sub

	''' <summary>
	''' Creates a New Version of the Collection.
	''' </summary>
	Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing)
		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		' Without an explicit parent, the record card acts as the parent view model.
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = ParentRecordCardViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.ParentContainerViewModel = ParentContainerViewModel
	End Sub
	Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of StudyMember_SelectByContactModel))
		' A failed reply leaves the current list unchanged instead of clearing it.
		If ServerReply.Success = True Then
			Me.vmList.Clear()
			For Each ItemModel In ServerReply.ModelList
				Dim vm As New StudyMember_SelectByContactViewModel(Me, True) With {.ItemModel = ItemModel}
			Next
			RaisePropertyChanged("vmList")
			RaisePropertyChanged("vmFilteredList")
		End If
		' This check runs even when the reply failed, so an existing non-empty list still gets
		' its selection reset.
		If vmList.Count > 0 Then
			SetSelected(-1, True)
		End If
	End Sub


	Public Function Add(StudyMember_SelectByContactModel As StudyMember_SelectByContactModel) As StudyMember_SelectByContactViewModel
		Dim vm As New StudyMember_SelectByContactViewModel(Me, True) With {.ItemModel = StudyMember_SelectByContactModel}
		Return vm
	End Function

	''' <summary>
	''' Overrides the Default Implimentation.  We No Longer Need to do Anything Here.
	''' </summary>
	''' <param name="ID"></param>
	Public Overrides Sub RefreshModifiedItem(ID As Guid)
	End Sub

	Public Shared ReadOnly Property StudyMember_SelectByContactViewModelCollection_DesignMode As StudyMember_SelectByContactViewModelCollection
		Get
			' Design-time data has no container, record card or parent view model.
			Dim vm As New StudyMember_SelectByContactViewModelCollection(Nothing)
			vm.vmList.Add(StudyMember_SelectByContactViewModel.StudyMember_SelectByContactViewModel_DesignMode)
			Return vm
		End Get
	End Property

	Public Async Function GetItems(SignedInContactID As Guid) As Task(Of ServerModelListReplyContext(Of StudyMember_SelectByContactModel))
		Dim Proxy As New StudyMemberProxy()
		Dim ServerReply As ServerModelListReplyContext(Of StudyMember_SelectByContactModel) = Await Proxy.SelectByContactAsync(SignedInContactID, False)
		LoadList(ServerReply)
		' The reply is also returned so the caller can check Success itself.
		Return ServerReply
	End Function


	''' <summary>
	''' Load ALL Lookup Lists For this ViewModelCollection.  
	''' Does NOT Load Contained Collection LookupLists.  
	''' Those Must be Loaded Seperatly by the caller.
	''' </summary>
	''' <returns>Success or Failure.</returns>
	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
		' This collection has no lookup lists, so loading always reports success.
		Return Await Task.FromResult(True)
	End Function

End Class
