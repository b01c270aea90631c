Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

''' <summary>
''' Each method builds one query string and makes one base-class call. The reply context is
''' returned unchanged, so success or failure must be checked by the caller. Every method here
''' awaits with ConfigureAwait(False).
''' </summary>
Public Class ZendevioADMgrProxy
	Inherits DataProxy.TortenixBaseProxy

	''' <summary>
	''' Creates a new parameterless instance of the ZendevioADMgrProxy class.
	''' </summary>
	Public Sub New()
		' Both constructors set this flag, so every instance has it on whichever constructor
		' is used. This one leaves UseUnauthorisedAPIService at the base class's value.
		UseMasterDatabase = True
	End Sub
	''' <summary>
	''' Creates a new instance of the ZendevioADMgrProxy class.
	''' </summary>
	''' <param name="UseUnauthorisedAPIService">Sets the TortenixBaseProxy.UseUnauthorisedAPIService to enable/disable access to the unauthenticated API endpoints.</param>
	Public Sub New(UseUnauthorisedAPIService As Boolean)
		' Assigned to the inherited property through Me, because the parameter has the same
		' name.
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		UseMasterDatabase = True
	End Sub
	''' <summary>
	''' Calls the server endpoint
	''' <list type="table">
	''' <item>
	''' <description>ZendevioADMgr/DeleteZendevioContactByID</description>
	''' </item>
	''' </list>
	''' </summary>
	''' <param name="ZendevioID">ZendevioContactModel.ZendevioSecureRecord.ID</param>
	''' <returns>ServerReplyContext</returns>
	Public Async Function DeleteZendevioContactByIDAsync(ByVal ZendevioID As Guid) As Task(Of Core.ServerReplyContext)
		Dim sReplyContext As Core.ServerReplyContext

		' Guid.ToString gives the hyphenated 36-character form, which is URL-safe as it
		' stands. Guid.Empty is not rejected and is sent like any other ID.
		Dim sParams As String = String.Format("ZendevioID={0}", ZendevioID.ToString)
		' ConfigureAwait(False) lets the continuation run off the caller's context. Callers
		' that touch UI state after awaiting must marshal back themselves.
		sReplyContext = Await PostAsync("ZendevioADMgr/DeleteZendevioContactByID", sParams).ConfigureAwait(False)
		Return sReplyContext

	End Function
	''' <summary>
	''' Calls the server endpoint
	''' <list type="table">
	''' <item>
	''' <description>ZendevioADMgr/GetUserThumbnail</description>
	''' </item>
	''' </list>
	''' </summary>
	''' <param name="ZendevioID">ZendevioContactModel.ZendevioSecureRecord.ID.</param>
	''' <returns>ServerObjectReplyContext(Of Byte())</returns>
	Public Async Function GetUserThumbnailAsync(ByVal ZendevioID As Guid) As Task(Of Core.ServerObjectReplyContext(Of Byte()))
		Dim s_ReplyContext As Core.ServerObjectReplyContext(Of Byte())

		Dim sParams As String = String.Format("ZendevioID={0}", ZendevioID.ToString)
		' The reply wraps a Byte() holding the stored thumbnail.
		s_ReplyContext = Await GetObjectAsync(Of Byte())("ZendevioADMgr/GetUserThumbnail", sParams).ConfigureAwait(False)
		Return s_ReplyContext

	End Function
	''' <summary>
	'''	Calls the server endpoint
	''' <list type="table">
	''' <item>
	''' <description>ZendevioADMgr/UpdateUserThumbnail</description>
	''' </item>
	''' </list>
	''' </summary>
	''' <param name="ZendevioID">ZendevioContactModel.ZendevioSecureRecord.ID</param>
	''' <param name="Thumbnail">ZendevioContactModel.Thumbnail(64x64)</param>
	''' <returns>ServerReplyContext</returns>
	Public Async Function UpdateUserThumbnailAsync(ByVal ZendevioID As Guid, ByVal Thumbnail As Byte()) As Task(Of Core.ServerReplyContext)
		Dim s_ReplyContext As Core.ServerReplyContext

		Dim sParams As String = String.Format("ZendevioID={0}", ZendevioID.ToString)
		' The ID travels in the query and the image bytes travel as the body. No size or
		' format check is made here, so the bytes go as given.
		s_ReplyContext = Await PostObjectAsync("ZendevioADMgr/UpdateUserThumbnail", sParams, Thumbnail).ConfigureAwait(False)
		Return s_ReplyContext

	End Function
	''' <summary>
	''' Calls the server endpoint
	''' <list type="table">
	''' <item>
	''' <description>ZendevioADMgr/EnableZendevioContact</description>
	''' </item>
	''' </list>
	''' </summary>
	''' <param name="ZendevioID">ZendevioContactModel.ZendevioSecureRecord.ID.</param>
	''' <returns>ServerReplyContext</returns>
	Public Async Function EnableZendevioContactAsync(ByVal ZendevioID As Guid) As Task(Of Core.ServerReplyContext)
		Dim sReplyContext As Core.ServerReplyContext

		Dim sParams As String = String.Format("ZendevioID={0}", ZendevioID.ToString)
		sReplyContext = Await PostAsync("ZendevioADMgr/EnableZendevioContact", sParams).ConfigureAwait(False)
		Return sReplyContext

	End Function
	''' <summary>
	''' Calls the server endpoint
	''' <list type="table">
	''' <item>
	''' <description>ZendevioADMgr/DisableZendevioContact</description>
	''' </item>
	''' </list>
	''' </summary>
	''' <param name="ZendevioID">ZendevioContactModel.ZendevioSecureRecord.ID</param>
	''' <returns>ServerReplyContext</returns>
	Public Async Function DisableZendevioContactAsync(ByVal ZendevioID As Guid) As Task(Of Core.ServerReplyContext)
		Dim sReplyContext As Core.ServerReplyContext

		Dim sParams As String = String.Format("ZendevioID={0}", ZendevioID.ToString)
		sReplyContext = Await PostAsync("ZendevioADMgr/DisableZendevioContact", sParams).ConfigureAwait(False)
		Return sReplyContext

	End Function
	''' <summary>
	''' Calls the server endpoint
	''' <list type="table">
	''' <item>
	''' <description>ZendevioADMgr/DeleteZendevioContactMFA</description>
	''' </item>
	''' </list>
	''' </summary>
	''' <param name="ZendevioID">ZendevioContactModel.ZendevioSecureRecord.ID.</param>
	''' <returns>ServerReplyContext</returns>
	Public Async Function DeleteZendevioContactMFAAsync(ByVal ZendevioID As Guid) As Task(Of Core.ServerReplyContext)
		Dim sReplyContext As Core.ServerReplyContext

		Dim sParams As String = String.Format("ZendevioID={0}", ZendevioID.ToString)
		sReplyContext = Await PostAsync("ZendevioADMgr/DeleteZendevioContactMFA", sParams).ConfigureAwait(False)
		Return sReplyContext

	End Function
	''' <summary>
	''' Calls the server endpoint
	''' <list type="table">
	''' <item>
	''' <description>ZendevioADMgr/GetTenantModel</description>
	''' </item>
	''' </list>
	''' </summary>
	''' <returns>ServerModelReplyContext(Of ZendevioTenantModel)</returns>
	Public Async Function GetTenantModelAsync() As Task(Of Core.ServerModelReplyContext(Of Tortenix.Xperios.Models.ZendevioTenantModel))
		Dim sReplyContext As Core.ServerModelReplyContext(Of Tortenix.Xperios.Models.ZendevioTenantModel)

		' There are no parameters, so the reply depends on the server alone.
		sReplyContext = Await GetModelAsync(Of Tortenix.Xperios.Models.ZendevioTenantModel)("ZendevioADMgr/GetTenantModel", "").ConfigureAwait(False)
		Return sReplyContext

	End Function
	''' <summary>
	''' Calls the server endpoint
	''' <list type="table">
	''' <item>
	''' <description>ZendevioADMgr/GetZendevioContactModelByID</description>
	''' </item>
	''' </list>
	''' </summary>
	''' <param name="ZendevioID">ZendevioContactModel.ZendevioSecureRecord.ID.</param>
	''' <returns>ServerModelReplyContext(ZendevioContactModel)</returns>
	Public Async Function GetZendevioContactModelByIDAsync(ByVal ZendevioID As Guid) As Task(Of Core.ServerModelReplyContext(Of ZendevioContactModel))
		Dim sReplyContext As ServerModelReplyContext(Of ZendevioContactModel)

		Dim sParams As String = String.Format("ZendevioID={0}", ZendevioID.ToString)
		' A Guid that matches no contact is not caught here. The outcome is whatever the reply
		' context reports.
		sReplyContext = Await GetModelAsync(Of ZendevioContactModel)("ZendevioADMgr/GetZendevioContactModelByID", sParams).ConfigureAwait(False)
		Return sReplyContext

	End Function
	''' <summary>
	''' Calls the server endpoint
	''' <list type="table">
	''' <item>
	''' <description>ZendevioADMgr/SearchUsers</description>
	''' </item>
	''' </list>
	''' </summary>
	''' <param name="FilterValue">Search Filter String in the format of ([field][operator][value],[field][operator][value]).</param>
	''' <param name="PageSize">Number of records per page.</param>
	''' <param name="PageNo">Page Number.</param>
	''' <returns>ServerModelListReplyContext(Of ZendevioContactModel)</returns>
	Public Async Function SearchUsersAsync(ByVal FilterValue As String, ByVal PageSize As Integer, ByVal PageNo As Integer) As Task(Of Core.ServerModelListReplyContext(Of ZendevioContactModel))
		Dim sReplyContext As Core.ServerModelListReplyContext(Of ZendevioContactModel)

		' FilterValue holds its own operators and commas, so it is escaped as a single value
		' to keep '=', ',' and '&' from splitting the query. For example
		' "Surname=Smith,Year>7" goes out as "Surname%3DSmith%2CYear%3E7". A null filter is
		' sent as an empty value. PageSize and PageNo are passed as given, so zero or negative
		' values reach the server unchanged.
		Dim sParams As String = String.Format("FilterValue={0}&PageSize={1}&PageNo={2}", Uri.EscapeDataString(If(FilterValue, String.Empty)), PageSize, PageNo)
		sReplyContext = Await GetModelListAsync(Of ZendevioContactModel)("ZendevioADMgr/SearchUsers", sParams).ConfigureAwait(False)
		Return sReplyContext

	End Function
	''' <summary>
	''' Calls the server endpoint
	''' <list type="table">
	''' <item>
	''' <description>ZendevioADMgr/GetZendevioContactModelBySignIn</description>
	''' </item>
	''' </list>
	''' </summary>
	''' <param name="SignIn">ZendevioContactModel.ZendevioSecureRecord.UserID or ZendevioContactModel.ZendevioSecureRecord.UserEmail.</param>
	''' <returns>ServerModelListReplyContext(Of ZendevioContactModel)</returns>
	Public Async Function GetZendevioContactModelBySignInAsync(ByVal SignIn As String) As Task(Of Core.ServerModelListReplyContext(Of ZendevioContactModel))
		Dim sReplyContext As Core.ServerModelListReplyContext(Of ZendevioContactModel)

		Dim sParams As String = String.Format("SignIn={0}", Uri.EscapeDataString(If(SignIn, String.Empty)))
		sReplyContext = Await GetModelListAsync(Of ZendevioContactModel)("ZendevioADMgr/GetZendevioContactModelBySignIn", sParams).ConfigureAwait(False)
		Return sReplyContext

	End Function
	''' <summary>
	''' Calls the server endpoint
	''' <list type="table">
	''' <item>
	''' <description>ZendevioADMgr/CreateZendevioContactModel</description>
	''' </item>
	''' </list>
	''' </summary>
	''' <param name="ZendevioContactModel">ZendevioContactModel</param>
	''' <returns>ServerModelReplyContext(Of ZendevioContactModel)</returns>
	Public Async Function CreateZendevioContactModelAsync(ByVal ZendevioContactModel As Tortenix.Xperios.Models.ZendevioContactModel) As Task(Of Core.ServerModelReplyContext(Of Tortenix.Xperios.Models.ZendevioContactModel))
		Dim sReplyContext As Core.ServerModelReplyContext(Of Tortenix.Xperios.Models.ZendevioContactModel)

		' There are no query parameters; the whole model is the request body. The reply
		' carries the model as the server returns it, not the instance passed in.
		sReplyContext = Await PostAndGetModelAsync(Of Tortenix.Xperios.Models.ZendevioContactModel, Tortenix.Xperios.Models.ZendevioContactModel)("ZendevioADMgr/CreateZendevioContactModel", "", ZendevioContactModel).ConfigureAwait(False)
		If sReplyContext.Success Then
			Dim oModel As Tortenix.Xperios.Models.ZendevioContactModel = sReplyContext.Model
		End If
		Return sReplyContext

	End Function
	''' <summary>
	''' Calls the server endpoint
	''' <list type="table">
	''' <item>
	''' <description>ZendevioADMgr/UpdateZendevioContactSignIn</description>
	''' </item>
	''' </list>
	''' </summary>
	''' <param name="ZendevioID">ZendevioContactModel.ZendevioSecureRecord.ID.</param>
	''' <param name="EmailSignIn">ZendevioContactModel.ZendevioSecureRecord.UserEmail</param>
	''' <returns>ServerReplyContext</returns>
	Public Async Function UpdateZendevioContactSignInAsync(ByVal ZendevioID As Guid, ByVal EmailSignIn As String) As Task(Of Core.ServerReplyContext)
		Dim sReplyContext As Core.ServerReplyContext

		' The ID needs no escaping, but the e-mail does, for the same reason as in the sign-in
		' lookup. A null EmailSignIn is sent as an empty value.
		Dim sParams As String = String.Format("ZendevioID={0}&EmailSignIn={1}", ZendevioID.ToString, Uri.EscapeDataString(If(EmailSignIn, String.Empty)))
		sReplyContext = Await PostAsync("ZendevioADMgr/UpdateZendevioContactSignIn", sParams).ConfigureAwait(False)
		Return sReplyContext

	End Function
	''' <summary>
	''' Calls the server endpoint
	''' <list type="table">
	''' <item>
	''' <description>ZendevioADMgr/UpdateZendevioContactModel</description>
	''' </item>
	''' </list>
	''' </summary>
	''' <param name="ZendevioContactModel">ZendevioContactModel</param>
	''' <returns>ServerReplyContext</returns>
	Public Async Function UpdateZendevioContactModelAsync(ByVal ZendevioContactModel As Tortenix.Xperios.Models.ZendevioContactModel) As Task(Of Core.ServerReplyContext)
		Dim sReplyContext As Core.ServerReplyContext

		' The model is the body and there are no query parameters. Only a status context comes
		' back, so any server-side changes to the model are not returned.
		sReplyContext = Await PostModelAsync(Of Tortenix.Xperios.Models.ZendevioContactModel)("ZendevioADMgr/UpdateZendevioContactModel", "", ZendevioContactModel).ConfigureAwait(False)
		Return sReplyContext

	End Function
	''' <summary>
	'''	Calls the server endpoint
	''' <list type="table">
	''' <item>
	''' <description>ZendevioADMgr/ResetZendevioContactPassword</description>
	''' </item>
	''' </list>
	''' </summary>
	''' <param name="ZendevioID">ZendevioContactModel.ZendevioSecureRecord.ID</param>
	''' <param name="Password">ZendevioContactReadModel.Password</param>
	''' <param name="ForcePasswordChange">ZendevioContactModel.ZendevioSecureRecord.ForcePasswordChange</param>
	''' <returns>ServerReplyContext</returns>
	Public Async Function ResetZendevioContactPasswordAsync(ByVal ZendevioID As Guid, ByVal Password As String, Optional ByVal ForcePasswordChange As Boolean = False) As Task(Of Core.ServerReplyContext)
		Dim sReplyContext As Core.ServerReplyContext

		' ForcePasswordChange is written by Boolean.ToString as "True" or "False", and it is
		' False when the caller omits it.
		Dim sParams As String = String.Format("ZendevioID={0}&ForcePasswordChange={1}", ZendevioID.ToString, ForcePasswordChange)
		sReplyContext = Await PostObjectAsync("ZendevioADMgr/ResetZendevioContactPassword", sParams, Password).ConfigureAwait(False)
		Return sReplyContext

	End Function

End Class
