' Supplies the shared HTTP setup for the API proxies built on BaseProxy. SetWebAccessDefaults must
' run first, and everything it records is process-wide: the client factory, the assembly's minor
' version, the allowed TLS protocols, the API key and the connection flag. GetHttpClient then
' awaits the factory. It gives each returned client a base address chosen by DataMgrInstance,
' unless the client already has one.
Imports System.Net
Imports System.Net.Http
Imports Tortenix.Core

Public Class ZendevioBaseProxy
    Inherits BaseProxy

    Public Shared VersionNo As Integer
    Protected Shared Property SecureHttpClient As Func(Of Task(Of HttpClient))
    Private Shared ReadOnly HttpClientLock As New Object

    Public Shared Sub SetWebAccessDefaults(GetHttpClient As Func(Of Task(Of HttpClient)), Optional ConnectionAlwaysAvailable As Boolean = False)
        VersionNo = Reflection.Assembly.GetExecutingAssembly().GetName().Version.Minor

        SecureHttpClient = GetHttpClient
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or
                                               SecurityProtocolType.Tls11 Or
                                               SecurityProtocolType.Tls12

        'Badness to police with Release management (read from safe store)
        ZendevioProxyHelper.ZendevioAPIKey = "<API_KEY>"

        BaseProxy.ConnectionAlwaysAvailable = ConnectionAlwaysAvailable
    End Sub

    ''' <summary>
    ''' Builds the version part of the host name from the minor version; for example, version 1.4
    ''' gives "4staging" under Staging and "4" otherwise.
    ''' </summary>
    Public Shared Function GetServerSuffix()
        If ZendevioProxyHelper.DataMgrInstance = DataEnums.DataMgrInstanceEnum.Staging Then
            Return $"{VersionNo}staging"
        Else
            Return $"{VersionNo}"
        End If
    End Function

    Private Shared Sub ConfigureBaseUrl(HttpClient As HttpClient)
        If HttpClient.BaseAddress Is Nothing Then
            If ZendevioProxyHelper.DataMgrInstance = DataEnums.DataMgrInstanceEnum.Test Then
                HttpClient.BaseAddress = New Uri("https://localhost:44346/api/")
            ElseIf ZendevioProxyHelper.DataMgrInstance = DataEnums.DataMgrInstanceEnum.Staging Then
                HttpClient.BaseAddress = New Uri($"https://apiservicev{GetServerSuffix()}.example/api/")
            Else
                HttpClient.BaseAddress = New Uri($"https://apiservicev{GetServerSuffix()}.example/api/")
            End If
        End If
    End Sub

    Protected Overrides Function GetAPIKey() As String
        Return ZendevioProxyHelper.ZendevioAPIKey
    End Function
    Protected Overrides Async Function GetHttpClient() As Task(Of HttpClient)
        ' If SetWebAccessDefaults has not run, SecureHttpClient is Nothing and this Invoke throws.
        Dim NextHttpClient As HttpClient = Await SecureHttpClient.Invoke()
        ' Makes the check-and-set of BaseAddress atomic when several callers configure the same
        ' client at once.
        SyncLock HttpClientLock
            ConfigureBaseUrl(NextHttpClient)
        End SyncLock
        Return NextHttpClient
    End Function

End Class
