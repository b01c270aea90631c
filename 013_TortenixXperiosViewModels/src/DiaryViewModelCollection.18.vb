' Loads diary lookup entries from DiaryProxy into this collection as DiaryViewModel objects,
' constructed with this collection as their first argument. The pupil lookup first fetches an
' owner's entries, then uses each entry's plan year and session number to fetch companion entries
' for that session. Edits and saves go through the shared list helpers.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core.DataEnums

Partial Public Class DiaryViewModelCollection
	Inherits ListBaseViewModelCollection(Of DiaryViewModel)

#Region "Get/Lookup ViewModels & Models"

	Public Async Function GetDiaryByPupilActivityIDLookupAsync(ByVal PupilActivityID As Guid, ByVal ActivityPlanYear As Guid?) As Task(Of ServerReplyContext)
		' If any entry already has this owner, the pupil's diary counts as loaded, so the server
		' is not called and PupilFilteredDiaryList is not raised.
		If Me.VmList.Any(Function(x) x.Owner = PupilActivityID) Then
			Return New ServerReplyContext
		End If

		Await Me.LoadLookupsAsync()

		Using SessionBasedObjectSvr As New DiaryProxy
			Dim returnObj As ServerLKModelListReplyContext(Of LKDiaryModel)
			' A given plan year narrows the owner lookup; without one, all of the owner's entries
			' are fetched.
			If ActivityPlanYear.HasValue Then
				returnObj = Await SessionBasedObjectSvr.DiaryLookupByActivityPlanYearOwnerAsync(ActivityPlanYear.Value, PupilActivityID)
			Else
				returnObj = Await SessionBasedObjectSvr.DiaryLookupByOwnerAsync(PupilActivityID)
			End If

			If returnObj.Success Then

				For Each Model In returnObj.ModelList
					Dim NewViewModel = New DiaryViewModel(Me, True, Nothing, New LKDiaryViewModel With {.LKDiaryModel = Model}, False)
				Next

			Else
				Return returnObj.ToServerReplyContext
			End If

			' Second pass: each owner entry's plan year must have a value. Session entries with
			' ContactCategory 512 are left out, and DiaryIDs already in the list are skipped.
			For Each Model In returnObj.ModelList
				Dim sessionObj = Await SessionBasedObjectSvr.DiaryLookupByActivityPlanYearSessionNoAsync(Model.ActivityPlanYear.Value, Model.SessionNo)
				If sessionObj.Success Then

					For Each SessionModel In sessionObj.ModelList.Where(Function(x) x.ContactCategory <> 512)
						If Not Me.VmList.Any(Function(m) m.DiaryID = SessionModel.DiaryID) Then
							Dim NewViewModel = New DiaryViewModel(Me, True, Nothing, New LKDiaryViewModel With {.LKDiaryModel = SessionModel}, False)
						End If
					Next

				Else
					' Entries added before a failing session lookup stay in the list.
					Return sessionObj.ToServerReplyContext
				End If
			Next
		End Using

		' Raised only once every lookup has succeeded.
		RaisePropertyChanged("PupilFilteredDiaryList")

		Return New ServerReplyContext
	End Function

	Public Async Function GetDiaryByActivityPlanYearLookupAsync(ByVal ActivityPlanYear As Guid) As Task(Of ServerReplyContext)
		Using SessionBasedObjectSvr As New DiaryProxy
			Dim returnObj = Await SessionBasedObjectSvr.DiaryLookupByActivityPlanYearAsync(ActivityPlanYear)
			If returnObj.Success Then
				For Each Model In returnObj.ModelList
					' Entries whose DiaryID is already in the list are skipped, so repeated calls
					' for a plan year add no duplicates.
					Dim ThisDiary = (From m In Me.VmList Where m.DiaryID = Model.DiaryID).FirstOrDefault
					If ThisDiary Is Nothing Then
						Dim NewViewModel = New DiaryViewModel(Me, True, Nothing, New LKDiaryViewModel With {.LKDiaryModel = Model}, False)
					End If
				Next

			Else
				Return returnObj.ToServerReplyContext
			End If

		End Using

		Return New ServerReplyContext
	End Function

	Public Async Function PrepareForEditAsync(ByVal Value As DiaryViewModel) As Task
		If Value Is Nothing Then Exit Function
		' An item whose ItemModel is already set is treated as loaded.
		If Value.ItemModel IsNot Nothing Then Exit Function

		Dim ReturnObj = Await Value.GetItemAsync(0)

		If ReturnObj.Success = False Then
			DisplayErrorMessage("Get Diary", ReturnObj.ErrorContext, True, Nothing)
		End If
	End Function

	Public Async Function UpdateDiaryAsync() As Task(Of ServerReplyContext)
		Dim ReturnProcess As ServerReplyContext

		' Every object state is sent.
		ReturnProcess = Await UpdateListAsync(ObjectStateActionEnum.All)
		If ReturnProcess.Success = False Then Return ReturnProcess

		Return ReturnProcess
	End Function

#End Region

End Class
