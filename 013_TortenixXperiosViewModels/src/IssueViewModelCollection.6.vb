' Loads issue lookup entries from the server into this collection's view model list, filtered by
' customer, issue area, classification or severity. The four methods follow the same pattern:
' optionally clear the list, query an IssueProxy, and stop on a failed reply. Otherwise each
' returned lookup model is wrapped in an IssueViewModel attached to this collection, and its data
' load is awaited. When ClearList is False, the results are merged into the existing list.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class IssueViewModelCollection

#Region "Lookups"

#Region "Customer"


	''' <summary>
	''' Fetches the lookups for one customer ID. A failed query returns the converted proxy reply; a
	''' successful one returns a newly constructed ServerReplyContext.
	''' </summary>
	Public Async Function GetLookupByCustomerIDAsync(ByVal CustomerID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

		' The list is cleared before the server call, so a failed lookup leaves it empty rather
		' than holding the earlier results.
		If ClearList Then
			Me.VmList.Clear()
		End If

		' Using disposes the proxy on every exit, including the early failure return.
		Using DBProxy As New IssueProxy(UseMaster:=Me.UseMaster)

			Dim SRC As ServerLKModelListReplyContext(Of LKIssueModel) = Await DBProxy.IssueLookupByCustomerIDAsync(CustomerID)

			' On failure no view models are built, and the converted reply carries the failure
			' back to the caller.
			If SRC.Success = False Then
				Return SRC.ToServerReplyContext
			End If

			For Each iModel As LKIssueModel In SRC.ModelList
				' When merging, any item whose ID already matches is skipped, so repeated
				' calls add no duplicates. Each check scans the whole list.
				If Not ClearList Then
					If Me.VmList.Any(Function(vm) vm.ID = iModel.ID) Then
						Continue For
					End If
				End If
				' Each view model gets no item model, only the lookup model wrapped in an
				' LKIssueViewModel. Every data load is awaited before the next item starts, so
				' entries are handled one at a time in server order.
				Await New IssueViewModel(
					ParentCollection:=Me,
					Attach:=True, ItemModel:=Nothing,
					LkViewModel:=New LKIssueViewModel() With {.LKIssueModel = iModel}
				).InitialiseDataloadAsync()

			Next

		End Using

		Return New ServerReplyContext

	End Function

#End Region

#Region "IssueArea"


	''' <summary>
	''' Works like the customer lookup, but filters by issue area.
	''' </summary>
	Public Async Function GetLookupByIssueAreaAsync(ByVal IssueArea As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

		If ClearList Then
			Me.VmList.Clear()
		End If

		Using DBProxy As New IssueProxy(UseMaster:=Me.UseMaster)

			Dim SRC As ServerLKModelListReplyContext(Of LKIssueModel) = Await DBProxy.IssueLookupByIssueAreaAsync(IssueArea)

			If SRC.Success = False Then
				Return SRC.ToServerReplyContext
			End If

			For Each iModel As LKIssueModel In SRC.ModelList
				' Same merge check as the customer lookup: existing IDs are skipped.
				If Not ClearList Then
					If Me.VmList.Any(Function(vm) vm.ID = iModel.ID) Then
						Continue For
					End If
				End If
				Await New IssueViewModel(
					ParentCollection:=Me,
					Attach:=True, ItemModel:=Nothing,
					LkViewModel:=New LKIssueViewModel() With {.LKIssueModel = iModel}
				).InitialiseDataloadAsync()

			Next

		End Using

		Return New ServerReplyContext

	End Function

#End Region

#Region "IssueClassification"


	''' <summary>
	''' Works like the customer lookup, but filters by issue classification.
	''' </summary>
	Public Async Function GetLookupByIssueClassificationAsync(ByVal IssueClassification As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

		If ClearList Then
			Me.VmList.Clear()
		End If

		Using DBProxy As New IssueProxy(UseMaster:=Me.UseMaster)

			Dim SRC As ServerLKModelListReplyContext(Of LKIssueModel) = Await DBProxy.IssueLookupByIssueClassificationAsync(IssueClassification)

			If SRC.Success = False Then
				Return SRC.ToServerReplyContext
			End If

			For Each iModel As LKIssueModel In SRC.ModelList
				If Not ClearList Then
					If Me.VmList.Any(Function(vm) vm.ID = iModel.ID) Then
						Continue For
					End If
				End If
				Await New IssueViewModel(
					ParentCollection:=Me,
					Attach:=True, ItemModel:=Nothing,
					LkViewModel:=New LKIssueViewModel() With {.LKIssueModel = iModel}
				).InitialiseDataloadAsync()

			Next

		End Using

		Return New ServerReplyContext

	End Function

#End Region

#Region "IssueSeverity"


	''' <summary>
	''' Works like the customer lookup, but filters by issue severity.
	''' </summary>
	Public Async Function GetLookupByIssueSeverityAsync(ByVal IssueSeverity As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

		If ClearList Then
			Me.VmList.Clear()
		End If

		Using DBProxy As New IssueProxy(UseMaster:=Me.UseMaster)

			Dim SRC As ServerLKModelListReplyContext(Of LKIssueModel) = Await DBProxy.IssueLookupByIssueSeverityAsync(IssueSeverity)

			If SRC.Success = False Then
				Return SRC.ToServerReplyContext
			End If

			For Each iModel As LKIssueModel In SRC.ModelList
				If Not ClearList Then
					If Me.VmList.Any(Function(vm) vm.ID = iModel.ID) Then
						Continue For
					End If
				End If
				Await New IssueViewModel(
					ParentCollection:=Me,
					Attach:=True, ItemModel:=Nothing,
					LkViewModel:=New LKIssueViewModel() With {.LKIssueModel = iModel}
				).InitialiseDataloadAsync()

			Next

		End Using

		' Reached only after every returned entry has been processed.
		Return New ServerReplyContext

	End Function

#End Region
#End Region

End Class
