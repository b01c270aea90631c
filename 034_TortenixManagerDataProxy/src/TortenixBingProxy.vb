' Wraps the ITortenixBing service client. GetEndPoint resolves the service address from
' ManagerCloudService under the name "TortenixBingProxy". GetRouteDetails passes two postcodes to
' the remote call and returns its BingResponse unchanged.
Imports System.ServiceModel.Channels
Imports System.ServiceModel
Imports Tortenix.Manager.DataObject.TortenixBing
Public Class TortenixBingProxy
  Inherits ManagerWCFClientBase(Of Tortenix.Manager.IDataAccess.ITortenixBing)
    Protected Overloads Overrides Function GetEndPoint() As EndpointAddress

        Return New EndpointAddress(ManagerCloudService.GetManagerEndpointAddress("TortenixBingProxy", ""))
    End Function


    Public Function GetRouteDetails(ByVal PostCodeFrom As String, ByVal PostCodeTo As String) As BingResponse
        Dim ret As BingResponse
        ret = Me.Client.GetRouteDetails(PostCodeFrom, PostCodeTo)
        Return ret
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean

#End Region

End Class
