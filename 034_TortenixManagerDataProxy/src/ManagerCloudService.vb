Imports System.ServiceModel.Channels
Imports System.Text
Imports Tortenix.Connector

''' <summary>
''' Supplies the addresses of the Tortenix manager services (customers, updates, mail, SMS, support
''' tickets, help) and the WCF binding used to reach them.
''' </summary>
Public Class ManagerCloudService
    Const LOCAL_WEBSERVICE_ADDRESS As String = "http://localhost:50072"
    Const SECURE_STAGING_WEBSERVICE_ADDRESS As String = "https://manager-staging.example"
    Const SECURE_PRODUCTION_WEBSERVICE_ADDRESS As String = "https://manager.example"

    ''' <summary>
    ''' "L" for the local web server, "A" otherwise; "K" until SecureWebServerLocation is first read.
    ''' </summary>
    Public Shared ServiceServerType As String = "K"

    Private Shared m_SecureWebServerLocation As String

    ''' <summary>
    ''' Resolved once and cached; setting it to Nothing makes the next read resolve it again.
    ''' </summary>
    Public Shared Property SecureWebServerLocation As String
        Get
            If m_SecureWebServerLocation Is Nothing Then
                If ConnectorSharedData.UseLocalWebServer Then
                    m_SecureWebServerLocation = LOCAL_WEBSERVICE_ADDRESS
                    ServiceServerType = "L"
                Else
                    If ConnectorSharedData.ReleaseLevel = "T" Then
                        m_SecureWebServerLocation = SECURE_STAGING_WEBSERVICE_ADDRESS
                    Else
                        m_SecureWebServerLocation = SECURE_PRODUCTION_WEBSERVICE_ADDRESS
                    End If
                    ServiceServerType = "A"
                End If
            End If
            Return m_SecureWebServerLocation
        End Get
        Set(value As String)
            m_SecureWebServerLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Class "TortenixCustomer" with subpath "v1" gives {location}/v1/TortenixCustomer.svc, and with no
    ''' subpath {location}/TortenixCustomer.svc.
    ''' </summary>
    Public Shared Function GetManagerEndpointAddress(ClassName As String, Optional Subpath As String = "") As Uri
        If Subpath <> "" Then
            Return New Uri(String.Format("{0}/{1}/{2}.svc", SecureWebServerLocation, Subpath, ClassName))
        End If
        Return New Uri(String.Format("{0}/{1}.svc", SecureWebServerLocation, ClassName))
    End Function

    ''' <summary>
    ''' Fills an empty binding: text encoding, then http for the local web server or https otherwise,
    ''' with message limits at their maximum and 30 minute timeouts.
    ''' </summary>
    Public Shared Sub InitialiseBinding(ByVal cb As CustomBinding)
        Dim mte As New TextMessageEncodingBindingElement()
        mte.WriteEncoding = Encoding.UTF8
        mte.ReaderQuotas = System.Xml.XmlDictionaryReaderQuotas.Max
        cb.Elements.Add(mte)

        Dim transport As HttpTransportBindingElement
        If ConnectorSharedData.UseLocalWebServer Then
            transport = New HttpTransportBindingElement()
        Else
            transport = New HttpsTransportBindingElement()
        End If
        transport.KeepAliveEnabled = False
        transport.AllowCookies = False
        transport.BypassProxyOnLocal = True
        transport.MaxBufferPoolSize = 2147483647L
        transport.MaxBufferSize = 2147483647
        transport.MaxReceivedMessageSize = 2147483647L
        cb.Elements.Add(transport)

        cb.CloseTimeout = New TimeSpan(0, 30, 0)
        cb.OpenTimeout = New TimeSpan(0, 30, 0)
        cb.ReceiveTimeout = New TimeSpan(0, 30, 0)
        cb.SendTimeout = New TimeSpan(0, 30, 0)
    End Sub

End Class
