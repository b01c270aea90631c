' Calls the server's ConnectionManager endpoints asynchronously and hands back each outcome as a
' reply context instead of throwing. Each method sends a GET request through the client from
' GetHttpClient. A success body is deserialized into the reply. A failure status marks the reply
' unsuccessful and stores the error body, re-serialized as indented JSON, in both ErrorContext and
' ResultInformation. Any exception goes to SetFatalError. RefeshAPICache alone sends a second
' request through its own HttpClient, to a URL built by APIConnector, and merges the two outcomes.
Imports System.Net.Http
Imports Tortenix.Core
Imports Newtonsoft.Json

Public Class ConnectionManagerProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Runs two stages in order. The first stage uses the shared client. The second stage runs only
    ''' if the first threw nothing, so a failure status from the first stage still leads to the
    ''' second request.
    ''' </summary>
    Public Async Function RefeshAPICache(CustomerID As Guid) As Task(Of ServerReplyContext)

        Dim srcRefresh As New ServerReplyContext
        ' Guid.ToString gives the hyphenated 32-hex-digit form, which needs no URL escaping.
        Dim sParams As String = $"?CustomerID={CustomerID.ToString}"
        Dim sRequestURL As String = ""
        Try
            Dim oHttpClient As HttpClient
            oHttpClient = Await GetHttpClient()
            ' The path is relative, so HttpClient can send it only if the client from
            ' GetHttpClient has a BaseAddress; otherwise SendAsync throws and the catch records
            ' it.
            sRequestURL = $"ConnectionManager/RefreshAPICache{sParams}"
            Dim request As New HttpRequestMessage(HttpMethod.Get, sRequestURL)

            Dim response = Await oHttpClient.SendAsync(request).ConfigureAwait(False)
            ' Any non-2xx status takes the Else branch, and its body is still read.
            If response.IsSuccessStatusCode Then
                Dim jsonString = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                srcRefresh = JsonConvert.DeserializeObject(Of ServerReplyContext)(jsonString)
            Else
                srcRefresh.Success = False
                Dim errorString = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                ' An error body that is not valid JSON makes DeserializeObject throw, so the catch
                ' below replaces this branch's result with a fatal error.
                Dim data As Object = JsonConvert.DeserializeObject(errorString)
                ' The "APIService" label tells this failure apart from the "APIConnector" label
                ' used by the second stage.
                srcRefresh.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(data, Formatting.Indented), "", "") With {.MethodName = "APIService RefreshAPICache"}

                srcRefresh.ResultInformation = JsonConvert.SerializeObject(data, Formatting.Indented)

            End If

        Catch ex As Exception

            srcRefresh.SetFatalError("RefreshAPICache", ex, "RefreshAPICache", sRequestURL)
            srcRefresh.ResultInformation = ex.Message

            ' Returning here skips the second stage, so a transport or parsing failure on the
            ' first call produces a single error.
            Return srcRefresh
        End Try

        Try
            ' The client is created here and disposed at End Using, unlike the client from
            ' GetHttpClient, which this method never disposes.
            Using oHttpClient As New HttpClient


            ' A new HttpClient has no BaseAddress, so the string from APIConnector must be an
            ' absolute URL for SendAsync to accept it.
            sRequestURL = APIConnector($"ConnectionManager/RefreshAPICache{sParams}")
            Dim request As New HttpRequestMessage(HttpMethod.Get, sRequestURL)


            Dim response = Await oHttpClient.SendAsync(request).ConfigureAwait(False)
            If response.IsSuccessStatusCode Then
                Dim jsonString = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                ' The second call's reply replaces the first call's, unless the first call
                ' recorded a failure, which is kept.
                If srcRefresh Is Nothing OrElse srcRefresh.Success Then
                    srcRefresh = JsonConvert.DeserializeObject(Of ServerReplyContext)(jsonString)
                End If
            Else
                ' This overwrites Success on the reply from the first stage, so a second-stage
                ' failure wins even when the first call succeeded.
                srcRefresh.Success = False
                Dim errorString = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                Dim data As Object = JsonConvert.DeserializeObject(errorString)
                srcRefresh.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(data, Formatting.Indented), "", "") With {.MethodName = "APIConnector RefreshAPICache"}
                srcRefresh.ResultInformation = JsonConvert.SerializeObject(data, Formatting.Indented)

            End If
            End Using

        Catch ex As Exception
            ' This does not return early, so control reaches the final Return with the fatal error
            ' recorded on whichever reply object is current.
            srcRefresh.SetFatalError("RefreshAPICache", ex, "RefreshAPICache", sRequestURL)
            srcRefresh.ResultInformation = ex.Message
        End Try

        Return srcRefresh

    End Function


    ''' <summary>
    ''' Sends the given date and time to the server as a query parameter and returns the server's
    ''' reply, or an error reply built locally.
    ''' </summary>
    Public Async Function SetMaintenanceModeAsync(MaintenanceDateTime As Date) As Task(Of ServerReplyContext)
        Dim rplyMaintenanceMode As New ServerReplyContext

        ' The format keeps milliseconds but carries no offset, so the date's Kind is not sent.
        ' The ":" takes the invariant culture's time separator.
        Dim sParams As String = String.Format(System.Globalization.CultureInfo.InvariantCulture, "?MaintenanceDateTime={0:yyyy-MM-dd HH:mm:ss.fff}", MaintenanceDateTime)

        Dim sRequestURL As String = ""
        Try
            Dim oHttpClient As HttpClient
            oHttpClient = Await GetHttpClient()
            sRequestURL = $"ConnectionManager/SetMaintenanceMode{sParams}"
            Dim request As New HttpRequestMessage(HttpMethod.Get, sRequestURL)

            Dim response = Await oHttpClient.SendAsync(request).ConfigureAwait(False)
            If response.IsSuccessStatusCode Then
                Dim jsonString = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                ' On success the deserialized object replaces the locally created reply entirely,
                ' so only the server's fields remain.
                rplyMaintenanceMode = JsonConvert.DeserializeObject(Of ServerReplyContext)(jsonString)
            Else
                rplyMaintenanceMode.Success = False
                Dim errorString = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                Dim data As Object = JsonConvert.DeserializeObject(errorString)
                rplyMaintenanceMode.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(data, Formatting.Indented), "", "") With {.MethodName = "APIService SetMaintenanceMode"}

                rplyMaintenanceMode.ResultInformation = JsonConvert.SerializeObject(data, Formatting.Indented)

            End If

        Catch ex As Exception

            rplyMaintenanceMode.SetFatalError("SetMaintenanceMode", ex, "SetMaintenanceMode", sRequestURL)
            rplyMaintenanceMode.ResultInformation = ex.Message

        End Try

        Return rplyMaintenanceMode

    End Function

    ''' <summary>
    ''' Follows the same single-request pattern, but sends no parameters.
    ''' </summary>
    Public Async Function ClearMaintenanceModeAsync() As Task(Of ServerReplyContext)
        Dim rplyMaintenanceMode As New ServerReplyContext

        Dim sRequestURL As String = ""
        ' With sParams empty, the request path is just the endpoint name.
        Dim sParams As String = ""
        Try

            Dim oHttpClient As HttpClient
            oHttpClient = Await GetHttpClient()
            sRequestURL = $"ConnectionManager/ClearMaintenanceMode{sParams}"
            Dim request As New HttpRequestMessage(HttpMethod.Get, sRequestURL)

            Dim response = Await oHttpClient.SendAsync(request).ConfigureAwait(False)
            If response.IsSuccessStatusCode Then
                Dim jsonString = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                rplyMaintenanceMode = JsonConvert.DeserializeObject(Of ServerReplyContext)(jsonString)
            Else
                rplyMaintenanceMode.Success = False
                Dim errorString = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                Dim data As Object = JsonConvert.DeserializeObject(errorString)
                rplyMaintenanceMode.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(data, Formatting.Indented), "", "") With {.MethodName = "APIService ClearMaintenanceMode"}

                rplyMaintenanceMode.ResultInformation = JsonConvert.SerializeObject(data, Formatting.Indented)

            End If

        Catch ex As Exception

            rplyMaintenanceMode.SetFatalError("ClearMaintenanceMode", ex, "ClearMaintenanceMode", sRequestURL)
            rplyMaintenanceMode.ResultInformation = ex.Message

        End Try

        Return rplyMaintenanceMode

    End Function


    ''' <summary>
    ''' Uses a generic reply typed Date?, so the server's payload may deserialize to a date or to no
    ''' value.
    ''' </summary>
    Public Async Function GetMaintenanceModeDateTimeAsync() As Task(Of ServerObjectReplyContext(Of Date?))

        ' This instance is only returned on the failure and exception paths, because a successful
        ' response replaces it at the deserialize step.
        Dim rplyMaintenanceModeDateTime As New ServerObjectReplyContext(Of Date?)


        Dim sRequestURL As String = ""
        Dim sParams As String = ""
        Try

            Dim oHttpClient As HttpClient
            oHttpClient = Await GetHttpClient()
            sRequestURL = $"ConnectionManager/GetMaintenanceModeDateTime{sParams}"
            Dim request As New HttpRequestMessage(HttpMethod.Get, sRequestURL)

            Dim response = Await oHttpClient.SendAsync(request).ConfigureAwait(False)
            If response.IsSuccessStatusCode Then
                Dim jsonString = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                ' The generic type argument must match the server's payload shape, or Json.NET
                ' throws and the catch turns it into a fatal error.
                rplyMaintenanceModeDateTime = JsonConvert.DeserializeObject(Of ServerObjectReplyContext(Of Date?))(jsonString)
            Else
                rplyMaintenanceModeDateTime.Success = False
                Dim errorString = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                Dim data As Object = JsonConvert.DeserializeObject(errorString)
                rplyMaintenanceModeDateTime.ErrorContext = New ErrorContext(JsonConvert.SerializeObject(data, Formatting.Indented), "", "") With {.MethodName = "APIService GetMaintenanceModeDateTime"}

                rplyMaintenanceModeDateTime.ResultInformation = JsonConvert.SerializeObject(data, Formatting.Indented)

            End If

        Catch ex As Exception

            rplyMaintenanceModeDateTime.SetFatalError("GetMaintenanceModeDateTime", ex, "GetMaintenanceModeDateTime", sRequestURL)
            ' The exception message replaces anything ResultInformation held, so callers see the
            ' text of the failure.
            rplyMaintenanceModeDateTime.ResultInformation = ex.Message

        End Try

        Return rplyMaintenanceModeDateTime

    End Function

End Class
