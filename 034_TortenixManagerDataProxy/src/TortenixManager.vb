' Client for the ITortenixManager service. ConnectionAvailable creates a short-lived instance,
' asks the service whether it is reachable and disposes the instance. It maps any exception to
' False, so it never throws.
Imports System.ServiceModel

Public Class TortenixManager
  Inherits ManagerWCFClientBase(Of Tortenix.Manager.IDataAccess.ITortenixManager)

  Protected Overrides Function GetEndPoint() As EndpointAddress
    Return New EndpointAddress(ManagerCloudService.GetManagerEndpointAddress("TortenixManager", ""))
  End Function

  Public Shared Function ConnectionAvailable() As Boolean
    Try
      Using u As New TortenixManager()
        Return u.Client.ConnectionAvailable()
      End Using
    Catch ex As Exception
      Return False
    End Try
  End Function

End Class
