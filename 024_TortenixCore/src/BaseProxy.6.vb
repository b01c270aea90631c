' Sends one model or a list of models to the server as a JSON POST and returns a
' ServerReplyContext. Both methods first run CheckConnectionAsync and, if it fails, return a
' no-connection context without sending anything. Each then tries up to five times: a success
' status takes the reply from the response body, a 403 Forbidden triggers another attempt, any
' other failure status records an ErrorContext, and an exception produces a fatal-error context.
Imports System.Net
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Text

Partial Public MustInherit Class BaseProxy

	' *  METHODS  *
#Region "Methods"


	''' <summary>
	''' Posts one model to the relative URL "{ObjectName}/Update{ObjectName}", so "Customer" gives
	''' "Customer/UpdateCustomer".
	''' </summary>
	Protected Friend Async Function UpdateAsync(Of T As IBaseModel)(ObjectName As String, Model As T) As Task(Of ServerReplyContext)


		Dim sRC As New ServerReplyContext
		Dim vConnectionCheck = Await CheckConnectionAsync()

		If (Not vConnectionCheck.Success) Then
			sRC.SetNoConnection($"{ObjectName}/Update{ObjectName}", vConnectionCheck)
			Return sRC
		End If

		Dim vItt As Integer = 0

		' Only 403 replies lead to another pass. After five of them, the method returns the
		' context created above with nothing set.
		While vItt < 5
			vItt += 1
			' Get the URL

			Dim vUrl As String = $"{ObjectName}/Update{ObjectName}"
			Dim vJsonString = Newtonsoft.Json.JsonConvert.SerializeObject(Model)
			Try
				Using request As New HttpRequestMessage(HttpMethod.Post, vUrl)
					request.Headers.Add("APIKey", GetAPIKey())

					' The ZendevioID header is added only when an ID is set.
					If ZendevioID IsNot Nothing Then

						request.Headers.Add("ZendevioID", ZendevioID.ToString)

					End If

					request.Content =
				New StringContent(vJsonString, Encoding.UTF8, "application/json")


					Using response As HttpResponseMessage = Await (Await GetHttpClient()).SendAsync(request).ConfigureAwait(False)
						If response.IsSuccessStatusCode Then
							Dim jsonString As String = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
							' The whole reply, including its success flag, comes from the server's
							' JSON and replaces the locally built context.
							sRC = JsonConvert.DeserializeObject(Of ServerReplyContext)(jsonString)
							Exit While
						Else
							' A 403 is left without any action, so control goes back to the While,
							' and the request is rebuilt and sent again.
							If (response.StatusCode = HttpStatusCode.Forbidden) Then
							Else
								sRC.Success = False
								Dim textResult As String = Await response.Content.ReadAsStringAsync.ConfigureAwait(False)

								If textResult Is Nothing OrElse textResult = "" Then
									' With an empty body, the message comes from the status: a 404
									' gives "Http Error 404 - NotFound", because & turns the enum
									' into its number and ToString gives its name.
									sRC.ErrorContext = New ErrorContext("Http Error " & response.StatusCode & " - " & response.StatusCode.ToString, "",
										"") With {.AdditionalInformation = response.RequestMessage.Method.ToString & " " & response.RequestMessage.RequestUri.ToString, .MethodName = vUrl}
								Else
									' The body is parsed and reindented for display. A body that
									' is not valid JSON makes this throw, and the Catch then turns
									' that into a fatal error.
									Dim jsonDAta = JsonConvert.DeserializeObject(textResult)
									sRC.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(jsonDAta, Formatting.Indented), "",
										"") With {.MethodName = vUrl}
								End If
								Exit While
							End If
						End If

					End Using
				End Using
			Catch ex As Exception
				' The context is replaced by a generic model reply before SetFatalError fills it.
				sRC = New ServerModelReplyContext(Of T)
				sRC.SetFatalError(ObjectName, ex, ObjectName & "Update", vUrl)
				Exit While
			End Try
		End While
		Return sRC

	End Function

	''' <summary>
	''' Works like UpdateAsync, but the whole list is sent as one JSON array to
	''' "{ObjectName}/Update{ObjectName}List", and fatal errors are tagged "UpdateList".
	''' </summary>
	Protected Friend Async Function UpdateListAsync(Of T As IBaseModel)(ObjectName As String, ModelList As List(Of T)) _
		As Task(Of ServerReplyContext)

		Dim sRC As New ServerReplyContext

		Dim vConnectionCheck = Await CheckConnectionAsync()

		If (Not vConnectionCheck.Success) Then
			sRC.SetNoConnection($"{ObjectName}/Update{ObjectName}List", vConnectionCheck)
			Return sRC
		End If

		Dim vItt As Integer = 0

		While vItt < 5
			vItt += 1
			' Get the URL

			Dim vUrl As String = $"{ObjectName}/Update{ObjectName}List"
			Dim vJsonString = Newtonsoft.Json.JsonConvert.SerializeObject(ModelList)

			Try

				Using request As New HttpRequestMessage(HttpMethod.Post, vUrl)
					request.Headers.Add("APIKey", GetAPIKey())

					If ZendevioID IsNot Nothing Then

						request.Headers.Add("ZendevioID", ZendevioID.ToString)

					End If

					request.Content =
			New StringContent(vJsonString, Encoding.UTF8, "application/json")

					Using response As HttpResponseMessage = Await (Await GetHttpClient()).SendAsync(request).ConfigureAwait(False)
						If response.IsSuccessStatusCode Then
							Dim jsonString As String = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
							sRC = JsonConvert.DeserializeObject(Of ServerReplyContext)(jsonString)
							Exit While
						Else
							If (response.StatusCode = HttpStatusCode.Forbidden) Then
							Else
								sRC.Success = False
								Dim textResult As String = Await response.Content.ReadAsStringAsync.ConfigureAwait(False)

								If textResult Is Nothing OrElse textResult = "" Then
									sRC.ErrorContext = New ErrorContext("Http Error " & response.StatusCode & " - " & response.StatusCode.ToString, "",
									"") With {.AdditionalInformation = response.RequestMessage.Method.ToString & " " & response.RequestMessage.RequestUri.ToString, .MethodName = vUrl}
								Else
									Dim jsonDAta = JsonConvert.DeserializeObject(textResult)
									sRC.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(jsonDAta, Formatting.Indented), "",
																"") With {.MethodName = vUrl}
								End If
								Exit While
							End If
						End If

					End Using
				End Using
			Catch ex As Exception
				sRC = New ServerModelReplyContext(Of T)
				sRC.SetFatalError(ObjectName, ex, ObjectName & "UpdateList", vUrl)
				Exit While


			End Try
		End While


		Return sRC

	End Function

#End Region

End Class
