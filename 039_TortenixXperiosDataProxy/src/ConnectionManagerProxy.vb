' Sends GET requests to the connection-manager endpoints of a remote service and turns each
' response into a value for the caller. Every method gets its HttpClient from the inherited
' GetHttpClient and sends a relative path. The one exception is the second refresh request, which
' uses its own HttpClient and a path passed through APIConnector. JSON replies are read with the
' inherited JsonSerializerOptions. Non-success statuses and exceptions are stored in the returned
' reply object rather than thrown, except in GetXperiosSettingsAsync, which returns plain text for
' every outcome.
Imports System.Net.Http
Imports System.Text.Json
Imports Tortenix.Xperios.Core

Public Class ConnectionManagerProxy
    Inherits TortenixBaseProxy

#Region " - Get XperiosSettings"
    ''' <summary>
    ''' On success this returns the response body, on a non-success status the response's ToString
    ''' summary, and on an exception its message, so the caller always gets a String and cannot tell
    ''' data from an error by type.
    ''' </summary>
    Public Async Function GetXperiosSettingsAsync() As Task(Of String)
        Try

            Dim hc = Await GetHttpClient()
            Dim _APICall = "ConnectionManager/GetXperiosSettings"
            ' A relative path can only be sent by a client with a BaseAddress; otherwise SendAsync
            ' throws InvalidOperationException and the Catch returns that message.
            Using hreqm As New HttpRequestMessage(HttpMethod.Get, _APICall)
                Using hrm = Await hc.SendAsync(hreqm).ConfigureAwait(False)
                    If hrm.IsSuccessStatusCode Then
                        Return Await hrm.Content.ReadAsStringAsync().ConfigureAwait(False)
                    Else
                        Return hrm.ToString
                    End If
                End Using
            End Using

        Catch ex As Exception
            Return ex.Message

        End Try


    End Function
#End Region

#Region " - Refresh API Cache"
    ''' <summary>
    ''' On a success status the server's deserialized reply is returned. On a non-success status the
    ''' reply built here gets Success = False and an ErrorContext, and an exception is recorded
    ''' through SetFatalError.
    ''' </summary>
    Public Async Function RefeshAPICacheAsync(ByVal CustomerID As System.Guid) As Task(Of Core.ServerReplyContext)
        Dim _return As Core.ServerReplyContext = New Core.ServerReplyContext
        ' Guid.ToString gives the 36-character hyphenated form made only of hex digits and
        ' hyphens, so the query value needs no URL escaping.
        Dim options = String.Format("?CustomerID={0}", CustomerID.ToString)
        ' This starts empty so the Catch still has a value to pass to SetFatalError when
        ' GetHttpClient throws before the path is assigned.
        Dim _APICall As String = ""
        Try

            Dim hc As HttpClient = Await GetHttpClient()

            _APICall = "ConnectionManager/RefreshAPICache" & options

            Using hreqm As New HttpRequestMessage(HttpMethod.Get, _APICall)
                Using _resultHM = Await hc.SendAsync(hreqm).ConfigureAwait(False)
                    If _resultHM.IsSuccessStatusCode Then
                        Using _returnStream = Await _resultHM.Content.ReadAsStreamAsync().ConfigureAwait(False)
                            ' On success the whole reply object is replaced, so the defaults set
                            ' by New are dropped and Success comes from the server's JSON.
                            _return = Await JsonSerializer.DeserializeAsync(Of Core.ServerReplyContext)(_returnStream, JsonSerializerOptions).ConfigureAwait(False)
                        End Using
                    Else
                        _return.Success = False
                        Dim errorMessage = Await _resultHM.Content.ReadAsStringAsync().ConfigureAwait(False)
                        ' With &, VB turns the status enum into its number, while ToString gives
                        ' its name, so a 404 yields the title "Http Error 404 - NotFound". The
                        ' response body goes into Message, and the method plus the request URI go
                        ' into AdditionalInformation.
                        _return.ErrorContext = New Core.ErrorContext("Http Error " & _resultHM.StatusCode & " - " & _resultHM.StatusCode.ToString, "", "") With {.Message = errorMessage, .AdditionalInformation = _resultHM.RequestMessage.Method.ToString() & " " & _resultHM.RequestMessage.RequestUri.ToString(), .MethodName = _APICall}
                    End If
                End Using
            End Using

        Catch ex As Exception
            _return.SetFatalError("RefreshAPICache", ex, "RefreshAPICache", _APICall)
            _return.ResultInformation = ex.Message
            Return _return
        End Try


        ' The same refresh is sent a second time, and this reply replaces the first one in
        ' _return, unless the first call recorded a failure, which is kept. This step is reached
        ' only if the first call threw no exception. A non-success status from the first call
        ' does not stop it.
        Try
            ' This client exists only for this one request and is disposed by the Using. Because
            ' it has no BaseAddress, the address from APIConnector must be absolute; if it is not,
            ' SendAsync throws and the Catch below records the failure.
            Using _httpClient As New HttpClient
            _APICall = APIConnector("ConnectionManager/RefreshAPICache" & options)
            Using hreqm As New HttpRequestMessage(HttpMethod.Get, _APICall)
                Using _resultHM = Await _httpClient.SendAsync(hreqm).ConfigureAwait(False)
                    If _resultHM.IsSuccessStatusCode Then
                        If _return Is Nothing OrElse _return.Success Then
                            Using _returnStream = Await _resultHM.Content.ReadAsStreamAsync().ConfigureAwait(False)
                                _return = Await JsonSerializer.DeserializeAsync(Of Core.ServerReplyContext)(_returnStream, JsonSerializerOptions).ConfigureAwait(False)
                            End Using
                        End If
                    Else
                        ' A failing second status overwrites Success and ErrorContext on whatever
                        ' reply _return holds, including one deserialized from the first call.
                        _return.Success = False
                        Dim errorMessage = Await _resultHM.Content.ReadAsStringAsync().ConfigureAwait(False)
                        _return.ErrorContext = New Core.ErrorContext("Http Error " & _resultHM.StatusCode & " - " & _resultHM.StatusCode.ToString, "", "") With {.Message = errorMessage, .AdditionalInformation = _resultHM.RequestMessage.Method.ToString() & " " & _resultHM.RequestMessage.RequestUri.ToString(), .MethodName = _APICall}
                    End If
                End Using
            End Using
            End Using

        Catch ex As Exception
            _return.SetFatalError("RefreshAPICache", ex, "RefreshAPICache", _APICall)
            _return.ResultInformation = ex.Message
            Return _return
        End Try
        Return _return
    End Function
