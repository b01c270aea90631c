' Builds service endpoint addresses and prepares a custom SOAP binding for calls to a remote web
' service, and is compiled only when CORESERVICE is False. The base address is chosen once, on the
' first read of SecureWebServerLocation, from ConnectorSharedData: a local server when
' UseLocalWebServer is set, otherwise staging for release level "T" and production for any other
' level. getEndpointAddress appends a service path to that cached base. InitialiseBinding picks
' plain HTTP or HTTPS from the same local-server flag.
Imports System.ServiceModel.Channels
Imports System.Text
Imports System.Security.Cryptography

#If CORESERVICE = False Then

Public Class DashboardCloudService
    Const LOCAL_WEBSERVICE_ADDRESS As String = "http://localhost:50073"
    Const SECURE_STAGING_WEBSERVICE_ADDRESS As String = "https://services-staging.example"
    Const SECURE_PRODUCTION_WEBSERVICE_ADDRESS As String = "https://services.example"

    ''' <summary>
    ''' Keeps its initial value until the SecureWebServerLocation getter first resolves an address,
    ''' then becomes "L" or "A"; assigning the address through the setter does not change it.
    ''' </summary>
    Public Shared ServiceServerType As String = "K"

    Private Shared m_CurrentAssembly As Reflection.Assembly

    Private Shared ReadOnly Property CurrentAssembly As Reflection.Assembly
        Get
            If m_CurrentAssembly Is Nothing Then
                m_CurrentAssembly = Reflection.Assembly.GetExecutingAssembly
            End If
            Return m_CurrentAssembly
        End Get
    End Property

    Shared Property m_SecureWebServerLocation As String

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
        Set
            m_SecureWebServerLocation = Value
        End Set
    End Property

    ''' <summary>
    ''' Example: base {base}, Subpath "Admin" and ClassName "Users" give {base}/Admin/Users.svc, and
    ''' an empty Subpath gives {base}/Users.svc. Reading SecureWebServerLocation here triggers the
    ''' one-time address choice if none has been made yet.
    ''' </summary>
    Public Shared Function getEndpointAddress(ClassName As String, Optional Subpath As String = "") As Uri
        Dim strWebServerLocation As String = SecureWebServerLocation
        If Subpath <> "" Then
            Return New Uri(String.Format("{0}/{1}/{2}.svc", strWebServerLocation, Subpath, ClassName))
        Else
            Return New Uri(String.Format("{0}/{1}.svc", strWebServerLocation, ClassName))
        End If
    End Function

    ''' <summary>
    ''' Appends elements to the supplied binding, so it expects an empty one: calling it twice on
    ''' the same binding adds a second encoder and transport. The encoder goes in before the
    ''' transport because a custom binding needs its transport element last.
    ''' </summary>
    Public Shared Sub InitialiseBinding(ByVal cb As CustomBinding)
        Dim mte As New TextMessageEncodingBindingElement()
        mte.MaxReadPoolSize = 64
        mte.MaxWritePoolSize = 16
        mte.WriteEncoding = Encoding.UTF8
        ' Raising every reader quota lets large SOAP payloads through instead of failing on the
        ' default XML reader limits.
        mte.ReaderQuotas.MaxArrayLength = 1000000000
        mte.ReaderQuotas.MaxBytesPerRead = 1000000000
        mte.ReaderQuotas.MaxDepth = 1000000000
        mte.ReaderQuotas.MaxNameTableCharCount = 1000000000
        mte.ReaderQuotas.MaxStringContentLength = 1000000000
        cb.Elements.Add(mte)
        ' The transport follows UseLocalWebServer, not the scheme of SecureWebServerLocation, so
        ' an address assigned through the setter must use the scheme this flag implies.
        If ConnectorSharedData.UseLocalWebServer Then
            Dim http As New HttpTransportBindingElement()
            http.KeepAliveEnabled = False
            http.AllowCookies = False
            http.BypassProxyOnLocal = True
            ' Int32.MaxValue for buffer size and received size keeps them equal, as buffered
            ' transfer requires.
            http.MaxBufferPoolSize = 2147483647L
            http.MaxBufferSize = 2147483647
            http.MaxReceivedMessageSize = 2147483647L
            http.Realm = ""
            cb.Elements.Add(http)
        Else
            'By Default use Https for when we are talking to the outside world
            Dim https As New HttpsTransportBindingElement()
            https.KeepAliveEnabled = False
            https.AllowCookies = False
            https.BypassProxyOnLocal = True
            https.MaxBufferPoolSize = 2147483647L
            https.MaxBufferSize = 2147483647
            https.MaxReceivedMessageSize = 2147483647L
            https.Realm = ""

            cb.Elements.Add(https)
        End If

        cb.Name = "TortenixSoap"
        cb.CloseTimeout = New TimeSpan(0, 30, 0)
        cb.OpenTimeout = New TimeSpan(0, 30, 0)
        cb.ReceiveTimeout = New TimeSpan(0, 30, 0)
        cb.SendTimeout = New TimeSpan(0, 30, 0)
    End Sub

End Class
#End If
