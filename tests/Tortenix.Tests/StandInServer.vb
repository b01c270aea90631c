Imports System.Net
Imports System.Net.Http
Imports System.Net.Sockets

' The data server's stand-in (stubs/DataServer) started in process on a free 127.0.0.1 port with a
' database folder of its own, and both proxy layers (054's and 039's) pointed at it: a client that
' already has a BaseAddress keeps it.
Public NotInheritable Class StandInServer
    Implements IDisposable

    Public Const MasterKey As String = "YOUR-MASTER-API-KEY"
    Private ReadOnly Server As DataServer.DataServer
    Private ReadOnly Client As HttpClient

    Public Sub New(Folder As String)
        Dim Probe As New TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        Dim Port = CType(Probe.LocalEndpoint, IPEndPoint).Port
        Probe.Stop()
        Server = New DataServer.DataServer($"http://127.0.0.1:{Port}/api/", Folder, MasterKey)
        Server.Start()
        Client = New HttpClient With {.BaseAddress = New Uri($"http://127.0.0.1:{Port}/api/")}
        Tortenix.Xperios.Shared.DataProxy.TortenixBaseProxy.SetWebAccessDefaults(Function() Task.FromResult(Client))
        Tortenix.Xperios.DataProxy.TortenixBaseProxy.SetWebAccessDefaults(Function() Task.FromResult(Client))
        Tortenix.Core.BaseProxy.WorkOffline = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Dispose()
        Client.Dispose()
    End Sub
End Class
