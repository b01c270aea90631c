' Fetches report-pupil rows for one venue and report period and holds them as a list of view
' models. GetItemsAsync gets the rows through ReportPupilProxy and passes the reply to
' LoadListAsync. LoadListAsync clears VmList, wraps each returned model through Add, waits for
' that item's data load, and then resets the collection to its first record. The server reply goes
' back to the caller so it can check whether the call worked.
Option Explicit On
Option Infer Off
Option Strict On

Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ReportPupil_SelectByVenueViewModelCollection
	Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ReportPupil_SelectByVenueViewModel)

#Region " Constructors "

	Public Sub New()
		Call MyBase.New()
	End Sub

	Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
		ParentUpdateableViewModel = Nothing
		ParentViewModel = Nothing
		IsDependancyViewModel = False
		Me.ParentContainerViewModel = ParentContainerViewModel
		Call InitialiseViewModel()
		Call DefineMenuToolBar()
	End Sub

	Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing)
		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		' When no separate ParentViewModel is passed, the updateable parent is used as the parent
		' view model too.
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = ParentUpdateableViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.ParentContainerViewModel = ParentContainerViewModel
		Call InitialiseViewModel()
		Call DefineMenuToolBar()
	End Sub

#End Region
	Public Overloads Function Add(ByVal ReportPupil_SelectByVenueModel As ReportPupil_SelectByVenueModel) As ReportPupil_SelectByVenueViewModel
		Return New ReportPupil_SelectByVenueViewModel(Me, True) With {.ItemModel = ReportPupil_SelectByVenueModel}
	End Function

	''' <summary>
	''' The reply is returned even when Success is false, so callers can check it. In that case the
	''' list keeps its old contents but is still refreshed.
	''' </summary>
	Public Overloads Async Function GetItemsAsync(ByVal VenueID As Guid, ByVal ReportPeriod As Guid) As Task(Of Core.ServerModelListReplyContext(Of ReportPupil_SelectByVenueModel))

		Dim ServerReply As Core.ServerModelListReplyContext(Of ReportPupil_SelectByVenueModel) = Await (New ReportPupilProxy(UseMaster, False)).SelectByVenueAsync(VenueID, ReportPeriod)

		Await LoadListAsync(ServerReply)

		Return ServerReply

	End Function

	Private Overloads Async Function LoadListAsync(ByVal ServerReply As Core.ServerModelListReplyContext(Of ReportPupil_SelectByVenueModel)) As Task

		If ServerReply.Success = True Then
			VmList.Clear
			For Each Model As ReportPupil_SelectByVenueModel In ServerReply.ModelList
				' Each item's data load is awaited before the next item is wrapped, so items
				' initialise one at a time in the order the server returned them.
				Await Add(Model).InitialiseDataloadAsync
			Next
			Call RaisePropertyChanged("vmList")
		End If

		' This runs whether or not the call succeeded and always selects the first record.
		Call RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.FirstRecord)

	End Function

End Class
