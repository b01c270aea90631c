' Wraps the remote service's "Application" endpoints. Each method builds a query string or passes
' a model to the inherited GetModelListAsync, GetModelAsync, UpdateModelAsync or
' UpdateModelListAsync helpers and returns their reply context unchanged. The constructors set the
' API key and the master-database and unauthorised-service flags that those helpers rely on. The
' update methods accept pending changes on a model only after the server reports success, so a
' failed save leaves the model's change state in place to be sent again.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ApplicationProxy : Inherits TortenixBaseProxy
	Public Sub New()

	End Sub

	''' <summary>
	''' With an API key, the unauthorised service defaults to True. The UseMaster-only overload
	''' below defaults it to False.
	''' </summary>
	Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
		MyBase.New()
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		MyBase.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
		MyBase.New()
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		MyBase.UseMasterDatabase = UseMaster
	End Sub
	''' <summary>
	''' Check whether an application already exists for this pupil and where said application is 3rd party funded or is older than two terms
	''' </summary>
	Public Async Function CheckForDuplicateApplicationAsync(ContactID As Guid, PupilID As Guid, ActivityID As Guid, PupilFirstName As String, PupilLastName As String, ServiceCategory As Integer) As Task(Of ServerModelListReplyContext(Of Application_CheckForDuplicateApplicationModel))

		' The name values are escaped with Uri.EscapeDataString, and a Nothing name is sent as an
		' empty string. The Guid and Integer values are interpolated without escaping because
		' their text forms hold only URL-safe characters.
		Dim queryString As String = $"ContactID={ContactID}&PupilID={PupilID}&ActivityID={ActivityID}&PupilFirstName={Uri.EscapeDataString(If(PupilFirstName, ""))}&PupilLastName={Uri.EscapeDataString(If(PupilLastName, ""))}&ServiceCategory={ServiceCategory}"
		Return Await Me.GetModelListAsync(Of Application_CheckForDuplicateApplicationModel)($"Application/CheckForDuplicateApplication", queryString).ConfigureAwait(False)


		'/Application/CheckForDuplicateApplication' 

	End Function

	Public Async Function SelectPupilsByDebtorAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of Application_SelectPupilsByDebtorModel))

		Dim queryString As String = $"Debtor={Debtor}"
		Return Await Me.GetModelListAsync(Of Application_SelectPupilsByDebtorModel)($"Application/SelectPupilsByDebtor", queryString).ConfigureAwait(False)


		'/Application/SelectPupilsByDebtor

	End Function


	Public Async Function GetApplicationModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ApplicationModel))

		' The Boolean is interpolated as "True" or "False". With the defaults, up to 10000 rows
		' are requested starting at offset 0.
		Dim queryString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await Me.GetModelListAsync(Of ApplicationModel)($"Application/GetApplicationModelList", queryString).ConfigureAwait(False)


		'/Application/GetApplicationModelList

	End Function

	Public Async Function GetApplicationModelListByInvoiceTransIDAsync(InvoiceTransID As Guid, ApplicationDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationModel))

		Dim queryString As String = $"InvoiceTransID={InvoiceTransID}&ApplicationDependantsMask={ApplicationDependantsMask}"
		Return Await Me.GetModelListAsync(Of ApplicationModel)($"Application/GetApplicationModelListByInvoiceTransID", queryString).ConfigureAwait(False)

	End Function

	Public Async Function GetApplicationModelListByInterestSourceAsync(InterestSource As Guid, ApplicationDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ApplicationModel))

		Dim queryString As String = $"InterestSource={InterestSource}&ApplicationDependantsMask={ApplicationDependantsMask}"
		Return Await Me.GetModelListAsync(Of ApplicationModel)($"Application/GetApplicationModelListByInterestSource", queryString).ConfigureAwait(False)

	End Function

	Public Async Function GetApplicationModelAsync(ApplicationID As Guid, ApplicationDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of ApplicationModel))

		Dim queryString As String = $"ApplicationID={ApplicationID}&ApplicationDependantsMask={ApplicationDependantsMask}"
		' The single-record lookup uses the bare "Application" path with the ID and dependants
		' mask in the query.
		Return Await Me.GetModelAsync(Of ApplicationModel)($"Application", queryString).ConfigureAwait(False)


		'/Application

	End Function

	Public Async Function UpdateApplicationModelAsync(ByVal ApplicationModel As ApplicationModel) As Task(Of ServerReplyContext)
		' On failure, AcceptAllChanges is skipped, so the model stays marked as modified.
		Dim models As ServerReplyContext = Await Me.UpdateModelAsync(Of ApplicationModel)("Application", ApplicationModel).ConfigureAwait(False)
		If (models.Success) Then
			ApplicationModel.AcceptAllChanges()
		End If
		Return models
	End Function

	Public Async Function UpdateApplicationModelListAsync(ByVal ApplicationModels As List(Of ApplicationModel)) As Task(Of ServerReplyContext)
		' An empty list returns a new ServerReplyContext without contacting the server. A Nothing
		' list throws here.
		If (ApplicationModels.Count > 0) Then
			Dim models As ServerReplyContext

			' Only models that are added, modified or deleted are sent. If every model is
			' unchanged, an empty list still goes to the server.
			Dim modelsToUpdate = ApplicationModels.Where(Function(m)
															 Return m.IsAddedOrModified() Or m.IsDeleted()
														 End Function).ToList
			models = Await Me.UpdateModelListAsync(Of ApplicationModel)("Application", modelsToUpdate).ConfigureAwait(False)

			If models.Success Then
				' Changes are accepted only on the models that were actually sent.
				For Each model In modelsToUpdate
					model.AcceptAllChanges()
				Next
			End If

			Return models
		Else
			Return New ServerReplyContext
		End If
	End Function

End Class
