Imports Tortenix.Xperios.Client.RestClient
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Net.Http
Imports Tortenix.Xperios.Client.RestClient.DTO
Imports Tortenix.Xperios.Client.APIRequests

Partial Public Class RequestConnectionViewModel

#Region "LK ensuring helper methods"


#End Region

End Class
