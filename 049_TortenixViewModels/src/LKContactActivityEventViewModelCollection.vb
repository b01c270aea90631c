' Holds contact activity event lookup entries as view models and serves a filtered, capped list of
' them to bound views. Reading vmFilteredLK while no list is loaded may start a background server
' search on the typed filter and returns Nothing. LoadLookupItemsAsync then fills vmLK, raises a
' change notice so the view reads the list again, and selects the first visible entry.
' FilterChanged clears vmLK, so the next read starts a new search.
Imports System.Collections.ObjectModel
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class LKContactActivityEventViewModelCollection : Inherits LKBaseViewModelCollection


	Private m_vmLK As ObservableCollection(Of LKContactActivityEventViewModel)

	Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKContactActivityEventViewModel)
		Get
			Try
				If vmLK Is Nothing Then
					'load small tables on main thread
					If Not LoadLargeTableLKRecords() Then
						'do not filter short Lookup Tables
						' Reads made while a search for the same filter is running start no other.
						If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
							' The filter is copied before the task starts so the search and the
							' in-flight marker keep this read's value even if LKFilter changes
							' meanwhile.
							Dim Filter As String = LKFilter
							m_LoadingFilter = Filter
							Dim t = Task.Run(Function() LoadSmallTableLKRecordsAsync(Filter)).ConfigureAwait(False)
						End If
					End If

					' Callers get Nothing while loading; the finished load raises a change notice
					' for vmFilteredLK.
					Return Nothing
				End If


				Dim filtered As IEnumerable(Of LKContactActivityEventViewModel) = GetFilteredLKList()

				' With no filtered list, at most LookupTakeNo entries are shown, and archived ones
				' are left out unless archives are included.
				If filtered IsNot Nothing Then
					Return filtered
				ElseIf EnsembleViewModel.IncludeArchive Then
					Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
				Else
					Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
				End If
			Catch ex As Exception
				Return Nothing
			End Try
		End Get
	End Property


	Public Property vmLK As ObservableCollection(Of LKContactActivityEventViewModel)
		Get
			Return m_vmLK
		End Get
		Set(value As ObservableCollection(Of LKContactActivityEventViewModel))
			' Moving the handler from the old list to the new one stops a replaced list from still
			' calling ListChanged.
			If m_vmLK IsNot Nothing Then
				RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			End If

			m_vmLK = value

			If m_vmLK IsNot Nothing Then
				AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			End If

			RaisePropertyChanged("vmLK")
		End Set
	End Property

	Private Sub ListChanged(sender As Object, e As EventArgs)
	End Sub


	Public Sub SetSelected(Index As Integer)
		If Index = -1 Then
			CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
		Else
			CurrentLKModel = vmFilteredLK(Index)
		End If
	End Sub

	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		vmLK?.Where(Function(LK As LKContactActivityEventViewModel) LK.ID = ID).FirstOrDefault()?.LookupChanged("")
	End Sub

	Public Overrides Sub FilterChanged()
		vmLK = Nothing
	End Sub

	Private m_LoadingFilter As String

	Private Async Function LoadSmallTableLKRecordsAsync(Filter As String) As Task
		Try
			' Quotes are doubled, so a filter of O'Br gives the predicate EventType like 'O''Br%'.
			Await LoadLookupItemsAsync("EventType like '" & Filter.Replace("'", "''") & "%'", False).ConfigureAwait(False)
		Finally
			' The marker is cleared only if no newer search replaced it, so a finished search for
			' abc leaves a running abcd search marked.
			If m_LoadingFilter = Filter Then m_LoadingFilter = Nothing
		End Try
		RaisePropertyChanged("vmFilteredLK")
	End Function

	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

		Dim Proxy As New ContactActivityEventProxy
		Dim MyReply = Await Proxy.ContactActivityEventLookupAsync(Predicate, UseMaster).ConfigureAwait(False)

		' A failed reply still leaves an empty list rather than Nothing, so vmFilteredLK starts no
		' more searches until FilterChanged.
		If Not MyReply.Success Then
			vmLK = New ObservableCollection(Of LKContactActivityEventViewModel)
		Else
			vmLK = New ObservableCollection(Of LKContactActivityEventViewModel)
			For Each modelButton As LKContactActivityEventModel In MyReply.ModelList
				Dim vmButton As New LKContactActivityEventViewModel()
				vmButton.LKContactActivityEventModel = modelButton
				vmButton.ParentCollection = Me
				vmLK.Add(vmButton)
			Next

		End If

		RaisePropertyChanged("vmFilteredLK")
		If vmLK.Count > 0 Then
			SetSelected(-1)
		End If
		Return MyReply
	End Function

	Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
		' Returns an empty reply without contacting the server.
		Return Await Task.FromResult(New ServerReplyContext())

	End Function


End Class
