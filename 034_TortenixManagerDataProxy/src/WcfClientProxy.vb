' Sits behind a RealProxy transparent proxy for contract T, so every call made on that proxy
' arrives in Invoke as a message. Invoke opens a fresh channel from the shared WcfChannelFactory
' and calls the real method on it by reflection. It retries transient communication failures after
' a one-second pause, while service faults are rethrown at once. Each attempt's channel is closed
' or aborted in Finally, and the factory itself is aborted after failures, so its state is shared
' by all attempts and calls.
Imports System.Linq.Expressions
Imports System.Reflection
Imports System.ServiceModel
Imports System.ServiceModel.Description

Public Class WcfClientProxy(Of T As Class)
    Inherits System.Runtime.Remoting.Proxies.RealProxy

    Private _channelFactory As WcfChannelFactory(Of T)
    Public Sub New(ByVal channelFactory As WcfChannelFactory(Of T))
        MyBase.New(GetType(T))
        _channelFactory = channelFactory

        ' Raises MaxItemsInObjectGraph to Integer.MaxValue on each operation's
        ' DataContractSerializerOperationBehavior, lifting the serializer's object-count limit for
        ' large replies. Operations without that behavior are left alone.
        For Each oper As OperationDescription In _channelFactory.Endpoint.Contract.Operations
            Dim dcsoBehavior = oper.Behaviors.Find(Of DataContractSerializerOperationBehavior)()
            If (dcsoBehavior IsNot Nothing) Then
                dcsoBehavior.MaxItemsInObjectGraph = Integer.MaxValue
            End If
        Next

    End Sub
    Public Overrides Function Invoke(ByVal msg As System.Runtime.Remoting.Messaging.IMessage) As System.Runtime.Remoting.Messaging.IMessage

        Const _retryInterval As Integer = 1000
        Dim [call] = TryCast(msg, System.Runtime.Remoting.Messaging.IMethodCallMessage)
        Dim minfo As System.Reflection.MethodBase = [call].MethodBase
        Dim lastEx As Exception = Nothing
        Dim ret As System.Runtime.Remoting.Messaging.IMessage = Nothing

        Dim hit As Boolean = False
        Dim retryAttempts As Integer = 0
        Const maxRetries As Integer = 4
        Dim intRetryattempts As Integer

        ' RetryEnabled is read once per call. The loop runs from 0 to intRetryattempts inclusive,
        ' so it makes up to 5 attempts when True and 2 when False; each failed attempt sleeps 1000
        ' ms, so five failures wait about five seconds.
        If RetryEnabled Then
            intRetryattempts = maxRetries
        Else
            intRetryattempts = 1
        End If

        For i = 0 To intRetryattempts
            ' A new channel is created on every attempt, so a faulted channel from an earlier
            ' attempt is never reused.
            Dim baseChan As T = _channelFactory.CreateBaseChannel()
            retryAttempts += 1
            Try
                Dim result
                Try
                    ' Reflection wraps anything the channel throws in TargetInvocationException,
                    ' which is why the real error is examined through InnerException below.
                    result = minfo.Invoke(baseChan, [call].Args)
                    ' The ReturnMessage, with no out-arguments, hands the result back to the
                    ' transparent proxy with the caller's logical call context.
                    ret = New System.Runtime.Remoting.Messaging.ReturnMessage(result, Nothing, 0, [call].LogicalCallContext, [call])
                    hit = True
                    Exit For

                Catch targetInvocationException As Reflection.TargetInvocationException

                    If targetInvocationException.InnerException IsNot Nothing Then

                        ' FaultException must be tested first because it derives from
                        ' CommunicationException; otherwise an error reported by the service would
                        ' fall into the retry branch. The specific channel exceptions likewise
                        ' precede the general CommunicationException branch.
                        If TypeOf targetInvocationException.InnerException Is FaultException Then
                            Throw targetInvocationException.InnerException
                        ElseIf TypeOf targetInvocationException.InnerException Is ChannelTerminatedException Then
                            lastEx = targetInvocationException.InnerException
                            Threading.Thread.Sleep(_retryInterval)

                        ElseIf TypeOf targetInvocationException.InnerException Is EndpointNotFoundException Then
                            lastEx = targetInvocationException.InnerException
                            Threading.Thread.Sleep(_retryInterval)

                        ElseIf TypeOf targetInvocationException.InnerException Is ServerTooBusyException Then
                            lastEx = targetInvocationException.InnerException
                            ' ServerTooBusyException alone also aborts the whole factory before
                            ' waiting. The other transient types only record the error and sleep
                            ' before the next attempt.
                            _channelFactory.Abort()
                            Threading.Thread.Sleep(_retryInterval)

                        ElseIf TypeOf targetInvocationException.InnerException Is TimeoutException Then
                            lastEx = targetInvocationException.InnerException
                            Threading.Thread.Sleep(_retryInterval)

                        ElseIf TypeOf targetInvocationException.InnerException Is CommunicationException Then
                            lastEx = targetInvocationException.InnerException
                            Threading.Thread.Sleep(_retryInterval)
                        Else
                            ' Any other inner exception aborts the factory and rethrows the
                            ' TargetInvocationException itself. None of the outer handlers match
                            ' that type, so it leaves Invoke without a retry.
                            _channelFactory.Abort()
                            Throw
                        End If
                    Else
                        _channelFactory.Abort()
                        Throw
                    End If

                Catch ex As FaultException

                    Throw


                Catch fault As Exception
                    ' Exceptions not raised through reflection land here. After the abort, the
                    ' rethrow reaches the outer handlers, so communication-type errors are still
                    ' recorded and retried.
                    _channelFactory.Abort()
                    Throw

                End Try

            Catch ex As FaultException
                ' The outer handlers catch what the inner catches rethrow. Faults pass straight
                ' out, while the communication errors are recorded for the final throw, abort the
                ' factory and wait one second.
                Throw
            Catch ex As EndpointNotFoundException
                lastEx = ex
                _channelFactory.Abort()
                Threading.Thread.Sleep(_retryInterval)
            Catch ex As ServerTooBusyException
                lastEx = ex
                _channelFactory.Abort()
                Threading.Thread.Sleep(_retryInterval)
            Catch ex As TimeoutException
                lastEx = ex
                _channelFactory.Abort()
                Threading.Thread.Sleep(_retryInterval)
            Catch ex As CommunicationException
                lastEx = ex
                _channelFactory.Abort()
                Threading.Thread.Sleep(_retryInterval)
            Finally
                ' Runs after every attempt, including the successful one left by Exit For. A
                ' healthy channel is closed gracefully, and aborted if Close throws; a failed or
                ' faulted channel is aborted.
                Dim commChan = TryCast(baseChan, ICommunicationObject)
                If commChan IsNot Nothing Then
                    If hit AndAlso commChan.State <> CommunicationState.Faulted Then
                        Try
                            commChan.Close()
                        Catch
                            commChan.Abort()
                        End Try
                    Else
                        commChan.Abort()
                    End If
                End If
            End Try


        Next
        ' Every attempt failed, so the factory is aborted and the last recorded error is thrown.
        ' If that error has an InnerException, the inner one is thrown instead.
        If Not hit AndAlso lastEx IsNot Nothing Then
            _channelFactory.Abort()
            Try
            Catch
            End Try

            If lastEx.InnerException IsNot Nothing Then
                Throw lastEx.InnerException
            End If

            Throw lastEx
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Defaults to True. Because Invoke reads it at the start, a change affects only calls that
    ''' begin afterwards.
    ''' </summary>
    Public Property RetryEnabled As Boolean = True

End Class
