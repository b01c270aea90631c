' Builds a list of view models for the comments the server returns for one report discipline.
' GetItemsAsync asks the proxy for the models, hands the reply to LoadListAsync, then returns the
' reply so the caller can check it. The constructors set the parent links before
' InitialiseViewModel and DefineMenuToolBar run.
#Region " Imports "

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

#End Region

Public Class ReportDisciplineComment_SelectCommentsByReportDisciplineViewModelCollection
	Inherits ListBaseViewModelCollection(Of ReportDisciplineComment_SelectCommentsByReportDisciplineViewModel)

#Region " Constructors "

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Sets all parent view model links to Nothing and marks this as not a dependency view model,
	''' so only the container link is kept.
	''' </summary>
	Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel)
		MyBase.New()
		ParentUpdateableViewModel = Nothing
		Me.ParentViewModel = Nothing
		MyBase.IsDependancyViewModel = False

		Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

	Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing)
		MyBase.New()
		Me.ParentUpdateableViewModel = ParentUpdateableViewModel
		If ParentViewModel Is Nothing Then
			' When no separate parent is passed, the updateable parent serves as both links.
			Me.ParentViewModel = ParentUpdateableViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.ParentContainerViewModel = ParentContainerViewModel
		InitialiseViewModel()
		DefineMenuToolBar()
	End Sub

#Region " Factory Methods "

	Public Function Add(ReportDisciplineComment_SelectCommentsByReportDisciplineModel As ReportDisciplineComment_SelectCommentsByReportDisciplineModel) As ReportDisciplineComment_SelectCommentsByReportDisciplineViewModel

		' Unlike LoadListAsync, this does not await InitialiseDataloadAsync on the new view model.
		Return New ReportDisciplineComment_SelectCommentsByReportDisciplineViewModel(Me, True) With {.ItemModel = ReportDisciplineComment_SelectCommentsByReportDisciplineModel}

	End Function

#End Region

#End Region

	Public Async Function GetItemsAsync(ReportDiscipline As Guid) As Task(Of ServerModelListReplyContext(Of ReportDisciplineComment_SelectCommentsByReportDisciplineModel))

		' UseMaster is passed through to choose the proxy's data source.
		Dim ServerReply = Await New ReportDisciplineCommentProxy(UseMaster, False).SelectCommentsByReportDisciplineAsync(ReportDiscipline)
		Await LoadListAsync(ServerReply)
		Return ServerReply

	End Function

	Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ReportDisciplineComment_SelectCommentsByReportDisciplineModel)) As Task
		' On a failed reply the current list is left as it was.
		If ServerReply.Success Then
			VmList.Clear()

			For Each m As ReportDisciplineComment_SelectCommentsByReportDisciplineModel In ServerReply.ModelList
				Await (New ReportDisciplineComment_SelectCommentsByReportDisciplineViewModel(Me, True) With {.ItemModel = m}).InitialiseDataloadAsync()
			Next

			RaisePropertyChanged("vmList")
		End If
		' Runs even on failure, so the current record is reset to the first item either way.
		RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
	End Function

End Class
