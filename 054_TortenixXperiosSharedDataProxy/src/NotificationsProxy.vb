Imports Tortenix.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' The Proxy communications system with the server (REST API)
''' Notifications
''' </summary>
Public Class NotificationsProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Update the DeviceInstall in the backend database
    ''' </summary>
    ''' <param name="DeviceInstallation"></param>
    Public Async Function UpdateInstallationAsync(DeviceInstallation As DeviceInstallation) As Task(Of ServerReplyContext)

        ' Changes are accepted only after the server reports success. A failed call leaves
        ' them as they were.
        Dim reply = Await PostModelAsync(Of DeviceInstallation)("Notifications/UpdateInstallation", "", DeviceInstallation).ConfigureAwait(False)
        If (reply.Success) Then
            DeviceInstallation.AcceptAllChanges()
        End If

        Return reply

    End Function

    ''' <summary>
    ''' Delete the installation using the devices device.InstallationID
    ''' </summary>
    ''' <param name="InstallationId"></param>
    ''' <returns></returns>
    Public Async Function DeleteInstallationByIdAsync(InstallationId As String) As Task(Of ServerReplyContext)
        ' The id goes in the URL path and the request body is empty.
        Return Await PostAsync($"Notifications/DeleteInstallation/{InstallationId}", "").ConfigureAwait(False)
    End Function

End Class
