' Wraps the server's ApplicationLineContactConsent endpoints for client code. Each call becomes
' either a query string or a model payload, which is handed to the inherited TortenixBaseProxy
' helpers. Reads return reply contexts holding one model or a list, and writes return a
' ServerReplyContext. After a successful write, AcceptAllChanges is called on every model that was
' sent. UseMaster is passed unchanged to every base call.
Imports Tortenix.Core
Imports Tortenix.Models

Public Class ApplicationLineContactConsentProxy
	Inherits TortenixBaseProxy

	Public Sub New()
		'do nothing
	End Sub

	''' <summary>
	''' Stores the key on the inherited APIKey property, which the parameterless constructor leaves
	''' unset.
	''' </summary>
	Public Sub New(APIKey As String)
		'set api key
		Me.APIKey = APIKey
	End Sub

#Region "Data Methods"


#End Region

#Region "Proxy Methods"

	Public Async Function GetApplicationLineContactConsentListAsync(IncludeArchive As Boolean, Offset As Integer,
		Take As Integer, Optional UseMaster As Boolean = False) As Task(
		Of ServerModelListReplyContext(Of ApplicationLineContactConsentModel))
		'create update params
		Dim params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
		'get list
		Return Await GetListAsync(Of ApplicationLineContactConsentModel)(
		"ApplicationLineContactConsent/GetApplicationLineContactConsentListAsync", params, UseMaster) _
.ConfigureAwait(False)
	End Function

	Public Async Function GetApplicationLineContactConsentAsync(ApplicationLineContactConsent As Guid,
		Optional UseMaster As Boolean = False) _
As Task(Of ServerModelReplyContext(Of ApplicationLineContactConsentModel))
		'get object
		Dim params As String = String.Format("ApplicationLineContactConsent={0}", ApplicationLineContactConsent)
		Return Await GetAsync(Of ApplicationLineContactConsentModel)(
	"ApplicationLineContactConsent", params, UseMaster) _
.ConfigureAwait(False)
	End Function

	Public Async Function GetApplicationLineContactConsentByApplicationLineAsync(ApplicationLine As Guid,
		Optional UseMaster As Boolean = False) _
As Task(Of ServerModelListReplyContext(Of ApplicationLineContactConsentModel))
		'get list
		Dim params As String = String.Format("ApplicationLine={0}", ApplicationLine)
		Return Await GetListAsync(Of ApplicationLineContactConsentModel)(
		"ApplicationLineContactConsent/GetApplicationLineContactConsentByApplicationLineAsync", params, UseMaster) _
.ConfigureAwait(False)
	End Function

	Public Async Function UpdateApplicationLineContactConsentAsync(
		ApplicationLineContactConsentModel As ApplicationLineContactConsentModel,
		Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		'update object
		Dim reply As ServerReplyContext = Await UpdateAsync(Of ApplicationLineContactConsentModel)("ApplicationLineContactConsent", ApplicationLineContactConsentModel,
	UseMaster) _
.ConfigureAwait(False)

		'check reply
		If (reply.Success) Then
			'accept all changes
			ApplicationLineContactConsentModel.AcceptAllChanges()
		End If

		'return reply
		Return reply
	End Function

	Public Async Function UpdateApplicationLineContactConsentListAsync(
		ApplicationLineContactConsentModels As List(Of ApplicationLineContactConsentModel),
		Optional UseMaster As Boolean = False) _
As Task(Of ServerReplyContext)
		'check list
		If (ApplicationLineContactConsentModels.Count > 0) Then
			'filter modified items
			Dim list =
		ApplicationLineContactConsentModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
			'send list
			Dim reply As ServerReplyContext = Await UpdateListAsync(Of ApplicationLineContactConsentModel)("ApplicationLineContactConsent", list, UseMaster) _
	.ConfigureAwait(False)

			'check reply
			If (reply.Success) Then
				'get list
				For Each m As ApplicationLineContactConsentModel In list
					'accept all changes
					m.AcceptAllChanges()
				Next
			End If

			'return reply
			Return reply
		End If

		'return
		Return New ServerReplyContext
	End Function

#End Region

End Class
