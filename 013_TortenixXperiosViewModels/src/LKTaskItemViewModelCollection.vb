' Loads task lookup entries through TaskItemProxy into an observable list of view models and
' exposes a filtered view of that list for selection. LoadLookupItemsAsync replaces VMLK with a
' new collection, then optionally selects an item via SetSelectedAsync, which reads VMFilteredLK.
' VMFilteredLK is computed on each read from VMLK and LKFilter, so the load raises a change notice
' for it.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class LKTaskItemViewModelCollection : Inherits LKBaseViewModelCollection

#Region "Read Only Properties"

	Public ReadOnly Property VMFilteredLK() As IEnumerable(Of LKTaskItemViewModel)
		Get
			' A 36-character filter with a hyphen at index 8, as in the 8-4-4-4-12 Guid text form,
			' matches items by exact ID text; other filters go through GetFilteredLKList, whose
			' Nothing result means the whole list is returned.
			If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" Then
				Return VMLK.Where(Function(pim) pim.ID.ToString = LKFilter)
			Else
				Try
					If VMLK Is Nothing Then
						Return Nothing
					End If
					Dim myList As IEnumerable(Of LKTaskItemViewModel) = GetFilteredLKList()
					If myList IsNot Nothing Then
						Return myList
					Else
						Return VMLK
					End If
				Catch ex As Exception
					Return Nothing
				End Try
			End If
		End Get
	End Property

	Private m_vmLK As ObservableCollection(Of LKTaskItemViewModel)
	Public Property VMLK() As ObservableCollection(Of LKTaskItemViewModel)
		Get
			Return m_vmLK
		End Get
		Set(ByVal Value As ObservableCollection(Of LKTaskItemViewModel))
			' The handler moves from the old collection to the new one, so a replaced list no
			' longer calls ListChanged.
			If m_vmLK IsNot Nothing Then
				RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			End If
			m_vmLK = Value

			If m_vmLK IsNot Nothing Then
				AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
			End If
			RaisePropertyChanged("VMLK")

		End Set
	End Property


#End Region

#Region "Base Overrides"
	Private Sub ListChanged(sender As Object, e As EventArgs)
	End Sub

	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		VMLK.Where(Function(x) x.ID = ID).FirstOrDefault.LookupChanged("")
	End Sub

#End Region


	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
		Dim replyItem As ServerLKModelListReplyContext(Of LKTaskItemModel)

		replyItem = Await New TaskItemProxy().TaskItemLookupAsync(Predicate)

		' Both branches start with a new empty collection, so a failed reply leaves it empty; the
		' reply is still returned so callers can check Success.
		If Not replyItem.Success Then
			VMLK = New ObservableCollection(Of LKTaskItemViewModel)
		Else
			VMLK = New ObservableCollection(Of LKTaskItemViewModel)
			For Each ItemModel In replyItem.ModelList
				VMLK.Add(New LKTaskItemViewModel With {.LKTaskItemModel = ItemModel,
														.ParentCollection = Me})
			Next
		End If

		If AutoSelect AndAlso VMLK.Count > 0 Then
			Await SetSelectedAsync(-1)
		End If

		RaisePropertyChanged("VMFilteredLK")
		Return replyItem
	End Function


	Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task
		' Index -1 picks the first filtered item that is shown and not archived, or Nothing when
		' there is none.
		If Index = -1 Then
			Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) x.ShowItem = True And x.Archive = False).FirstOrDefault)
		Else
			Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
		End If
	End Function


End Class
