Imports System.Net
Imports System.Net.Http
Imports System.Net.Sockets

' The data server's stand-in (stubs/DataServer) started in process on a free 127.0.0.1 port with a
' database folder of its own, and both proxy layers (054's and 039's) pointed at it: a client that
' already has a BaseAddress keeps it.
Public NotInheritable Class StandInServer
    Implements IDisposable

    Public Const MasterKey As String = "YOUR-MASTER-API-KEY"
    ''' <summary>The base address the server listens on.</summary>
    Public ReadOnly Address As String
    Private ReadOnly Server As DataServer.DataServer
    Private ReadOnly Client As HttpClient

    Public Sub New(Folder As String)
        Dim Probe As New TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        Dim Port = CType(Probe.LocalEndpoint, IPEndPoint).Port
        Probe.Stop()
        Address = $"http://127.0.0.1:{Port}/api/"
        ' V5's master key (045) and the Zendevio proxies' key (057) name the master database too.
        Server = New DataServer.DataServer(Address, Folder, MasterKey & ",YOUR_MASTER_API_KEY,<API_KEY>")
        Server.Start()
        Client = New HttpClient With {.BaseAddress = New Uri(Address)}
        Tortenix.Xperios.Shared.DataProxy.TortenixBaseProxy.SetWebAccessDefaults(Function() Task.FromResult(Client))
        Tortenix.Xperios.DataProxy.TortenixBaseProxy.SetWebAccessDefaults(Function() Task.FromResult(Client))
        Tortenix.Core.BaseProxy.WorkOffline = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Dispose()
        Client.Dispose()
    End Sub
End Class
