Imports Tortenix.Xperios.Client.RestClient
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Net.Http
Imports Tortenix.Xperios.Client.RestClient.DTO
Imports Tortenix.Xperios.Client.APIRequests

Partial Public Class RequestConnectionViewModel
    Public Async Function EnsurePupilID_PupilLKLoadedAsync() As Task
        ' Skips the server request when the details are already loaded or no pupil is set.
        If (_PupilID_PupilLKLoaded Is Nothing AndAlso Not _PupilID Is Nothing) Then
            Dim _PupilID_PupilLKLoadedReply As ServerLKModelReplyContext(Of LKPupilModel) = Await XperiosStatics.LocalXperiosServiceRestClientInstance.LoadLKModelAsync(Of LKPupilModel)(_PupilID, ServerLKModelRequestContext(Of LKPupilModel).ConstructLKModelRequestContext())
            ' If the reply has no primary model, the field stays Nothing and the next call
            ' requests again.
            _PupilID_PupilLKLoaded = _PupilID_PupilLKLoadedReply.PrimaryLKModel
        End If
    End Function

End Class
