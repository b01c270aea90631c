' Holds the full list of activity group view models loaded through the data proxy and exposes a
' filtered, size-capped view of it for lookups. LoadLookupItemsAsync rebuilds vmLK and links each
' item back to this collection. It then signals that vmFilteredLK changed and selects a default
' item through SetSelected. The filtered view depends on LKFilter and on the shared
' EnsembleViewModel settings for archive inclusion and the take limit.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Zendevio.ViewModels

Public Class LKActivityGroupViewModelCollection
	Inherits LKBaseViewModelCollection
	Implements Tortenix.Core.ViewModels.ILKBaseViewModelCollection

	Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKActivityGroupViewModel)

	Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKActivityGroupViewModel)
		Get
			' Until a load has run, there is no list and the view returns Nothing.
			If vmLK Is Nothing Then
				Return Nothing
			End If
			Try
				Dim fLK As IEnumerable(Of LKActivityGroupViewModel) = GetFilteredLKList()

				' A list from GetFilteredLKList takes priority. Otherwise the view does a
				' case-insensitive prefix match, so filter "ma" keeps "Maintenance" and skips
				' entries with no description. Either way Take caps the result: with LookupTakeNo
				' 50 and 120 matches, only the first 50 are returned.
				If fLK IsNot Nothing Then
					If EnsembleViewModel.IncludeArchive Then
						Return fLK.Take(EnsembleViewModel.LookupTakeNo)
					Else
						Return fLK.Where(Function(x) x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
					End If
				Else
					If EnsembleViewModel.IncludeArchive Then
						Return vmLK.Where(Function(x) x.ActivityGroupDsc IsNot Nothing AndAlso x.ActivityGroupDsc.ToLower.StartsWith(LKFilter.ToLower)).Take(EnsembleViewModel.LookupTakeNo)
					Else
						Return vmLK.Where(Function(x) x.ActivityGroupDsc IsNot Nothing AndAlso x.ActivityGroupDsc.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(EnsembleViewModel.LookupTakeNo)
					End If
				End If

			Catch ex As Exception
				' Any exception during filtering yields Nothing instead of reaching the binding.
				Return Nothing
			End Try
		End Get
	End Property

	Public Property vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKActivityGroupViewModel)
		Get
			Return m_vmLK
		End Get
		Set(ByVal value As System.Collections.ObjectModel.ObservableCollection(Of LKActivityGroupViewModel))
			' The handler is detached from the old list so a replaced collection stops calling
			' ListChanged.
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

	Private Sub ListChanged(ByVal sender As Object, ByVal e As EventArgs)
	End Sub

	Public Sub SetSelected(ByVal Index As Integer)
		' Index -1 picks the first shown, non-archived item. Any other index refers to a position
		' in the filtered, capped view, not in vmLK.
		If Index = -1 Then
			CurrentLKModel = vmFilteredLK.Where(Function(x) x.ShowItem = True And
							  x.Archive = False).FirstOrDefault
		Else
			Me.CurrentLKModel = vmFilteredLK(Index)
		End If
	End Sub

	Public Overrides Sub RefreshModifiedItem(ID As Guid)
		' The null-conditional call makes an unknown ID a no-op.
		Me.vmLK.Where(Function(LK) LK.ID = ID).FirstOrDefault?.LookupChanged("")
	End Sub

	Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "",
	   Optional UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

		Dim proxy As New DataProxy.ActivityGroupProxy
		Dim reply = Await proxy.ActivityGroupLookupAsync(Predicate, UseMaster)

		If Not reply.Success Then
			' A failed load still leaves an empty list instead of Nothing, so the Count check
			' below can run.
			Me.vmLK = New ObjectModel.ObservableCollection(Of LKActivityGroupViewModel)
		Else
			Me.vmLK = New ObjectModel.ObservableCollection(Of LKActivityGroupViewModel)
			For Each m As LKActivityGroupModel In reply.ModelList
				Dim vm As New LKActivityGroupViewModel
				vm.LKActivityGroupModel = m
				vm.ParentCollection = Me
				Me.vmLK.Add(vm)
			Next
		End If

		' vmFilteredLK is computed and raises no change event itself, so it is raised here after
		' the list is rebuilt.
		Me.RaisePropertyChanged("vmFilteredLK")
		If Me.vmLK.Count > 0 Then
			SetSelected(-1)
		End If

		' The proxy's reply is returned whether or not the load succeeded.
		Return reply

	End Function

End Class
