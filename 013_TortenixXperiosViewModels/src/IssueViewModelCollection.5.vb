' Loads issue lookup data through an IssueProxy opened per call with the collection's UseMaster
' flag. Each returned model is wrapped in an LKIssueViewModel inside a new IssueViewModel tied to
' this collection. One method fetches a single issue by ID, makes it the current list item and
' returns it. The two list methods fetch by predicate or by allocated contact and can clear VmList
' first. A failed proxy reply is returned as a reply context before any view model is built.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class IssueViewModelCollection

	Public Async Function GetLookupItemAsync(ID As System.Guid) As System.Threading.Tasks.Task(Of ServerObjectReplyContext(Of Tortenix.Xperios.ViewModels.IssueViewModel))
		Dim sReply As New ServerObjectReplyContext(Of Tortenix.Xperios.ViewModels.IssueViewModel)
		Dim vm As Tortenix.Xperios.ViewModels.IssueViewModel

		Using iProxy As New IssueProxy(Me.UseMaster, False)
			Dim lr = Await iProxy.IssueLookupItemAsync(ID)

			If lr.Success = False Then
				sReply.SetError(lr.ErrorContext, "")
				Return sReply
			End If

			vm = New IssueViewModel(Me, True, Nothing, New LKIssueViewModel With {.LKIssueModel = lr.Model}, False)
			Await vm.InitialiseDataloadAsync()

			sReply.ReplyObject = vm
			' The view model becomes current only after its data load has been awaited.
			Await Me.SetCurrentListItemAsync(vm)
		End Using

		Return sReply
	End Function

	Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As System.Threading.Tasks.Task(Of ServerReplyContext)
		If ClearList Then Me.VmList.Clear()

		Using iProxy As New IssueProxy(Me.UseMaster, False)
			Dim lr = Await iProxy.IssueLookupAsync(Predicate)

			' If ClearList was true, a failure here leaves VmList cleared and skips the refresh.
			If lr.Success = False Then Return lr.ToServerReplyContext

			For Each it In lr.ModelList
				' Models are initialised one at a time, in reply order. Each view model is neither
				' kept nor added here; only the collection passed to its constructor links it
				' back.
				Await (New IssueViewModel(Me, True, Nothing, New LKIssueViewModel With {.LKIssueModel = it}, False)).InitialiseDataloadAsync()
			Next
		End Using

		Me.RefreshCollectionList()

		Return New ServerReplyContext
	End Function

	Public Async Function GetLookupByAllocatedToContactIDAsync(AllocatedToContactID As System.Guid, Optional ClearList As Boolean = True) As System.Threading.Tasks.Task(Of ServerReplyContext)
		If ClearList Then Me.VmList.Clear()

		Using iProxy As New IssueProxy(Me.UseMaster, False)
			Dim lr = Await iProxy.IssueLookupByAllocatedToContactIDAsync(AllocatedToContactID)

			If lr.Success = False Then Return lr.ToServerReplyContext

			' With ClearList false, an ID already in VmList is skipped, so appending the same
			' contact's issues twice adds no duplicates.
			For Each it In lr.ModelList
				'skip issues that are already in the list
				If Not ClearList AndAlso Me.VmList.Any(Function(x) x.ID = it.ID) Then Continue For

				Await (New IssueViewModel(Me, True, Nothing, New LKIssueViewModel With {.LKIssueModel = it}, False)).InitialiseDataloadAsync()
			Next
		End Using

		' This method does not call RefreshCollectionList.
		Return New ServerReplyContext
	End Function

	Public Class AllocatedToMember
		Public Property DisplayName As String
		Public Property MemberID As System.Guid
		Public Property Individual As Boolean
	End Class

	Public Class IssueDay
		Public Property IssueDate As Date
		Public Property IssueCount As Integer
	End Class

	Private Class EffectedArea
		Public Property AreaID As System.Guid
		Public Property Area As String
		Public Property Count As Integer
	End Class

End Class
