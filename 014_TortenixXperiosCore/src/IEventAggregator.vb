''' <summary>
''' Declares a disposable publish/subscribe hub. Subscribe returns a Guid token, and IsSubscribed
''' and Unsubscribe take that token. Publish sends a typed message. Global handlers receive a Type
''' with an Object, or a Guid with an Exception.
''' </summary>
Public Interface IEventAggregator
    Inherits IDisposable
    Sub ClearSubscriptions()

    Function IsSubscribed(ByVal token As Guid) As Boolean

    Sub Publish(Of T)(message As T)

    Sub RegisterGlobalErrorHandler(onError As Action(Of Guid, Exception))

    Sub RegisterGlobalHandler(onMessage As Action(Of Type, Object))

    Function Subscribe(Of T)(action As Action(Of T)) As Guid

    ''' <summary>
    ''' This overload adds a TimeSpan throttleBy that limits delivery for the subscription.
    ''' </summary>
    Function Subscribe(Of T)(action As Action(Of T), throttleBy As TimeSpan) As Guid

    Sub Unsubscribe(token As Guid)


End Interface
