Imports System.Net.WebRequestMethods
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

Partial Public Class ContactViewModel
        'RFC25876 Zendevio integration
        Dim smrZendevio = Await Me.ValidateZendevioIntegrationAsync
        ' Earlier successful replies, such as the contract result, are discarded. The caller gets
        ' only the integration check's reply.
        Return smrZendevio

End Class
