' Asks two back-end services, one after the other, to refresh their API cache for one customer and
' merges both answers into a single ServerReplyContext. RefeshAPICache sends a GET to the URL
' built by APIService, then to the one built by APIConnector, each through its own HttpClient. A
' non-success status is recorded as an ErrorContext. An exception in either step returns at once,
' so a throw in the first step skips the second. CheckConnection only hands off to the base class.
Imports System.Net.Http
Imports Newtonsoft.Json
Imports Tortenix.Core

Public Class ConnectionManagerProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Tests whether the service can be reached; BaseProxy.LiveConnection is set to the answer
    ''' (the console shows it as the connection state).
    ''' </summary>
    Public Async Function CheckConnection() As Task(Of ServerReplyContext)
        Return Await CheckConnectionAsync()
    End Function

    Public Async Function RefeshAPICache(ByVal CustomerID As Guid) As Task(Of ServerReplyContext)
        Dim Results As New ServerReplyContext
        ' Guid.ToString() uses the default hyphenated form, so the query reads like "?CustomerID="
        ' followed by 36 characters.
        Dim Parameters As String = $"?CustomerID={CustomerID.ToString()}"
        ' Declared outside the Try blocks so each Catch can pass the last attempted URL to
        ' SetFatalError. It is still empty if the failure comes before the URL is built.
        Dim Request As String = ""

        'Handle APIService
        Try
            Dim APICONNECTOR_Method As String = "APIService"

            Using client As New HttpClient
                Request = APIService($"ConnectionManager/RefreshAPICache{Parameters}")

                Dim requestMessage As New HttpRequestMessage(HttpMethod.Get, Request)

                Dim Response As HttpResponseMessage = Await client.SendAsync(requestMessage).ConfigureAwait(False)

                If Response.IsSuccessStatusCode = True Then
                    Dim ResponseString As String = Await Response.Content.ReadAsStringAsync().ConfigureAwait(False)
                    ' The whole reply body replaces Results, including its Success flag.
                    Results = JsonConvert.DeserializeObject(Of ServerReplyContext)(ResponseString)
                Else
                    Results.Success = False
                    Dim FailureResponseString As String = Await Response.Content.ReadAsStringAsync().ConfigureAwait(False)
                    ' The body is parsed as untyped JSON and written back indented, so the same
                    ' text fills both ErrorContext and ResultInformation. A body that is not JSON
                    ' makes this throw and lands in the Catch.
                    Dim FailureResults As Object = JsonConvert.DeserializeObject(FailureResponseString)
                    Results.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(FailureResults, Formatting.Indented), "", "")
                    Results.ErrorContext.MethodName = $"{APICONNECTOR_Method} RefreshAPICache"
                    Results.ResultInformation = JsonConvert.SerializeObject(FailureResults, Formatting.Indented)

                End If

            End Using
        Catch ex As Exception
            ' Returning here means the APIConnector step never runs.
            Results.SetFatalError("RefreshAPICache", ex, "RefreshAPICache", Request)
            Results.ResultInformation = ex.Message
            Return Results
        End Try

        'Handle APIConnector
        Try
            Dim APICONNECTOR_Method As String = "APIConnector"

            Using client As New HttpClient
                Request = APIConnector($"ConnectionManager/RefreshAPICache{Parameters}")

                Dim requestMessage As New HttpRequestMessage(HttpMethod.Get, Request)

                Dim Response As HttpResponseMessage = Await client.SendAsync(requestMessage).ConfigureAwait(False)

                If Response.IsSuccessStatusCode = True Then
                    Dim ResponseString As String = Await Response.Content.ReadAsStringAsync().ConfigureAwait(False)
                    ' A successful reply here replaces the whole result, unless the APIService
                    ' step recorded a failure, which is kept.
                    If Results Is Nothing OrElse Results.Success Then
                        Results = JsonConvert.DeserializeObject(Of ServerReplyContext)(ResponseString)
                    End If
                Else
                    ' This overwrites any ErrorContext left by the APIService step, so only the
                    ' later failure's details survive.
                    Results.Success = False
                    Dim FailureResponseString As String = Await Response.Content.ReadAsStringAsync().ConfigureAwait(False)
                    Dim FailureResults As Object = JsonConvert.DeserializeObject(FailureResponseString)
                    Results.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(FailureResults, Formatting.Indented), "", "")
                    Results.ErrorContext.MethodName = $"{APICONNECTOR_Method} RefreshAPICache"
                    Results.ResultInformation = JsonConvert.SerializeObject(FailureResults, Formatting.Indented)

                End If

            End Using
        Catch ex As Exception
            Results.SetFatalError("RefreshAPICache", ex, "RefreshAPICache", Request)
            Results.ResultInformation = ex.Message
            Return Results
        End Try

        ' If APIService returns 500 and APIConnector returns 200, this ends with Success False and
        ' the APIService error details.
        Return Results
    End Function

End Class
