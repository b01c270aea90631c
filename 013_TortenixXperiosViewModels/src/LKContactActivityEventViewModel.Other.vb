Imports System.Runtime.CompilerServices
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LKContactActivityEventViewModel
	''' <summary>
	''' Loads only when no model is held yet. If one is already set, the ID argument is ignored
	''' and a new empty ServerReplyContext is returned, even when that model belongs to a
	''' different ID.
	''' </summary>
	Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
		If LKContactActivityEventModel Is Nothing Then
			Dim ContactActivityEventProxy As New ContactActivityEventProxy
			Dim OperationReply = Await ContactActivityEventProxy.ContactActivityEventLookupItemAsync(ID)
			' On failure the model stays Nothing, so a later call tries the lookup again. The
			' failed reply is handed back as a ServerReplyContext for the caller to inspect.
			If OperationReply.Success = False Then
				Return (OperationReply.ToServerReplyContext)
			End If
			' Set through the property rather than LKBaseModel so that the PropertyChanged
			' notification for LKContactActivityEventModel is raised.
			LKContactActivityEventModel = OperationReply.Model
		End If

		Return (New ServerReplyContext)
	End Function

End Class
