Imports System.Reflection
Imports Tortenix.Core
Imports Xunit

' V5's start (025 Startup.vb, Tortenix.V5.exe) sets the connection state before any window shows
' and again whenever a network address changes: working offline keeps the live connection off,
' otherwise the live connection follows the internet connection found on the machine.
<Collection("LocalDatabase")>
Public Class V5StartupTests

    <Fact>
    Public Sub TheStartsNetworkCheckKeepsTheLiveConnectionOffWhileWorkingOffline()
        Dim SetInternetConnection As MethodInfo = Assembly.Load("Tortenix.V5").GetType("Tortenix.Startup", True).GetMethod("SetInternetConnection", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim WasOffline As Boolean = BaseProxy.WorkOffline
        Dim WasInternet As Boolean = BaseProxy.InternetConnection
        Dim WasLive As Boolean = BaseProxy.LiveConnection
        Try
            BaseProxy.WorkOffline = True
            BaseProxy.LiveConnection = True
            SetInternetConnection.Invoke(Nothing, Nothing)
            Assert.False(BaseProxy.LiveConnection)

            BaseProxy.WorkOffline = False
            SetInternetConnection.Invoke(Nothing, Nothing)
            Assert.Equal(BaseProxy.InternetConnection, BaseProxy.LiveConnection)
        Finally
            BaseProxy.WorkOffline = WasOffline
            BaseProxy.InternetConnection = WasInternet
            BaseProxy.LiveConnection = WasLive
        End Try
    End Sub

End Class
