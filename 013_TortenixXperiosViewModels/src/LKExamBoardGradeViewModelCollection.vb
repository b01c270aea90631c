' Holds the exam board grade lookup list loaded from the proxy and exposes a filtered view of it
' for binding. LoadLookupItemsAsync rebuilds VMLK and raises the VMFilteredLK change. It then may
' auto-select through SetSelectedAsync, which picks from the filtered view and not from VMLK. The
' filter combines LKFilter, the shared IncludeArchive flag and the LookupTakeNo cap.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKExamBoardGradeViewModelCollection
	Inherits LKBaseViewModelCollection

	Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKExamBoardGradeViewModel)
		Get
			Try
				' A 36-character filter with a hyphen at index 8 has the layout of a GUID
				' string; this branch matches by ID and applies neither
				' the archive rule nor the take cap.
				If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
					Return VMLK.Where(Function(x) x.ID.ToString.ToLower = LKFilter.ToLower)
				End If

				If VMLK Is Nothing Then Return Nothing
				' A non-null list from GetFilteredLKList takes precedence. Otherwise descriptions
				' are matched case-insensitively by prefix, so "gr" matches "Grade A" but not "A
				' grade".
				Dim FilteredList As IEnumerable(Of LKExamBoardGradeViewModel) = GetFilteredLKList()
				If FilteredList IsNot Nothing Then
					' Archived items are removed before the cap, so the cap counts only
					' non-archived items.
					If XperiosViewModel.IncludeArchive Then
						Return FilteredList.Take(XperiosViewModel.LookupTakeNo)
					Else
						Return FilteredList.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
					End If
				Else
					If XperiosViewModel.IncludeArchive Then
						Return VMLK.Where(Function(x) x.ExamBoardGradeDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
					Else
						Return VMLK.Where(Function(x) x.ExamBoardGradeDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
					End If
				End If
			Catch ex As Exception
				' Any exception while filtering gives bindings Nothing instead of propagating.
				Return Nothing
			End Try
		End Get
	End Property

	Private m_vmLK As ObservableCollection(Of LKExamBoardGradeViewModel)
	Public Property VMLK As ObservableCollection(Of LKExamBoardGradeViewModel)
		Get
			Return m_vmLK
		End Get
		Set(value As ObservableCollection(Of LKExamBoardGradeViewModel))
			' The handler is detached from the outgoing collection before the swap so that only
			' the current list stays subscribed.
			If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			m_vmLK = value
			If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			RaisePropertyChanged("VMLK")
		End Set
	End Property

	Private Sub ListChanged(sender As Object, e As EventArgs)
	End Sub

	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		' The null-conditional call makes an unknown ID a no-op, but VMLK itself must already be
		' set.
		VMLK.Where(Function(x) x.ID = ID).FirstOrDefault?.LookupChanged("")
	End Sub

	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of Core.ServerReplyContext)
		Dim reply As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) = Await New ExamBoardGradeProxy().ExamBoardGradeLookupAsync(Predicate)
		If reply.Success = False Then
			' A failed load still replaces the list with an empty collection, so stale items
			' disappear, and the failing reply is returned to the caller.
			VMLK = New ObservableCollection(Of LKExamBoardGradeViewModel)

		Else
			VMLK = New ObservableCollection(Of LKExamBoardGradeViewModel)
			For Each Item In reply.ModelList
				' Each item gets a back-reference to this collection through ParentCollection.
				VMLK.Add(New LKExamBoardGradeViewModel() With {.LKExamBoardGradeModel = Item, .ParentCollection = Me})
			Next
		End If

		' Auto-selection runs only for a non-empty list and uses the special index -1.
		If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
		RaisePropertyChanged("VMFilteredLK")
		Return reply
	End Function

	Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

		If Index = -1 Then
			' Index -1 selects the first filtered item whose model ID equals Guid.Empty, or
			' Nothing if there is none. Other indexes are positions in the filtered view, and an
			' out-of-range index yields Nothing.
			Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.LKExamBoardGradeModel.ID = Guid.Empty).FirstOrDefault)
		Else
			Await SetCurrentLKViewModelAsync(VMFilteredLK.ElementAtOrDefault(Index))
		End If
	End Function
End Class
