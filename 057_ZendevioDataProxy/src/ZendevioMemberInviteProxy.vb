Imports System.Net.Http
Imports Tortenix.Core
Imports Zendevio.Models

''' <summary>
''' Proxy for the ZendevioMemberInvite routes. Each method formats its arguments into a query
''' string and passes it, with the route, to the base GetAsync, GetListAsync, UpdateAsync or
''' UpdateListAsync. Guids are formatted in the default hyphenated form. Booleans are formatted
''' as True or False, so paging with IncludeArchive False, Offset 40 and Take 20 sends
''' "IncludeArchive=False&amp;Offset=40&amp;Take=20". Every await uses ConfigureAwait(False), so
''' code after it does not resume on the caller's context. Callers that touch UI-bound models
''' after a call must marshal back themselves.
''' </summary>
Public Class ZendevioMemberInviteProxy
	Inherits ZendevioBaseProxy

#Region " Construction "
	' ------------------------------------------------------------------------------------------
	' -- Constructs a new ZendevioMemberInviteProxy instance
	' -- using the standard settings.
	' ------------------------------------------------------------------------------------------
	Public Sub New()
		' -- Nothing more to do
	End Sub
	' ------------------------------------------------------------------------------------------
	' -- Constructs a new ZendevioMemberInviteProxy instance
	' -- using the standard settings.
	' -- 
	' -- UseUnauthorisedAPIService: Flag to denote if the unauthorised API should be used.
	' ------------------------------------------------------------------------------------------
	Public Sub New(ByVal UseUnauthorisedAPIService As Boolean)
		' The base is built first and the flag is set afterwards. The parameterless
		' constructor leaves the flag at whatever the base sets.
		MyBase.New()

		' -- Setup
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
	End Sub

#End Region

#Region " Process "
	' ------------------------------------------------------------------------------------------
	' -- Process function for the web service methods
	' ------------------------------------------------------------------------------------------
	Public Async Function SelectByOwnerAsync(ByVal ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioMemberInvite_SelectByOwnerModel))
		' -- Setup the query string section
		Dim QueryString As String = String.Format("ZendevioID={0}",
												  ZendevioID)

		' -- Run the query
		Return Await GetListAsync(Of ZendevioMemberInvite_SelectByOwnerModel)("ZendevioMemberInvite/SelectByOwner", QueryString).ConfigureAwait(False)
	End Function
	' ------------------------------------------------------------------------------------------

	' ------------------------------------------------------------------------------------------
	' -- Process function to Update the Zendevio Member Invites
	' ------------------------------------------------------------------------------------------
	Public Async Function UpdateZendevioMemberInviteListAsync(ByVal ZendevioMemberInviteModels As List(Of ZendevioMemberInviteModel)) As Task(Of ServerReplyContext)
		' -- Do we have anything?
		If ZendevioMemberInviteModels.Count > 0 Then
			' -- If so, package then up for use
			Dim ZendevioMemberInviteToUpdate As List(Of ZendevioMemberInviteModel) = ZendevioMemberInviteModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

			' -- Execute and return the respoce
			Dim lrc As ServerReplyContext = Await UpdateListAsync("ZendevioMemberInvite", ZendevioMemberInviteToUpdate).ConfigureAwait(False)
			' Changes are accepted only when the server reports success. On failure the models
			' keep their added, modified or deleted state, so a later call to this method
			' selects and sends them again. The list passed in must not be Nothing, because
			' Count is read before anything else. An empty list returns a new
			' ServerReplyContext without contacting the server. A non-empty list whose items
			' are all unchanged still calls UpdateListAsync, with an empty batch.
			If lrc.Success Then
				' -- Accept any changes on the copy
				For Each smi As ZendevioMemberInviteModel In ZendevioMemberInviteToUpdate
					' Only the models that were actually sent are accepted. Unchanged models
					' in the caller's list are left alone. This runs after the whole batch
					' succeeds, never per item, so a failed batch leaves every model pending.
					smi.AcceptAllChanges()
				Next
			End If

			' -- Notify the caller of the result
			Return lrc
		End If

		' -- Notify the caller that there is nothing to process
		Return New ServerReplyContext
	End Function
	' ------------------------------------------------------------------------------------------

	' ------------------------------------------------------------------------------------------
	' -- Process function for the web service methods
	' ------------------------------------------------------------------------------------------
	Public Async Function GetZendevioMemberInviteListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerModelListReplyContext(Of ZendevioMemberInviteModel))
		' -- Setup the query string section
		Dim QueryString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}",
												  IncludeArchive,
												  Offset,
												  Take)

		' -- Run the query
		Return Await GetListAsync(Of ZendevioMemberInviteModel)("ZendevioMemberInvite/GetZendevioMemberInviteList", QueryString).ConfigureAwait(False)
	End Function
	' ------------------------------------------------------------------------------------------
	Public Async Function GetZendevioMemberInviteAsync(ByVal ZendevioMemberInvite As Guid) As Task(Of ServerModelReplyContext(Of ZendevioMemberInviteModel))
		' -- Setup the query string section
		Dim QueryString As String = String.Format("ZendevioMemberInvite={0}",
												  ZendevioMemberInvite)

		' -- Run the query
		Return Await GetAsync(Of ZendevioMemberInviteModel)("ZendevioMemberInvite", QueryString).ConfigureAwait(False)
	End Function
	' ------------------------------------------------------------------------------------------
	Public Async Function GetZendevioMemberInviteByZendevioGroupAsync(ByVal ZendevioGroup As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioMemberInviteModel))
		' -- Setup the query string section
		Dim QueryString As String = String.Format("ZendevioGroup={0}",
												  ZendevioGroup)

		' -- Run the query
		Return Await GetListAsync(Of ZendevioMemberInviteModel)("ZendevioMemberInvite/GetZendevioMemberInviteByZendevioGroup", QueryString).ConfigureAwait(False)
	End Function
	' ------------------------------------------------------------------------------------------
	Public Async Function GetZendevioMemberInviteByZendevioIDAsync(ByVal ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioMemberInviteModel))
		' -- Setup the query string section
		Dim QueryString As String = String.Format("ZendevioID={0}",
												  ZendevioID)

		' -- Run the query
		Return Await GetListAsync(Of ZendevioMemberInviteModel)("ZendevioMemberInvite/GetZendevioMemberInviteByZendevioID", QueryString).ConfigureAwait(False)
	End Function
	' ------------------------------------------------------------------------------------------
	Public Async Function GetZendevioMemberInviteByInvitedByZendevioIDAsync(ByVal InvitedByZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioMemberInviteModel))
		' -- Setup the query string section
		Dim QueryString As String = String.Format("InvitedByZendevioID={0}",
												  InvitedByZendevioID)

		' -- Run the query
		Return Await GetListAsync(Of ZendevioMemberInviteModel)("ZendevioMemberInvite/GetZendevioMemberInviteByInvitedByZendevioID", QueryString).ConfigureAwait(False)
	End Function
	' ------------------------------------------------------------------------------------------
	Public Async Function GetZendevioMemberInviteByZendevioIDInviteStatusAsync(ByVal ZendevioID As Guid, ByVal InviteStatus As String) As Task(Of ServerModelListReplyContext(Of ZendevioMemberInviteModel))
		' -- Setup the query string section
		Dim QueryString As String = String.Format("ZendevioID={0}&InviteStatus={1}",
												  ZendevioID,
												  Uri.EscapeDataString(If(InviteStatus, "")))

		' -- Run the query
		Return Await GetListAsync(Of ZendevioMemberInviteModel)("ZendevioMemberInvite/GetZendevioMemberInviteByZendevioIDInviteStatus", QueryString).ConfigureAwait(False)
	End Function
	' ------------------------------------------------------------------------------------------
	Public Async Function UpdateZendevioMemberInviteAsync(ByVal ZendevioMemberInviteModel As ZendevioMemberInviteModel) As Task(Of ServerReplyContext)
		' -- Execute the request
		Dim rc As ServerReplyContext = Await UpdateAsync("ZendevioMemberInvite", ZendevioMemberInviteModel).ConfigureAwait(False)

		' -- Was the update successful?
		If rc.Success Then
			' -- Yes, notify the model
			ZendevioMemberInviteModel.AcceptAllChanges()
		End If

		' -- Notify the caller
		Return rc
	End Function
	' ------------------------------------------------------------------------------------------
#End Region

End Class
