' Wraps the member-request service routes in typed async calls that all go through the base proxy.
' Read methods turn their arguments into a query string and pass the base reply straight back
' without inspecting it. The two save methods send models through the base update calls and clear
' change tracking only when the reply reports success. The list save sends just the models that
' changed and makes no server call for an empty list. The constructor chosen decides whether the
' base UseUnauthorisedAPIService flag is set before any call is made.
Imports Tortenix.Core
Imports Zendevio.Models
''' <summary>
''' Client access to the ZendevioMemberRequest service routes. Each query builds a query string and
''' returns the base proxy's reply context; saves clear change tracking only after a successful
''' reply.
''' </summary>
Public Class ZendevioMemberRequestProxy
	Inherits ZendevioBaseProxy

	Public Sub New()
		MyBase.New
	End Sub

	''' <summary>
	''' Runs the base constructor first and then sets its UseUnauthorisedAPIService flag; the
	''' parameterless overload leaves that flag at its base default.
	''' </summary>
	Public Sub New(UseUnauthorisedAPIService As Boolean)
		MyBase.New
		MyBase.UseUnauthorisedAPIService = UseUnauthorisedAPIService
	End Sub

	Public Async Function SelectByGroupAsync(ZendevioGroupID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioMemberRequest_SelectByGroupModel))
		Dim _Parameters As String

		' A Guid interpolates in its hyphenated 36-character form, which holds only hex digits and
		' hyphens, so it needs no escaping.
		_Parameters = $"ZendevioGroupID={ZendevioGroupID}"
		Return Await GetListAsync(Of ZendevioMemberRequest_SelectByGroupModel)("ZendevioMemberRequest/SelectByGroup", _Parameters).ConfigureAwait(False)

	End Function


	Public Async Function GetZendevioMemberRequestByZendevioGroupRequestStatusAsync(ZendevioGroup As Guid, RequestStatus As String) As Task(Of ServerModelListReplyContext(Of ZendevioMemberRequestModel))
		Dim _Parameters As String

		' Nothing becomes an empty string before escaping, and EscapeDataString percent-encodes
		' the text, so "On Hold" is sent as "On%20Hold" and a literal & or = cannot split the
		' query.
		_Parameters = $"ZendevioGroup={ZendevioGroup}&RequestStatus={Uri.EscapeDataString(If(RequestStatus, ""))}"
		Return Await GetListAsync(Of ZendevioMemberRequestModel)("ZendevioMemberRequest/GetZendevioMemberRequestByZendevioGroupRequestStatus", _Parameters).ConfigureAwait(False)

	End Function


	Public Async Function UpdateZendevioMemberRequestAsync(ZendevioMemberRequestModel As ZendevioMemberRequestModel) As Task(Of ServerReplyContext)
		Dim _Result As ServerReplyContext

		' The interpolated string has no placeholders, so it is just the route name, and the whole
		' model is sent as the body.
		_Result = Await UpdateAsync(Of ZendevioMemberRequestModel)($"ZendevioMemberRequest", ZendevioMemberRequestModel).ConfigureAwait(False)

		' On failure the model keeps its change flags, so the same model can be saved again.
		If _Result.Success Then
			'the save was successful so do any steps needed with the returned model
			'for most objects there are no steps needed here
			'Accept Changes on Any Children
			ZendevioMemberRequestModel.AcceptAllChanges()
		End If

		Return _Result

	End Function


	Public Async Function UpdateZendevioMemberRequestListAsync(ZendevioMemberRequestModels As List(Of ZendevioMemberRequestModel)) As Task(Of ServerReplyContext)
		Dim _rlt As ServerReplyContext
		Dim _Changes As List(Of ZendevioMemberRequestModel)

		' The list must not be Nothing, since Count is read directly; an empty list returns a
		' default reply without contacting the server.
		If ZendevioMemberRequestModels.Count > 0 Then

			' Unchanged models are filtered out, so five models with two modified and one deleted
			' send three; if none changed, an empty list is still sent.
			_Changes = (From m In ZendevioMemberRequestModels Where m.IsAddedOrModified Or m.IsDeleted).ToList()

			_rlt = Await UpdateListAsync(Of ZendevioMemberRequestModel)($"ZendevioMemberRequest", _Changes).ConfigureAwait(False)

			' Only the models that were sent get AcceptAllChanges; unchanged ones in the caller's
			' list are not touched.
			If _rlt.Success Then
				'the save was successful so do any steps needed with the returned model list
				For Each _Current In _Changes
					'accept any changes to the child objects
					_Current.AcceptAllChanges()
				Next
			End If

			Return _rlt

		Else
			Return New ServerReplyContext
		End If

	End Function


	Public Async Function SelectByOwnerAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioMemberRequest_SelectByOwnerModel))
		Dim _Parameters As String

		_Parameters = $"ZendevioID={ZendevioID}"
		Return Await GetListAsync(Of ZendevioMemberRequest_SelectByOwnerModel)("ZendevioMemberRequest/SelectByOwner", _Parameters).ConfigureAwait(False)

	End Function


	Public Async Function SelectCountByOwnerAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioMemberRequest_SelectCountByOwnerModel))
		Dim _Parameters As String

		_Parameters = $"ZendevioID={ZendevioID}"
		Return Await GetListAsync(Of ZendevioMemberRequest_SelectCountByOwnerModel)("ZendevioMemberRequest/SelectCountByOwner", _Parameters).ConfigureAwait(False)

	End Function


	Public Async Function GetZendevioMemberRequestListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioMemberRequestModel))
		Dim _Parameters As String

		' Booleans interpolate as "True" or "False", and Offset and Take pass through unchecked,
		' for example IncludeArchive=False&Offset=20&Take=10.
		_Parameters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await GetListAsync(Of ZendevioMemberRequestModel)("ZendevioMemberRequest/GetZendevioMemberRequestList", _Parameters).ConfigureAwait(False)

	End Function


	Public Async Function GetZendevioMemberRequestAsync(ZendevioMemberRequest As Guid) As Task(Of ServerModelReplyContext(Of ZendevioMemberRequestModel))
		Dim _Parameters As String

		_Parameters = $"ZendevioMemberRequest={ZendevioMemberRequest}"
		' Uses GetAsync on the bare route, so the reply carries one model rather than a list.
		Return Await GetAsync(Of ZendevioMemberRequestModel)("ZendevioMemberRequest", _Parameters).ConfigureAwait(False)

	End Function


	Public Async Function GetZendevioMemberRequestByZendevioGroupAsync(ZendevioGroup As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioMemberRequestModel))
		Dim _Parameters As String

		_Parameters = $"ZendevioGroup={ZendevioGroup}"
		Return Await GetListAsync(Of ZendevioMemberRequestModel)("ZendevioMemberRequest/GetZendevioMemberRequestByZendevioGroup", _Parameters).ConfigureAwait(False)

	End Function


	Public Async Function GetZendevioMemberRequestByZendevioIDAsync(ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioMemberRequestModel))
		Dim _Parameters As String

		_Parameters = $"ZendevioID={ZendevioID}"
		Return Await GetListAsync(Of ZendevioMemberRequestModel)("ZendevioMemberRequest/GetZendevioMemberRequestByZendevioID", _Parameters).ConfigureAwait(False)

	End Function


	''' <summary>
	''' Follows the same single-key pattern as the lookups above; only the query key and route
	''' differ.
	''' </summary>
	Public Async Function GetZendevioMemberRequestByProcessedByZendevioIDAsync(ProcessedByZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioMemberRequestModel))
		Dim _Parameters As String

		_Parameters = $"ProcessedByZendevioID={ProcessedByZendevioID}"
		Return Await GetListAsync(Of ZendevioMemberRequestModel)("ZendevioMemberRequest/GetZendevioMemberRequestByProcessedByZendevioID", _Parameters).ConfigureAwait(False)

	End Function

End Class
