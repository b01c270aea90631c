Imports System.ServiceModel
Imports System.ServiceModel.Channels

''' <summary>
''' Channel factory whose channels are WcfClientProxy stand-ins for contract T: each call made on
''' them runs over a fresh base channel of this factory (CreateBaseChannel) and is retried on
''' connection failures.
''' </summary>
Public Class WcfChannelFactory(Of T As Class)
    Inherits ChannelFactory(Of T)

    Public Sub New(ByVal binding As Binding)
        MyBase.New(binding)
    End Sub

    ''' <summary>
    ''' A real WCF channel to the endpoint of the last CreateChannel.
    ''' </summary>
    Public Function CreateBaseChannel() As T
        Return MyBase.CreateChannel(Me.Endpoint.Address, Me.Endpoint.Address.Uri)
    End Function

    Public Overrides Function CreateChannel(ByVal address As EndpointAddress, ByVal via As Uri) As T
        Me.Endpoint.Address = address
        Dim proxy As New WcfClientProxy(Of T)(Me)
        Return CType(proxy.GetTransparentProxy(), T)
    End Function

End Class
