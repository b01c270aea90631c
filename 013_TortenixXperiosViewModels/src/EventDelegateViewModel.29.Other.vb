Imports System.Data.Common
Imports Tortenix.Core
Imports Tortenix.Core.Services
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.EventDelegate
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.EventDelegate
Imports Zendevio.Models
Imports Zendevio.ViewModels

Partial Public Class EventDelegateViewModel
    Private Async Sub LoadPupilActivity()
        Dim _sr = Await GetPupilActivityAsync()
    End Sub


    Private Async Sub LoadEventEvidence()
        Dim _sr = Await LoadLookupEventEvidenceAsync()
    End Sub

End Class
