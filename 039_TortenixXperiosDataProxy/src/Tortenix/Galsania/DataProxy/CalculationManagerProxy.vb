' Calls a remote calculation service over HTTP. Each public method posts its parameter object as
' JSON to a fixed path under CalculationManager and returns the shared helper's reply context. The
' private helper builds a POST with an APIKey header and sends it through the base proxy's client.
' It then fills either ReplyObject or an ErrorContext. Callers must inspect that context, because
' failures come back as data rather than as thrown exceptions.
Imports Tortenix.Xperios.DataProxy
Imports System.Text.Json
Imports System.Net.Http

Imports Tortenix.Galsania.Core

Namespace Global.Tortenix.Galsania.DataProxy
Public Class CalculationManagerProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Posts Body as JSON to URL and deserializes a successful reply as T. Only exceptions in
    ''' sending are retried; a non-success status code or an unreadable successful reply is
    ''' reported at once, with no further attempt.
    ''' </summary>
    Private Async Function HttpClientCalculationActionAsync(Of T)(URL As String, Body As Object) As Task(Of ServerObjectReplyContext(Of T))
        Dim Out As ServerObjectReplyContext(Of T) = New ServerObjectReplyContext(Of T)()
        ' Counts failed attempts. Each caught exception below the threshold adds one, so the sixth
        ' attempt (counter 5) is the first whose failure is fatal. That gives six sends and five
        ' 200 ms waits in the worst case.
        Dim waitCounter As Integer = 0

' This label is re-entered by the GoTo at the bottom. A fresh HttpRequestMessage is built on each
' pass because the Using disposes the previous one, and HttpClient refuses to send the same
' request message twice.
SendRequests:
        Try
            Using RequestEntity As HttpRequestMessage = New HttpRequestMessage(HttpMethod.Post, URL)
                RequestEntity.Headers.Add("APIKey", GetAPIKey())

                ' With a null Body the POST is sent with no content at all.
                If Body IsNot Nothing Then
                    Dim jsonBody As String = JsonSerializer.Serialize(Body)
                    RequestEntity.Content = New StringContent(jsonBody, System.Text.Encoding.UTF8, "application/json")
                End If

                ' GetHttpClient is itself awaited to obtain the client, and the outer Await then
                ' waits for the send.
                Using response As HttpResponseMessage = Await (Await GetHttpClient()).SendAsync(RequestEntity).ConfigureAwait(False)
                    If response.IsSuccessStatusCode Then
                        Try
                            Using contentStream = Await response.Content.ReadAsStreamAsync().ConfigureAwait(False)
                                ' The reply is read with BaseProxy.JsonSerializerOptions, while
                                ' the request body was serialized with JsonSerializer defaults, so
                                ' the two directions may differ in naming or converter settings.
                                Out.ReplyObject = Await JsonSerializer.DeserializeAsync(Of T)(contentStream, BaseProxy.JsonSerializerOptions).ConfigureAwait(False)
                            End Using
                        Catch ex As Exception
                            ' The server has already accepted the POST, so it is not sent again.
                            Out.SetFatalError(URL, ex, URL, "")
                        End Try
                    Else
                        ' The error text carries both the numeric status name and the raw response
                        ' body, for example "Http Error NotFound - ...".
                        Out.Success = False
                        Dim s As String = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)

                        Out.ErrorContext = New ErrorContext($"Http Error {response.StatusCode} - {s}", "", "")
                        Out.ErrorContext.MethodName = URL
                        ' Request method and URI are added to the error only when the proxy is not
                        ' running LocalInProcess.
                        If ProxyHelper.DataMgrInstance <> DataEnums.DataMgrInstanceEnum.LocalInProcess Then
                            Out.ErrorContext.AdditionalInformation = $"Method: {response.RequestMessage.Method}, RequestUri: '{response.RequestMessage.RequestUri}'"
                        End If

                    End If
                End Using
                ' Success and HTTP-error replies both return here. Only exceptions reach the
                ' counter below and cause a resend.
                Return Out
            End Using
        Catch ex As HttpRequestException When ex.InnerException IsNot Nothing AndAlso TypeOf ex.InnerException Is System.Net.Sockets.SocketException AndAlso ex.InnerException.Message.Contains("No such host")

            ' The catch blocks are tried in order and the first matching filter handles the
            ' exception. All of them use the same threshold and differ only in the message given
            ' to SetFatalError. Below the threshold, control falls out of the Try to the retry
            ' step.
            If waitCounter > 4 Then
                Out.SetFatalError(URL, ex, URL, "DNS resolution failure")
                GoTo ExitSub
            End If

        Catch ex As System.Net.Sockets.SocketException When ex.Message.Contains("No such host")

            If waitCounter > 4 Then
                Out.SetFatalError(URL, ex, URL, "Direct socket-level DNS failure")
                GoTo ExitSub
            End If

        Catch ex As System.Net.WebException When ex.Status = System.Net.WebExceptionStatus.NameResolutionFailure Or ex.Status = System.Net.WebExceptionStatus.ConnectFailure Or ex.Status = System.Net.WebExceptionStatus.Timeout

            If waitCounter > 4 Then
                Out.SetFatalError(URL, ex, URL, "General network failures")
                GoTo ExitSub
            End If
        Catch ex As Exception

            If waitCounter > 4 Then
                Out.SetFatalError(URL, ex, URL, "")
                GoTo ExitSub
            End If

        End Try

        waitCounter += 1

        ' The wait is a fixed 200 ms with no backoff. Unlike the other awaits here it has no
        ' ConfigureAwait(False), so the resend may resume on a captured context.
        Await Task.Delay(200)
        GoTo SendRequests

' Reached only from a catch block after a fatal error has been recorded.
ExitSub:
        'End of retry loop
        Return Out

    End Function

    ''' <summary>
    ''' Each wrapper passes its parameters unchanged and differs only in the endpoint path and the
    ''' reply type, which is CalculationOutput for every fee calculation.
    ''' </summary>
    Public Async Function Hire_CalculateFeeAsync(p As Models.HireCalculateFeeParams) As Task(Of ServerObjectReplyContext(Of Models.CalculationOutput))
        Return Await HttpClientCalculationActionAsync(Of Models.CalculationOutput)("CalculationManager/Hire_CalculateFee", p).ConfigureAwait(False)
    End Function

    Public Async Function GroupMember_CalculateFeeAsync(p As Models.GroupMemberCalculateFeeParams) As Task(Of ServerObjectReplyContext(Of Models.CalculationOutput))
        Return Await HttpClientCalculationActionAsync(Of Models.CalculationOutput)("CalculationManager/GroupMember_CalculateFee", p).ConfigureAwait(False)
    End Function

    Public Async Function TuitionApplicant_CalculateFeeAsync(p As Models.TuitionApplicantCalculateFeeParams) As Task(Of ServerObjectReplyContext(Of Models.CalculationOutput))
        Return Await HttpClientCalculationActionAsync(Of Models.CalculationOutput)("CalculationManager/TuitionApplicant_CalculateFee", p).ConfigureAwait(False)
    End Function

    Public Async Function AuditionApplicant_CalculateFeeAsync(p As Models.AuditionApplicantCalculateFeeParams) As Task(Of ServerObjectReplyContext(Of Models.CalculationOutput))
        Return Await HttpClientCalculationActionAsync(Of Models.CalculationOutput)("CalculationManager/AuditionApplicant_CalculateFee", p).ConfigureAwait(False)
    End Function

    Public Async Function EventDelegate_CalculateFeeAsync(p As Models.EventDelegateCalculateFeeParams) As Task(Of ServerObjectReplyContext(Of Models.CalculationOutput))
        Return Await HttpClientCalculationActionAsync(Of Models.CalculationOutput)("CalculationManager/EventDelegate_CalculateFee", p).ConfigureAwait(False)
    End Function

    Public Async Function ExamSessionApplicant_CalculateFeeAsync(p As Models.ExamSessionApplicantCalculateFeeParams) As Task(Of ServerObjectReplyContext(Of Models.CalculationOutput))
        Return Await HttpClientCalculationActionAsync(Of Models.CalculationOutput)("CalculationManager/ExamSessionApplicant_CalculateFee", p).ConfigureAwait(False)
    End Function

    Public Async Function StudyMember_CalculateFeeAsync(p As Models.StudyMemberCalculateFeeParams) As Task(Of ServerObjectReplyContext(Of Models.CalculationOutput))
        Return Await HttpClientCalculationActionAsync(Of Models.CalculationOutput)("CalculationManager/StudyMember_CalculateFee", p).ConfigureAwait(False)
    End Function

    Public Async Function Purchase_CalculateFeeAsync(p As Models.PurchaseCalculateFeeParams) As Task(Of ServerObjectReplyContext(Of Models.CalculationOutput))
        Return Await HttpClientCalculationActionAsync(Of Models.CalculationOutput)("CalculationManager/Purchase_CalculateFee", p).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The one endpoint here whose reply is deserialized as an InstallmentPlanModel instead of a
    ''' CalculationOutput.
    ''' </summary>
    Public Async Function CalculateInstallmentsAsync(p As Models.CalculateInstallmentsParams) As Task(Of ServerObjectReplyContext(Of Models.InstallmentPlanModel))
        Return Await HttpClientCalculationActionAsync(Of Models.InstallmentPlanModel)("CalculationManager/CalculateInstallments", p).ConfigureAwait(False)
    End Function
End Class
End Namespace