#End Region

#Region " - _Mainentance "
    ''' <summary>
    ''' The maintenance time is sent as a GET query string. The format carries no offset, so the
    ''' server gets the clock fields of MaintenanceDateTime exactly as held.
    ''' </summary>
    Public Async Function SetMaintenanceModeAsync(ByVal MaintenanceDateTime As Date) As Task(Of Core.ServerReplyContext)
        Dim _return As New Core.ServerReplyContext
        Dim _APICall = ""
        ' The output is 24-hour with milliseconds and no time zone or DateTimeKind. The ':' takes
        ' the invariant culture's time separator. The space is escaped when the Uri is built.
        Dim options = String.Format(System.Globalization.CultureInfo.InvariantCulture, "?MaintenanceDateTime={0:yyyy-MM-dd HH:mm:ss.fff}", MaintenanceDateTime)
        Try

            ' _APICall is assigned only after GetHttpClient returns, so a failure inside
            ' GetHttpClient is recorded with an empty call path.
            Dim hc = Await GetHttpClient()
            _APICall = "ConnectionManager/SetMaintenanceMode" & options
            Using hreqm As New HttpRequestMessage(HttpMethod.Get, _APICall)
                Using hrm = Await hc.SendAsync(hreqm).ConfigureAwait(False)
                    If hrm.IsSuccessStatusCode Then
                        Using _returnStream = Await hrm.Content.ReadAsStreamAsync().ConfigureAwait(False)
                            _return = Await JsonSerializer.DeserializeAsync(Of Core.ServerReplyContext)(_returnStream, JsonSerializerOptions).ConfigureAwait(False)
                        End Using
                    Else
                        _return.Success = False
                        Dim errorMessage = Await hrm.Content.ReadAsStringAsync().ConfigureAwait(False)
                        _return.ErrorContext = New Core.ErrorContext("Http Error " & hrm.StatusCode & " - " & hrm.StatusCode.ToString, "", "") With {.Message = errorMessage, .AdditionalInformation = hrm.RequestMessage.Method.ToString() & " " & hrm.RequestMessage.RequestUri.ToString(), .MethodName = _APICall}
                    End If
                End Using
            End Using
        Catch ex As Exception
            ' Unlike the refresh method, this Catch does not return early; it falls through to the
            ' same Return, so the caller gets the reply with the fatal error set.
            _return.SetFatalError("SetMaintenanceMode", ex, "SetMaintenanceMode", _APICall)
            _return.ResultInformation = ex.Message
        End Try
        Return _return
    End Function
    Public Async Function ClearMaintenanceModeAsync() As Task(Of Core.ServerReplyContext)
        Dim _return As New Core.ServerReplyContext
        Dim _APICall = ""
        ' This stays empty so the path is built the same way as in the calls that take query
        ' options; this endpoint is sent without parameters.
        Dim options = ""

        Try

            Dim hc = Await GetHttpClient()
            _APICall = "ConnectionManager/ClearMaintenanceMode" & options
            Using hreqm As New HttpRequestMessage(HttpMethod.Get, _APICall)
                Using hrm = Await hc.SendAsync(hreqm).ConfigureAwait(False)
                    If hrm.IsSuccessStatusCode Then
                        Using _returnStream = Await hrm.Content.ReadAsStreamAsync().ConfigureAwait(False)
                            _return = Await JsonSerializer.DeserializeAsync(Of Core.ServerReplyContext)(_returnStream, JsonSerializerOptions).ConfigureAwait(False)
                        End Using
                    Else
                        _return.Success = False
                        Dim errorMessage = Await hrm.Content.ReadAsStringAsync().ConfigureAwait(False)
                        _return.ErrorContext = New Core.ErrorContext("Http Error " & hrm.StatusCode & " - " & hrm.StatusCode.ToString, "", "") With {.Message = errorMessage, .AdditionalInformation = hrm.RequestMessage.Method.ToString() & " " & hrm.RequestMessage.RequestUri.ToString(), .MethodName = _APICall}
                    End If
                End Using
            End Using
        Catch ex As Exception
            _return.SetFatalError("ClearMaintenanceMode", ex, "ClearMaintenanceMode", _APICall)
            _return.ResultInformation = ex.Message
        End Try
        Return _return
    End Function
    ''' <summary>
    ''' The reply is typed with Date?, so the server's JSON may carry a null date as well as a
    ''' value; on the error paths the reply is the one created by New.
    ''' </summary>
    Public Async Function GetMaintenanceModeDateTimeAsync() As Task(Of Core.ServerObjectReplyContext(Of Date?))
        Dim _return As New Core.ServerObjectReplyContext(Of Date?)
        Dim _APICall = ""
        Dim options = ""

        Try

            Dim hc = Await GetHttpClient()
            _APICall = "ConnectionManager/GetMaintenanceModeDateTime" & options
            Using hreqm As New HttpRequestMessage(HttpMethod.Get, _APICall)
                Using hrm = Await hc.SendAsync(hreqm).ConfigureAwait(False)
                    If hrm.IsSuccessStatusCode Then
                        Using _returnStream = Await hrm.Content.ReadAsStreamAsync().ConfigureAwait(False)
                            _return = Await JsonSerializer.DeserializeAsync(Of Core.ServerObjectReplyContext(Of Date?))(_returnStream, JsonSerializerOptions).ConfigureAwait(False)
                        End Using
                    Else
                        _return.Success = False
                        Dim errorMessage = Await hrm.Content.ReadAsStringAsync().ConfigureAwait(False)
                        _return.ErrorContext = New Core.ErrorContext("Http Error " & hrm.StatusCode & " - " & hrm.StatusCode.ToString, "", "") With {.Message = errorMessage, .AdditionalInformation = hrm.RequestMessage.Method.ToString() & " " & hrm.RequestMessage.RequestUri.ToString(), .MethodName = _APICall}
                    End If
                End Using
            End Using
        Catch ex As Exception
            ' As in the other maintenance calls, the method name is given twice along with the
            ' call path, and the exception is kept in the reply instead of being passed to the
            ' caller.
            _return.SetFatalError("GetMaintenanceModeDateTime", ex, "GetMaintenanceModeDateTime", _APICall)
            _return.ResultInformation = ex.Message
        End Try
        Return _return
    End Function
#End Region


End Class
