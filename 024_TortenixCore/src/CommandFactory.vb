''' <summary>
''' Declares factories that build command objects from an action and a predicate. It also declares
''' an event aggregator whose subscriptions are identified by Guid tokens.
''' </summary>
Public Interface ICommandFactory
    Function CreateCommandInstance(ByVal action As Action(Of Object), ByVal predicate As Func(Of Object, Boolean)) As Object
    Function CreateTextChangedCommandInstance(action As System.Action(Of Object), predicate As System.Func(Of Object, Boolean)) _
        As Object

End Interface

Public Interface IEventAggregator
    Inherits IDisposable

    Sub ClearSubscriptions()
    Function IsSubscribed(Token As System.Guid) As Boolean
    Sub Publish(Of T)(Message As T)
    Sub RegisterGlobalErrorHandler(OnError As Action(Of System.Guid, System.Exception))
    Sub RegisterGlobalHandler(OnMessage As Action(Of System.Type, Object))
    ''' <summary>
    ''' The returned token is what IsSubscribed and Unsubscribe take.
    ''' </summary>
    Function Subscribe(Of T)(Action As Action(Of T)) As System.Guid
    Function Subscribe(Of T)(Action As Action(Of T), ThrottleBy As System.TimeSpan) As System.Guid

    Sub Unsubscribe(Token As System.Guid)
End Interface
