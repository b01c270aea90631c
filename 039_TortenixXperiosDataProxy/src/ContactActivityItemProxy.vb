Imports System.Net.Http
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Client for the "ContactActivityItem" web service routes. Every call awaits with
''' ConfigureAwait(False), so code after each await does not resume on the caller's synchronization
''' context.
''' </summary>
Public Class ContactActivityItemProxy
	Inherits TortenixBaseProxy

	Sub New()
		MyBase.New
	End Sub

	''' <summary>
	''' Sets up a new proxy instance with an API service connection dependent on the given API key.
	''' </summary>
	''' <param name="APIKey">Authorises proxy to access resources and check resource access.</param>
	''' <param name="UseMaster">Sets up proxy to make a connection to the master database instance when specified</param>
	''' <param name="UseUnauthorisedAPIService">Prevents proxy from defaulting to an unauthorized API service connection.
	''' Developer caution must be observed automatically defaulting an API service to an unithorised setting.
	''' Always identify which API Key to use and pass the API Key to the proxy.</param>
	''' <remarks>An unauthorised proxy calling this method will fail to connect to the web service API</remarks>
	Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
		' Unlike the overload without a key, this constructor defaults UseUnauthorisedAPIService
		' to True.
		MyBase.New
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		MyBase.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' Sets up a new proxy instance with an API service connection dependent on the given API key.
	''' </summary>
	''' <param name="UseMaster">Sets up proxy to make a connection to the master database instance when specified</param>
	''' <param name="UseUnauthorisedAPIService">Prevents proxy from defaulting to an unauthorized API service connection.
	''' Developer caution must be observed automatically defaulting an API service to an unithorised setting.
	''' Always identify which API Key to use and pass the API Key to the proxy.</param>
	''' <remarks>An unauthorised proxy calling this method will fail to connect to the web service API</remarks>
	Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
		MyBase.New
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		MyBase.UseMasterDatabase = UseMaster
	End Sub

	''' <summary>
	''' Updates contact activity item model archive to the API web service data resource.
	''' </summary>
	''' <param name="ContactActivityItemModels">Contact activity item model list with new data content.</param>
	''' <returns>Server reply context</returns>
	Async Function UpdateContactActivityItemModelListAsync(ByVal ContactActivityItemModels As List(Of ContactActivityItemModel)) As Task(Of ServerReplyContext)
		' An empty list returns a fresh ServerReplyContext without contacting the service. The
		' list must not be Nothing, because Count is read before anything else.
		If ContactActivityItemModels.Count > 0 Then
			' Only models flagged as added, modified or deleted are sent. If the list holds only
			' unchanged models, this filtered list is empty but is still passed to the update
			' call.
			Dim ModifiedContactActivityItemModels = (From m In ContactActivityItemModels Where m.IsAddedOrModified Or m.IsDeleted).ToList

			Dim Reply = Await UpdateModelListAsync(Of ContactActivityItemModel)("ContactActivityItem", ModifiedContactActivityItemModels).ConfigureAwait(False)
			' Change flags are cleared only when the whole batch succeeds. After a failed save
			' every model keeps its flags, so the same list can be resubmitted. Unchanged models
			' were never sent and are left untouched.
			If Reply.Success Then
				For Each Model In ModifiedContactActivityItemModels
					Model.AcceptAllChanges()
				Next
			End If
			Return Reply
		Else
			Return New ServerReplyContext
		End If
	End Function

	''' <summary>
	''' Returns the completed contact activity item model list from the web API service.
	''' </summary>
	''' <returns>ContactActivityItemModel List</returns>
	Async Function GetContactActivityItemModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))
		' With the defaults this gives "IncludeArchive=False&Offset=0&Take=10000". Booleans are
		' written as "True" or "False".
		Dim strParams = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

		Return Await GetModelListAsync(Of ContactActivityItemModel)("ContactActivityItem/GetContactActivityItemModelList", strParams).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Retrieves a ContactActivityItemModel matching the given parameters from the API.
	''' </summary>
	''' <param name="ContactActivityItem">Matches model to a web service resource uniuely by ContactActivityItem value.</param>
	''' <returns>ContactActivityItemModel if call is successful, or NULL</returns>
	Async Function GetContactActivityItemModelAsync(ByVal ContactActivityItem As Guid) As Task(Of ServerModelReplyContext(Of ContactActivityItemModel))
		' The Guid is written in its default hyphenated 36-character form.
		Dim strParams = $"ContactActivityItem={ContactActivityItem}"

		Return Await GetModelAsync(Of ContactActivityItemModel)("ContactActivityItem", strParams).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Retrieves the full Contact Activity Item Model List by Recipient.
	''' </summary>
	''' <returns>A list of Contact Activity Item ModelS</returns>
	Public Async Function GetContactActivityItemModelListByRecipientAsync(Recipient As Guid) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))
		Dim strParams = $"Recipient={Recipient}"

		Return Await GetModelListAsync(Of ContactActivityItemModel)("ContactActivityItem/GetContactActivityItemModelListByRecipient", strParams).ConfigureAwait(False)

	End Function

	''' <summary>
	''' Retrieves the full Contact Activity Item Model List by ContactID.
	''' </summary>
	''' <returns>A list of Contact Activity Item ModelS</returns>
	Public Async Function GetContactActivityItemModelListByContactIDAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))
		Dim strParams = $"ContactID={ContactID}"

		Return Await GetModelListAsync(Of ContactActivityItemModel)("ContactActivityItem/GetContactActivityItemModelListByContactID", strParams).ConfigureAwait(False)

	End Function

	''' <summary>
	''' Retrieves a list of ContactActivityItemModels matching the given parameters from the API.
	''' </summary>
	''' <param name="ContactActivity">Returns all ContactActivityItemModels with a matching ContactActivity</param>
	''' <returns>A list of ContactActivityItemModels from the API</returns>
	Public Async Function GetContactActivityItemModelListByContactActivityAsync(ContactActivity As Guid) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))
		Dim strParams = $"ContactActivity={ContactActivity}"

		Return Await GetModelListAsync(Of ContactActivityItemModel)("ContactActivityItem/GetContactActivityItemModelListByContactActivity", strParams).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Retrieves a list of ContactActivityItemModels from the API matching the given LinkType and LinkID
	''' </summary>
	''' <param name="LinkType">The record type that this ContactActivityItem is attached to</param>
	''' <param name="LinkID">The linked record's GUID</param>
	''' <returns>A list of ContactActivityItemModels from the API</returns>
	Public Async Function GetContactActivityItemModelListByLinkTypeLinkIDAsync(LinkType As Integer, LinkID As Guid?) As Task(Of ServerModelListReplyContext(Of ContactActivityItemModel))
		' When LinkID has no value, it interpolates to an empty string and "LinkID=" is sent with
		' nothing after it. For example, LinkType 3 with no LinkID gives "LinkType=3&LinkID=".
		Dim strParams = $"LinkType={LinkType}&LinkID={LinkID}"

		Return Await GetModelListAsync(Of ContactActivityItemModel)("ContactActivityItem/GetContactActivityItemModelListByLinkTypeLinkID", strParams).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Updates a contact activity item model to the API web service data resource.
	''' </summary>
	''' <param name="ContactActivityItemModel">Contact activity item model with changed content.</param>
	''' <returns>Server reply context</returns>
	Async Function UpdateContactActivityItemModelAsync(ByVal ContactActivityItemModel As ContactActivityItemModel) As Task(Of ServerReplyContext)
		Dim Reply = Await UpdateModelAsync(Of ContactActivityItemModel)("ContactActivityItem", ContactActivityItemModel).ConfigureAwait(False)
		' The model's change tracking is cleared only on success, so a failed update can be
		' retried with the same instance.
		If Reply.Success Then ContactActivityItemModel.AcceptAllChanges()
		Return Reply
	End Function

End Class
