' Loads, saves and lazily builds the item view models for one study member in the task panel.
' GetStudyMemberItemViewModelsAsync rebuilds the item collection only when none exists or a
' re-read is forced, then recalculates each item and raises change notifications for the
' collection and totals. LoadAsync fetches the item model once and then the parent's lookups.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class StudyMemberViewModel
	Implements ITaskPanelViewModel

	Public Async Function GetStudyMemberItemViewModelsAsync(Optional forceReReadOfItems As Boolean = False) As Task(Of ServerReplyContext)
		If Me.StudyMemberItemViewModelCollection Is Nothing Or forceReReadOfItems Then
			' The old collection is replaced before the fetch, so during the await the property
			' already points at the new, still empty collection.
			Me.StudyMemberItemViewModelCollection = New StudyMemberItemViewModelCollection(Me.RootViewModel, Me, True)
			Dim serverReply As ServerModelListReplyContext(Of StudyMemberItemModel) = Await Me.StudyMemberItemViewModelCollection.GetItemsByStudyMemberAsync(Me.StudyMember, False)

			If Not serverReply.Success Then
				DisplayErrorMessage("LoadAsync Strudy Items", serverReply.ErrorContext, True, Nothing)
			Else
				For Each studyMemberItem In Me.StudyMemberItemViewModelCollection.VmList
					studyMemberItem.Calculate()
				Next studyMemberItem
				RaisePropertyChanged("StudyMemberItemViewModelCollection")
				RaisePropertyChanged("TotalCharge_Formatted")
				RaisePropertyChanged("TotalDiscount_Formatted")
			End If

			Return serverReply
		End If

		' An already built collection that is not forced to re-read makes no server call and just
		' gets a new reply object.
		Return New ServerReplyContext
	End Function


	Public Async Function SaveAsync() As Task(Of ServerReplyContext) Implements ITaskPanelViewModel.SaveAsync
		Return Await SaveStudyMemberAsync()
	End Function

	Public Async Sub SaveDataService() Implements ITaskPanelViewModel.SaveDataService
		' Unmodified members are never sent; failures are shown here because an Async Sub returns
		' nothing to its caller.
		If Me.Modified Then
			Dim serverReply = Await SaveDataAsync()
			If Not serverReply.Success Then
				DisplayErrorMessage("Save Study Member", serverReply.ErrorContext, True, Nothing)
			End If
		End If
	End Sub

	Public Sub SaveData() Implements ITaskPanelViewModel.SaveData

	End Sub

	Public Async Function LoadAsync() As Task(Of ServerReplyContext)
		Dim serverReply As ServerReplyContext
		If Me.ItemModel Is Nothing Then
			serverReply = Await EnsureItemLoadedAsync()
			If serverReply.Success Then
				' Lookups are loaded only after the item itself loads successfully.
				Await ParentCollection.LoadLookupsAsync()
			End If
		Else
			serverReply = New ServerReplyContext
		End If

		Return serverReply
	End Function

	Public Async Function CalculateAsync() As Task(Of ServerObjectReplyContext(Of CalculationOutput))
		' No calculation runs here; an empty reply is returned in a completed task.
		Return Await Task.FromResult(New ServerObjectReplyContext(Of CalculationOutput))
	End Function




End Class
