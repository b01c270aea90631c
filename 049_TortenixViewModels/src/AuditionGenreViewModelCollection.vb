Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models


Public Class AuditionGenreViewModelCollection : Inherits ListBaseViewModelCollection(Of AuditionGenreViewModel)

	Private m_GenreLK As List(Of LKGenreViewModel)

#Region " Constructors "

	Public Sub New()
	End Sub

	Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)
		Me.ParentRecordCardViewModel = ParentRecordCardViewModel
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

	Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of AuditionGenreModel))
		If ServerReply.Success Then
			Me.vmList.Clear()

			For Each li In ServerReply.ModelList
				Dim AuditionGenreViewModel As New AuditionGenreViewModel(Me, True)
				AuditionGenreViewModel.ItemModelBase = li
			Next

			RaisePropertyChanged("vmList")
			RaisePropertyChanged("vmFilteredList")
		End If

		' This runs even when the reply failed, so the previous items stay loaded and are
		' reselected.
		If vmList.Count > 0 Then SetSelected()


	End Sub

	Public Sub LoadDependantList(ByVal ItemList As List(Of AuditionGenreModel))
		' A new collection instance replaces the old one instead of clearing it.
		vmList = New ObservableCollection(Of AuditionGenreViewModel)
		For Each li In ItemList
			Dim AuditionGenreViewModel As New AuditionGenreViewModel(Me, True)
			AuditionGenreViewModel.ItemModel = li

		Next


		If vmList.Count > 0 Then SetSelected()
		RaisePropertyChanged("vmList")
		RaisePropertyChanged("vmFilteredList")
	End Sub

	Public Overloads Function Add(ByVal AuditionGenreModel As AuditionGenreModel) As AuditionGenreViewModel
		Dim AuditionGenreViewModel As New AuditionGenreViewModel(Me, True)
		AuditionGenreViewModel.ID = AuditionGenreModel.AuditionGenre
		AuditionGenreViewModel.ItemModelBase = AuditionGenreModel

		Return AuditionGenreViewModel

	End Function


	Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)
		' ID must be in vmList; otherwise FirstOrDefault gives Nothing and this call throws.
		' An empty name signals that every property changed.
		vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
	End Sub

	Public Sub IncrementUpdateStages()
		If ParentRecordCardViewModel IsNot Nothing Then
			' This uses the same pending-change filter as UpdateListAsync, so one stage is
			' added only when that method will report progress.
			If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
				ParentRecordCardViewModel.UpdateStages += 1
			End If
		End If
	End Sub

	Public Property GenreLK As List(Of LKGenreViewModel)
		Get
			Dim ret As List(Of LKGenreViewModel)

			' A dependant collection reads the list from its parent by property name, and the
			' setter's value is then ignored.
			If IsDependancyViewModel Then
				ret = ParentViewModel.GetValue(Of List(Of LKGenreViewModel))("GenreLK")
			Else
				ret = m_GenreLK
			End If

			Return ret
		End Get
		Set(value As List(Of LKGenreViewModel))
			m_GenreLK = value
		End Set
	End Property

	Public ReadOnly Property AvailableGenreLK As List(Of LKGenreViewModel)
		Get
			Dim ret As List(Of LKGenreViewModel)

			If IsDependancyViewModel Then
				ret = ParentViewModel.GetValue(Of List(Of LKGenreViewModel))("AvailableGenreLK")
			Else
				' Only genres not archived can be chosen. GenreLK must already be set, as
				' LoadLookups does.
				ret = (From x In GenreLK Where Not x.Archive).ToList
			End If

			Return ret
		End Get
	End Property


	Public Shared ReadOnly Property AuditionGenreViewModelCollection_DesignMode As AuditionGenreViewModelCollection
		Get
			Dim AuditionGenreViewModelCollection As New AuditionGenreViewModelCollection
			AuditionGenreViewModelCollection.vmList.Add(AuditionGenreViewModel.AuditionGenreViewModel_DesignMode)
			Return AuditionGenreViewModelCollection
		End Get
	End Property

	Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
		With New AuditionGenreProxy
			Dim reply As ServerModelReplyContext(Of AuditionGenreModel)
			reply = Await .GetAuditionGenreAsync(ID, False)
			If reply.Success Then
				' A successful reply with no model leaves the current list as it is.
				If reply.Model IsNot Nothing Then
					vmList.Clear()
					Dim AuditionGenreViewModel As New AuditionGenreViewModel(Me, True)
					AuditionGenreViewModel.ItemModelBase = reply.Model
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


	Public Async Function GetItemsByGenre(ByVal Genre As Guid) As Task(Of ServerModelListReplyContext(Of AuditionGenreModel))
		With New AuditionGenreProxy
			Dim reply As ServerModelListReplyContext(Of AuditionGenreModel)
			reply = Await .GetAuditionGenreByGenreAsync(Genre, False)
			' Lookups are loaded after the list, even when the reply failed.
			LoadList(reply)
			If Not IsDependancyViewModel Then
				LookupsLoaded = Await LoadLookups()
			End If
			Return reply
		End With

	End Function

	Public Async Function GetItemsByAudition(ByVal Audition As Guid) As Task(Of ServerModelListReplyContext(Of AuditionGenreModel))
		With New AuditionGenreProxy
			Dim reply As ServerModelListReplyContext(Of AuditionGenreModel)
			reply = Await .GetAuditionGenreByAuditionAsync(Audition, False)
			LoadList(reply)
			If Not IsDependancyViewModel Then
				LookupsLoaded = Await LoadLookups()
			End If
			Return reply
		End With

	End Function

	Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
		Dim reply As New ServerReplyContext

		Dim proxy As New AuditionGenreProxy
		Dim listSyncModels As List(Of syncAuditionGenreModel) = New List(Of syncAuditionGenreModel)
		Dim listSyncDeleteIDs As List(Of Guid) = New List(Of Guid)

		For Each li As AuditionGenreViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
			' The first branch wins, so a deleted item whose lookup has ModifyProperties set
			' goes to the sync update list, not to the sync delete list.
			If li.LKAuditionGenreViewModel IsNot Nothing AndAlso li.LKAuditionGenreViewModel.ModifyProperties Then
				Dim syncAuditionGenreModel As New syncAuditionGenreModel
				With syncAuditionGenreModel
					.AuditionGenre = li.AuditionGenre
					.Audition = li.Audition
					.Genre = li.Genre
				End With
				listSyncModels.Add(syncAuditionGenreModel)

			ElseIf li.ItemModelBase.IsDeleted Then
				listSyncDeleteIDs.Add(li.AuditionGenre)
			End If
		Next

		' Sync copies are written before the main list, and a failed sync call returns at
		' once, leaving the main list unsaved.
		If listSyncModels.Count > 0 Then
			reply = Await proxy.UpdateAuditionGenreListToSyncAsync(True, listSyncModels, False)
			If Not reply.Success Then Return reply
		End If

		If listSyncDeleteIDs.Count > 0 Then
			reply = Await proxy.DeleteAuditionGenreListToSyncAsync(True, listSyncDeleteIDs, False)
			If Not reply.Success Then Return reply
		End If

		Dim listModels As List(Of AuditionGenreModel) = vmList.Where(Function(AuditionGenreViewModel) AuditionGenreViewModel.ItemModelBase IsNot Nothing AndAlso AuditionGenreViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(AuditionGenreViewModel) AuditionGenreViewModel.ItemModel).ToList
		If listModels.Count > 0 Then
			reply = Await proxy.UpdateAuditionGenreListAsync(listModels, False)
			If reply.Success Then

				For Each li As AuditionGenreViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
					' Lookup rows are refreshed only for added or modified items; a failed
					' lookup reply is ignored.
					Dim LKAuditionGenreModelReply = Await proxy.AuditionGenreLookupItemAsync(li.AuditionGenre, False)
					If LKAuditionGenreModelReply.Success Then
						If li.LKAuditionGenreViewModel IsNot Nothing Then
							li.LKAuditionGenreViewModel.LKAuditionGenreModel = LKAuditionGenreModelReply.Model
						End If
					End If
				Next

			End If

			' Counted whenever there were pending changes, even if the update failed, so
			' progress matches the stage added by IncrementUpdateStages.
			If ParentRecordCardViewModel IsNot Nothing Then
				ParentRecordCardViewModel.UpdateProgress += 1
			End If
		End If
		' With nothing pending, this is the new ServerReplyContext created at the start;
		' otherwise it is the last server reply.
		Return reply
	End Function

	Public Overrides Async Function LoadLookups() As Task(Of Boolean)
		If Not LookupsLoaded Then
			' Set before the await, so a second call made while loading does not start another
			' load.
			LookupsLoaded = True
			If Not IsDependancyViewModel Then

				With New GenreProxy
					Dim LKGenreModelListReply As ServerLKModelListReplyContext(Of LKGenreModel)
					LKGenreModelListReply = Await .GenreLookupAsync("", False)
					Dim lst As New List(Of LKGenreViewModel)
					If LKGenreModelListReply.Success Then
						For Each li In LKGenreModelListReply.ModelList
							lst.Add(New LKGenreViewModel With {.LKGenreModel = li})

						Next
						GenreLK = lst
					Else
						' On a failed reply the list is set to empty rather than Nothing, so
						' AvailableGenreLK can still filter it.
						GenreLK = New List(Of LKGenreViewModel)
					End If
					RaisePropertyChanged("AvailableGenreLK")
				End With


				RaisePropertyChanged("Genre_DisplayName")
				RaisePropertyChanged("Genre_DisplayName")

			End If
		End If

		' Always True, even when the lookup call failed.
		Return True
	End Function

#End Region

End Class
