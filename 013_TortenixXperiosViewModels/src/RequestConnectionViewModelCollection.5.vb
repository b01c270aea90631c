' Loads lookup rows for request connections from the server into this collection, with each method
' using a different Guid filter. Each method opens a RequestConnectionProxy using the collection's
' UseMaster setting and awaits one lookup call. For every returned row it wraps the lookup model
' in an LKRequestConnectionViewModel, builds a RequestConnectionViewModel with this collection as
' its first argument, and awaits its InitialiseDataloadAsync. ClearList chooses between replacing
' the current VmList contents and merging the new rows into them.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class RequestConnectionViewModelCollection
	Inherits ListBaseViewModelCollection(Of RequestConnectionViewModel)

#Region "Methods/Implements"

#Region "Public"

#Region "Lookup"

	''' <summary>
	''' Fetches the request connections for one resource group and builds a view model for each
	''' returned row.
	''' </summary>
	Public Async Function GetLookupByResourceGroupAsync(ResourceGroup As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

		' The list is cleared before the server call, so when ClearList is True a failed reply
		' leaves VmList empty.
		If ClearList Then VmList.Clear()

		' The Using block disposes the proxy on every exit, including the early return on failure.
		Using Proxy As New RequestConnectionProxy(UseMaster, False)
			Dim Reply As ServerLKModelListReplyContext(Of LKRequestConnectionModel) = Await Proxy.RequestConnectionLookupByResourceGroupAsync(ResourceGroup)

			' On failure the server's reply is converted and returned, and no view models are
			' built.
			If Not Reply.Success Then Return Reply.ToServerReplyContext

			For Each I As LKRequestConnectionModel In Reply.ModelList
				If Not ClearList Then
					' When merging, rows whose ID matches an existing RequestConnectionID are
					' skipped. For example, if the list holds A and B and the reply returns B and
					' C, only C gets a new view model.
					If VmList.Any(Function(J As RequestConnectionViewModel) J.RequestConnectionID = I.ID) Then Continue For
				End If
				' View models are initialised one at a time, in reply order.
				Await (New RequestConnectionViewModel(Me, True, Nothing, New LKRequestConnectionViewModel With {.LKRequestConnectionModel = I}, False)).InitialiseDataloadAsync
			Next
		End Using

		' On success a new ServerReplyContext is returned, not the proxy's reply.
		Return New ServerReplyContext

	End Function

	''' <summary>
	''' Same flow as the resource group lookup, filtered by resource type.
	''' </summary>
	Public Async Function GetLookupByResourceTypeAsync(ResourceType As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

		If ClearList Then VmList.Clear()

		Using Proxy As New RequestConnectionProxy(UseMaster, False)
			Dim Reply As ServerLKModelListReplyContext(Of LKRequestConnectionModel) = Await Proxy.RequestConnectionLookupByResourceTypeAsync(ResourceType)

			If Not Reply.Success Then Return Reply.ToServerReplyContext

			For Each I As LKRequestConnectionModel In Reply.ModelList
				If Not ClearList Then
					If VmList.Any(Function(J As RequestConnectionViewModel) J.RequestConnectionID = I.ID) Then Continue For
				End If
				Await (New RequestConnectionViewModel(Me, True, Nothing, New LKRequestConnectionViewModel With {.LKRequestConnectionModel = I}, False)).InitialiseDataloadAsync
			Next
		End Using

		Return New ServerReplyContext

	End Function

	''' <summary>
	''' Same flow, filtered by school ID.
	''' </summary>
	Public Async Function GetLookupBySchoolIDAsync(SchoolID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

		If ClearList Then VmList.Clear()

		Using Proxy As New RequestConnectionProxy(UseMaster, False)
			Dim Reply As ServerLKModelListReplyContext(Of LKRequestConnectionModel) = Await Proxy.RequestConnectionLookupBySchoolIDAsync(SchoolID)

			If Not Reply.Success Then Return Reply.ToServerReplyContext

			For Each I As LKRequestConnectionModel In Reply.ModelList
				If Not ClearList Then
					If VmList.Any(Function(J As RequestConnectionViewModel) J.RequestConnectionID = I.ID) Then Continue For
				End If
				Await (New RequestConnectionViewModel(Me, True, Nothing, New LKRequestConnectionViewModel With {.LKRequestConnectionModel = I}, False)).InitialiseDataloadAsync
			Next
		End Using

		Return New ServerReplyContext

	End Function

	''' <summary>
	''' Same flow, filtered by teacher ID.
	''' </summary>
	Public Async Function GetLookupByTeacherIDAsync(TeacherID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

		If ClearList Then VmList.Clear()

		Using Proxy As New RequestConnectionProxy(UseMaster, False)
			Dim Reply As ServerLKModelListReplyContext(Of LKRequestConnectionModel) = Await Proxy.RequestConnectionLookupByTeacherIDAsync(TeacherID)

			If Not Reply.Success Then Return Reply.ToServerReplyContext

			For Each I As LKRequestConnectionModel In Reply.ModelList
				If Not ClearList Then
					If VmList.Any(Function(J As RequestConnectionViewModel) J.RequestConnectionID = I.ID) Then Continue For
				End If
				Await (New RequestConnectionViewModel(Me, True, Nothing, New LKRequestConnectionViewModel With {.LKRequestConnectionModel = I}, False)).InitialiseDataloadAsync
			Next
		End Using

		Return New ServerReplyContext

	End Function

#End Region

#End Region

#End Region

End Class
