' Manages a list of audition–exam board link view models, filling it from AuditionExamBoardProxy
' by record ID, by exam board or by audition, or from a model list passed in, and saving changes
' back. Dependency collections read their exam-board lookups from ParentViewModel by property name
' through GetValue. Standalone collections fetch their own lookups through ExamBoardProxy. Each
' load raises notifications for vmList and vmFilteredList so bound views refresh, then applies a
' selection. Saving sends sync upserts, then sync deletes, then the full changed models, and stops
' at the first failed reply.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models


Public Class AuditionExamBoardViewModelCollection : Inherits ListBaseViewModelCollection(Of AuditionExamBoardViewModel)

	''' <summary>
	''' Lookup storage read back only when IsDependancyViewModel is False; in dependency mode the
	''' getter ignores it.
	''' </summary>
	Private m_ExamBoardLK As List(Of LKExamBoardViewModel)

#Region " Constructors "

	''' <summary>
	''' Leaves every parent reference unset; the design-mode instance below is built this way.
	''' </summary>
	Public Sub New()
	End Sub

	Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
		' When no separate parent is given, the record card also serves as the parent that
		' dependency-mode lookups are read from.
		If ParentViewModel Is Nothing Then
			Me.ParentViewModel = Me.ParentRecordCardViewModel
		Else
			Me.ParentViewModel = ParentViewModel
		End If
		Me.IsDependancyViewModel = IsDependancyViewModel

		Me.ParentContainerViewModel = ParentContainerViewModel
	End Sub

#End Region

#Region " Methods "

	''' <summary>
	''' Clears and rebuilds only on a successful reply; on failure the existing rows stay, and
	''' selection is still applied if any remain.
	''' </summary>
	Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of AuditionExamBoardModel))
		If ServerReply.Success Then
			Me.vmList.Clear()

			For Each li In ServerReply.ModelList
				Dim AuditionExamBoardViewModel As New AuditionExamBoardViewModel(Me, True)
				AuditionExamBoardViewModel.ItemModelBase = li
			Next

			RaisePropertyChanged("vmList")
			RaisePropertyChanged("vmFilteredList")
		End If

		If vmList.Count > 0 Then SetSelected()


	End Sub

	''' <summary>
	''' Swaps in a new collection instead of clearing the old one, so views see the change only
	''' through the vmList notification raised at the end; no server call or lookup load happens
	''' here.
	''' </summary>
	Public Sub LoadDependantList(ByVal ItemList As List(Of AuditionExamBoardModel))
		vmList = New ObservableCollection(Of AuditionExamBoardViewModel)
		For Each li In ItemList
			Dim AuditionExamBoardViewModel As New AuditionExamBoardViewModel(Me, True)
			AuditionExamBoardViewModel.ItemModel = li

		Next


		If vmList.Count > 0 Then SetSelected()
		RaisePropertyChanged("vmList")
		RaisePropertyChanged("vmFilteredList")
	End Sub

	Public Overloads Function Add(ByVal AuditionExamBoardModel As AuditionExamBoardModel) As AuditionExamBoardViewModel
		Dim AuditionExamBoardViewModel As New AuditionExamBoardViewModel(Me, True)
		' The ID is taken from the model's AuditionExamBoard key so that ID-based searches such as
		' RefreshModifiedItem can match this row.
		AuditionExamBoardViewModel.ID = AuditionExamBoardModel.AuditionExamBoard
		AuditionExamBoardViewModel.ItemModelBase = AuditionExamBoardModel

		Return AuditionExamBoardViewModel

	End Function


	Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
		' Raising PropertyChanged with an empty name signals that every property of the matched
		' row changed.
		vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
	End Sub

	Public Sub IncrementUpdateStages()
		If ParentRecordCardViewModel IsNot Nothing Then
			' Adds at most one stage per call however many rows are pending; for example, three
			' modified rows still add 1.
			If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
				ParentRecordCardViewModel.UpdateStages += 1
			End If
		End If
	End Sub

	Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
		Get
			Dim ret As List(Of LKExamBoardViewModel)

			' Dependency collections share the parent's list, so assigning this property does not
			' change what the getter returns.
			If IsDependancyViewModel Then
				ret = ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("ExamBoardLK")
			Else
				ret = m_ExamBoardLK
			End If

			Return ret
		End Get
		Set(value As List(Of LKExamBoardViewModel))
			m_ExamBoardLK = value
		End Set
	End Property

	Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
		Get
			Dim ret As List(Of LKExamBoardViewModel)

			If IsDependancyViewModel Then
				ret = ParentViewModel.GetValue(Of List(Of LKExamBoardViewModel))("AvailableExamBoardLK")
			Else
				' Drops archived boards; for example, five lookups with two archived leave three.
				ret = (From x In ExamBoardLK Where Not x.Archive).ToList
			End If

			Return ret
		End Get
	End Property


	Public Shared ReadOnly Property AuditionExamBoardViewModelCollection_DesignMode As AuditionExamBoardViewModelCollection
		Get
			Dim AuditionExamBoardViewModelCollection As New AuditionExamBoardViewModelCollection
			AuditionExamBoardViewModelCollection.vmList.Add(AuditionExamBoardViewModel.AuditionExamBoardViewModel_DesignMode)
			Return AuditionExamBoardViewModelCollection
		End Get
	End Property

	''' <summary>
	''' Replaces the list with the single fetched item only when the reply succeeds and carries a
	''' model; the reply is returned in every case so callers can check failure.
	''' </summary>
	Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
		With New AuditionExamBoardProxy
			Dim reply As ServerModelReplyContext(Of AuditionExamBoardModel)
			reply = Await .GetAuditionExamBoardAsync(ID, False)
			If reply.Success Then
				If reply.Model IsNot Nothing Then
					vmList.Clear()
					Dim AuditionExamBoardViewModel As New AuditionExamBoardViewModel(Me, True)
					AuditionExamBoardViewModel.ItemModelBase = reply.Model
					If Not IsDependancyViewModel Then
						LookupsLoaded = Await LoadLookups()
					End If
					SetSelected()
					RaisePropertyChanged("vmList")
					RaisePropertyChanged("vmFilteredList")
				End If

			End If
			Return reply
		End With

	End Function


	Public Async Function GetItemsByExamBoard(ByVal ExamBoard As Guid) As Task(Of ServerModelListReplyContext(Of AuditionExamBoardModel))
		With New AuditionExamBoardProxy
			Dim reply As ServerModelListReplyContext(Of AuditionExamBoardModel)
			reply = Await .GetAuditionExamBoardByExamBoardAsync(ExamBoard, False)
			' LoadList is called even on failure and checks Success itself; standalone collections
			' then load lookups.
			LoadList(reply)
			If Not IsDependancyViewModel Then
				LookupsLoaded = Await LoadLookups()
			End If
			Return reply
		End With

	End Function

	Public Async Function GetItemsByAudition(ByVal Audition As Guid) As Task(Of ServerModelListReplyContext(Of AuditionExamBoardModel))
		With New AuditionExamBoardProxy
			Dim reply As ServerModelListReplyContext(Of AuditionExamBoardModel)
			reply = Await .GetAuditionExamBoardByAuditionAsync(Audition, False)
			LoadList(reply)
			If Not IsDependancyViewModel Then
				LookupsLoaded = Await LoadLookups()
			End If
			Return reply
		End With

	End Function

	''' <summary>
	''' If no row is pending, none of the server calls run and the new, unfilled ServerReplyContext
	''' is returned.
	''' </summary>
	Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
		Dim reply As New ServerReplyContext

		Dim proxy As New AuditionExamBoardProxy
		Dim listSyncModels As List(Of syncAuditionExamBoardModel) = New List(Of syncAuditionExamBoardModel)
		Dim listSyncDeleteIDs As List(Of Guid) = New List(Of Guid)

		For Each li As AuditionExamBoardViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
			' A deleted item always goes to the sync delete list, even when its lookup has
			' ModifyProperties set.
			If Not li.ItemModelBase.IsDeleted AndAlso li.LKAuditionExamBoardViewModel IsNot Nothing AndAlso li.LKAuditionExamBoardViewModel.ModifyProperties Then
				Dim syncAuditionExamBoardModel As New syncAuditionExamBoardModel
				With syncAuditionExamBoardModel
					.AuditionExamBoard = li.AuditionExamBoard
					.Audition = li.Audition
					.ExamBoard = li.ExamBoard
				End With
				listSyncModels.Add(syncAuditionExamBoardModel)

			ElseIf li.ItemModelBase.IsDeleted Then
				listSyncDeleteIDs.Add(li.AuditionExamBoard)
			End If
		Next

		If listSyncModels.Count > 0 Then
			' A failed sync upsert returns at once, so the deletes and the full update below are
			' not sent.
			reply = Await proxy.UpdateAuditionExamBoardListToSyncAsync(True, listSyncModels, False)
			If Not reply.Success Then Return reply
		End If

		If listSyncDeleteIDs.Count > 0 Then
			reply = Await proxy.DeleteAuditionExamBoardListToSyncAsync(True, listSyncDeleteIDs, False)
			If Not reply.Success Then Return reply
		End If

		' Uses the same filter as the sync loop, so deleted rows are included in this update as
		' well.
		Dim listModels As List(Of AuditionExamBoardModel) = vmList.Where(Function(AuditionExamBoardViewModel) AuditionExamBoardViewModel.ItemModelBase IsNot Nothing AndAlso AuditionExamBoardViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(AuditionExamBoardViewModel) AuditionExamBoardViewModel.ItemModel).ToList
		If listModels.Count > 0 Then
			reply = Await proxy.UpdateAuditionExamBoardListAsync(listModels, False)
			If reply.Success Then

				' After a successful save, each added or modified row has its lookup item fetched
				' again, one server call per row.
				For Each li As AuditionExamBoardViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
					Dim LKAuditionExamBoardModelReply = Await proxy.AuditionExamBoardLookupItemAsync(li.AuditionExamBoard, False)
					If LKAuditionExamBoardModelReply.Success Then
						If li.LKAuditionExamBoardViewModel IsNot Nothing Then
							li.LKAuditionExamBoardViewModel.LKAuditionExamBoardModel = LKAuditionExamBoardModelReply.Model
						End If
					End If
				Next

			End If

			' Progress is counted whenever the full update was attempted, whether or not it
			' succeeded.
			If ParentRecordCardViewModel IsNot Nothing Then
				ParentRecordCardViewModel.UpdateProgress += 1
			End If
		End If
		Return reply
	End Function

	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
		If Not LookupsLoaded Then
			' The flag is set before the first await, so a second call made while loading is in
			' progress skips straight to returning True.
			LookupsLoaded = True
			If Not IsDependancyViewModel Then

				With New ExamBoardProxy
					Dim LKExamBoardModelListReply As ServerLKModelListReplyContext(Of LKExamBoardModel)
					LKExamBoardModelListReply = Await .ExamBoardLookupAsync("", False)
					Dim lst As New List(Of LKExamBoardViewModel)
					If LKExamBoardModelListReply.Success Then
						For Each li In LKExamBoardModelListReply.ModelList
							lst.Add(New LKExamBoardViewModel With {.LKExamBoardModel = li})

						Next
						ExamBoardLK = lst
					Else
						' A failed lookup request leaves an empty list, so the archive filter in
						' AvailableExamBoardLK still has a list to read.
						ExamBoardLK = New List(Of LKExamBoardViewModel)
					End If
					RaisePropertyChanged("AvailableExamBoardLK")
				End With


				RaisePropertyChanged("ExamBoard_DisplayName")
				RaisePropertyChanged("ExamBoard_DisplayName")

			End If
		End If

		' Returns True even when the lookup request failed; callers store this in LookupsLoaded.
		Return True
	End Function

#End Region

End Class
