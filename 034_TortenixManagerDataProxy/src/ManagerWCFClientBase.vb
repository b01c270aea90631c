Imports System.ServiceModel
Imports System.ServiceModel.Channels

''' <summary>
''' Base for the typed clients of the manager services. T is the service contract; subclasses
''' supply the endpoint.
''' </summary>
Public MustInherit Class ManagerWCFClientBase(Of T As Class)
    Implements IDisposable

    Private m_Client As T
    Protected channelFactory As WcfChannelFactory(Of T)
    Private disposedValue As Boolean

    Protected MustOverride Function GetEndPoint() As EndpointAddress

    ''' <summary>
    ''' Built on first use and kept for the lifetime of this object.
    ''' </summary>
    Protected ReadOnly Property Client As T
        Get
            If m_Client Is Nothing Then
                Dim customBinding As New CustomBinding()
                ManagerCloudService.InitialiseBinding(customBinding)
                channelFactory = New WcfChannelFactory(Of T)(customBinding)
                m_Client = channelFactory.CreateChannel(GetEndPoint())
            End If
            Return m_Client
        End Get
    End Property

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            If channelFactory IsNot Nothing Then
                Try
                    channelFactory.Close()
                Catch ex As CommunicationException
                    channelFactory.Abort()
                Catch ex As TimeoutException
                    channelFactory.Abort()
                End Try
                channelFactory = Nothing
            End If
        End If
        disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
