' Defines the data contracts and the client for a remote route service. PinInfo groups three Pixel
' offsets and a Point, and Pixel holds an x and a y string. Both classes raise PropertyChanged
' from their setters, and both keep unknown XML elements in ExtensionData. TortenixBingProxyClient
' implements ITortenixBingProxy by forwarding GetRouteDetails to the channel that ClientBase
' builds from that contract. The call passes the two postcodes and returns the service's Response.
Option Strict On
Option Explicit On

Imports System.CodeDom.Compiler
Imports System.Runtime.Serialization
Imports System.ServiceModel


Namespace TortenixBingProxyService
    
    ''' <summary>
    ''' The data contract name and namespace must match the XML the service sends, or members come
    ''' back as Nothing rather than raising an error. Each data member setter assigns its field and
    ''' notifies only when the new value is a different reference, so assigning the same instance
    ''' again raises nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="PinInfo", [Namespace]:="http://schemas.microsoft.com/search/local/ws/rest/v1"),  _
     System.SerializableAttribute()>  _
    Public Class PinInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds elements the service sends that this contract does not declare, so they survive a
        ''' round trip back to the service; excluded from binary serialization.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Optional, so binary deserialization of a stream that lacks this field still succeeds.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private anchorField As Pixel
        
        ''' <summary>
        ''' Like anchor, this field is optional for binary serialization, and it is written through
        ''' bottomRightOffset so that listeners are notified.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private bottomRightOffsetField As Pixel
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private pointField As Point
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private topLeftOffsetField As Pixel
        
        ''' <summary>
        ''' Hidden from designers and property grids. Unlike the data members, setting it raises no
        ''' PropertyChanged.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With EmitDefaultValue off, a member left as Nothing is dropped from the outgoing message
        ''' instead of written as nil.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property anchor() As Pixel
            Get
                Return Me.anchorField
            End Get
            Set
                ' Pixel is a class, so a new Pixel with the same x and y still counts as a change
                ' and raises the event. Changing x or y on the Pixel already held raises only that
                ' Pixel's own event, never PinInfo's.
                If (Object.ReferenceEquals(Me.anchorField, value) <> true) Then
                    Me.anchorField = value
                    Me.RaisePropertyChanged("anchor")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property bottomRightOffset() As Pixel
            Get
                Return Me.bottomRightOffsetField
            End Get
            Set
                ' Same reference test as anchor. Setting Nothing when the field is already Nothing
                ' does nothing.
                If (Object.ReferenceEquals(Me.bottomRightOffsetField, value) <> true) Then
                    Me.bottomRightOffsetField = value
                    Me.RaisePropertyChanged("bottomRightOffset")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property point() As Point
            Get
                Return Me.pointField
            End Get
            Set
                ' Only a different Point instance raises the event. Changes made inside the
                ' current Point are not reported here.
                If (Object.ReferenceEquals(Me.pointField, value) <> true) Then
                    Me.pointField = value
                    Me.RaisePropertyChanged("point")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property topLeftOffset() As Pixel
            Get
                Return Me.topLeftOffsetField
            End Get
            Set
                ' Same reference test as the other Pixel members, so listeners to PinInfo see only
                ' replacements of the whole offset.
                If (Object.ReferenceEquals(Me.topLeftOffsetField, value) <> true) Then
                    Me.topLeftOffsetField = value
                    Me.RaisePropertyChanged("topLeftOffset")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Listeners receive this PinInfo as the sender and the member's name as the property name.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The property name passed in must match the property exactly, or bound listeners
            ' ignore the notification; with no listeners this does nothing.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Coordinates are kept as strings and never parsed here; any numeric check belongs to the
    ''' caller.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Pixel", [Namespace]:="http://schemas.microsoft.com/search/local/ws/rest/v1"),  _
     System.SerializableAttribute()>  _
    Public Class Pixel
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds undeclared elements received inside a Pixel. It is separate from the enclosing
        ''' PinInfo's extension data.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The value is stored exactly as received, and the setter assigns it with no trimming or
        ''' conversion.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private xField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private yField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A Pixel whose x is Nothing is written without an x element. The receiver then sees the
        ''' member as absent rather than nil.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property x() As String
            Get
                Return Me.xField
            End Get
            Set
                ' Compares references, not values, so an equal string held in a different instance
                ' still counts as a change and raises the event.
                If (Object.ReferenceEquals(Me.xField, value) <> true) Then
                    Me.xField = value
                    Me.RaisePropertyChanged("x")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property y() As String
            Get
                Return Me.yField
            End Get
            Set
                ' Same reference comparison as x, so equal text held in a different string
                ' instance still raises "y".
                If (Object.ReferenceEquals(Me.yField, value) <> true) Then
                    Me.yField = value
                    Me.RaisePropertyChanged("y")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each Pixel raises its own event, and nothing here forwards it to the PinInfo that holds
        ''' the Pixel.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Each instance owns one channel to the service. Close it when finished so the connection is
    ''' released.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class TortenixBingProxyClient
        Inherits System.ServiceModel.ClientBase(Of Global.Tortenix.Manager.DataProxy.TortenixBingProxyService.ITortenixBingProxy)
        Implements Global.Tortenix.Manager.DataProxy.TortenixBingProxyService.ITortenixBingProxy
        
        ''' <summary>
        ''' Uses the endpoint configured for the contract named
        ''' "TortenixBingProxyService.ITortenixBingProxy".
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The name must match an endpoint in the application's configuration, and that endpoint's
        ''' settings supply the binding and the address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes the binding and settings from the named configuration endpoint, but sends calls to
        ''' remoteAddress instead of the configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, but takes an EndpointAddress, which can carry identity and
        ''' headers as well as the URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration file, because the binding and address given here fully define the
        ''' endpoint.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Both postcodes are passed through unchanged, and nothing here checks them for Nothing or
        ''' format.
        ''' </summary>
        Public Function GetRouteDetails(ByVal PostCodeFrom As String, ByVal PostCodeTo As String) As Global.Tortenix.Manager.DataProxy.TortenixBingProxyService.Response Implements Global.Tortenix.Manager.DataProxy.TortenixBingProxyService.ITortenixBingProxy.GetRouteDetails
            ' Blocks until the reply arrives; a communication failure or timeout throws, and a
            ' faulted client cannot be reused, so create a new one afterwards.
            Return MyBase.Channel.GetRouteDetails(PostCodeFrom, PostCodeTo)
        End Function
    End Class
    
    ''' <summary>
    ''' ConfigurationName is the contract name that configuration endpoints must use.
    ''' TortenixBingProxyClient implements this interface and sends each call through its channel.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="TortenixBingProxyService.ITortenixBingProxy")>  _
    Public Interface ITortenixBingProxy
        
        ''' <summary>
        ''' Action and ReplyAction must match the service's values exactly, or the service rejects
        ''' the call or the reply is not accepted.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ITortenixBingProxy/GetRouteDetails", ReplyAction:="http://tempuri.org/ITortenixBingProxy/GetRouteDetailsResponse")>  _
        Function GetRouteDetails(ByVal PostCodeFrom As String, ByVal PostCodeTo As String) As Response
    End Interface
End Namespace
