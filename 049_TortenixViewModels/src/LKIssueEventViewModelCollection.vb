' Holds issue-event lookup view models loaded from the server and exposes them through a filtered,
' size-limited view. Reading vmFilteredLK with no list loaded starts a background load keyed on
' the filter text, unless LoadLargeTableLKRecords returns True. The load replaces vmLK, raises a
' change for vmFilteredLK and selects the first shown, unarchived item. FilterChanged clears vmLK
' so the next read loads again, and m_LoadingFilter stops the same filter being requested twice at
' once.
Imports System.Collections.ObjectModel
Imports Zendevio.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.Models
Imports Tortenix.Core

Public Class LKIssueEventViewModelCollection
	Inherits LKBaseViewModelCollection


	Public ReadOnly Property vmFilteredLK() As IEnumerable(Of LKIssueEventViewModel)
		Get
			Try
				If vmLK Is Nothing Then
					If Not LoadLargeTableLKRecords() Then
						' A filter of "ab" starts nothing, while "abc" queries IssueID like
						' 'abc%'.
						If LKFilter.Length >= 3 AndAlso LKFilter <> m_LoadingFilter Then
							Dim sFilter As String = LKFilter
							m_LoadingFilter = sFilter
							Task.Run(Async Function()
								Try
									' Quotes are doubled so a filter such as O'Neil stays inside
									' the SQL string literal.
									Await LoadLookupItemsAsync("IssueID like '" & sFilter.Replace("'", "''") & "%'")
								Finally
									' The marker is cleared only if no newer filter has replaced
									' it.
									If m_LoadingFilter = sFilter Then m_LoadingFilter = Nothing
								End Try
								' A result for a filter that has since changed is dropped.
								If sFilter <> LKFilter Then vmLK = Nothing
								RaisePropertyChanged("vmFilteredLK")
							End Function).ConfigureAwait(False)
						End If
					End If
					' Callers get Nothing while a load is pending.
					Return Nothing
				End If
				Dim vmSearchLKList As IEnumerable(Of LKIssueEventViewModel) = GetFilteredLKList()
				If vmSearchLKList IsNot Nothing Then
					Return vmSearchLKList
				End If
				If EnsembleViewModel.IncludeArchive Then
					Return vmLK.Take(EnsembleViewModel.LookupTakeNo)
				End If
				' Archived items are removed before Take, so up to LookupTakeNo unarchived items
				' are returned.
				Return vmLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
			Catch ex As Exception
				Return Nothing
			End Try
		End Get
	End Property

	Public Property vmLK() As ObservableCollection(Of LKIssueEventViewModel)
		Get
			Return m_vmLK
		End Get
		Set(Value As ObservableCollection(Of LKIssueEventViewModel))
			If m_vmLK IsNot Nothing Then
				RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			End If
			m_vmLK = Value
			If m_vmLK IsNot Nothing Then
				AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			End If
			RaisePropertyChanged("vmLK")
		End Set
	End Property
	Private m_vmLK As ObservableCollection(Of LKIssueEventViewModel)
	Private m_LoadingFilter As String

	Private Sub ListChanged(sender As Object, e As EventArgs)

	End Sub

	Public Sub SetSelected(Index As Integer)
		' A filter change during a load leaves no list to select from.
		Dim Items = vmFilteredLK
		If Items Is Nothing Then Return
		If Index = -1 Then
			Me.CurrentLKModel = Items.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault
		Else
			' Index is counted in the filtered list, not in vmLK.
			CurrentLKModel = Items(Index)
		End If
	End Sub

	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		' With no list loaded, this does nothing.
		Dim LK As LKIssueEventViewModel = vmLK?.Where(Function(x) x.ID = ID).FirstOrDefault
		If LK IsNot Nothing Then LK.LookupChanged()
	End Sub


	Public Overrides Sub FilterChanged()
		vmLK = Nothing
	End Sub

	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		Dim proxy As New IssueEventProxy
		Dim ReplyContext As ServerLKModelListReplyContext(Of Models.LKIssueEventModel) = Await proxy.IssueEventLookupAsync(Predicate, UseMaster)
		' The list is filled and counted here, as a filter change may clear vmLK meanwhile.
		Dim LoadedList As New ObservableCollection(Of ViewModels.LKIssueEventViewModel)
		' A failed reply still installs an empty list, so vmLK is not Nothing and the next read of
		' vmFilteredLK does not start another load.
		If Not ReplyContext.Success Then
			vmLK = LoadedList
		Else
			For Each LKIssueEventModel As Models.LKIssueEventModel In ReplyContext.ModelList
				Dim vm As New ViewModels.LKIssueEventViewModel With {
				.LKIssueEventModel = LKIssueEventModel
			}
				vm.ParentCollection = Me
				LoadedList.Add(vm)
			Next
			vmLK = LoadedList
		End If

		RaisePropertyChanged("vmFilteredLK")

		' This runs after vmLK is set, because SetSelected reads vmFilteredLK.
		If LoadedList.Count > 0 Then
			SetSelected(-1)
		End If

		Return ReplyContext
	End Function

	Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)
		Dim ReplyContext As ServerReplyContext = Await Task.FromResult(New ServerReplyContext)
		Return ReplyContext
	End Function

End Class
