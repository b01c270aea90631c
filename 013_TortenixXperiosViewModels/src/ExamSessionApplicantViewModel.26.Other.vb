Imports Zendevio.DataProxy
Imports Zendevio.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports System.ComponentModel
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Shared.Models

Partial Public Class ExamSessionApplicantViewModel
    Public Overrides Async Function GetPupilActivityAsync() As Task(Of ServerReplyContext)
        Dim LServerReplyContext As ServerReplyContext = Await MyBase.GetPupilActivityAsync()

        Return LServerReplyContext
    End Function

    Protected Friend Overrides Async Function CalculateValuesAsync() As Task(Of ServerReplyContext)
        Dim LServerReplyContext As ServerReplyContext = Await MyBase.CalculateValuesAsync()
        Return LServerReplyContext
    End Function


End Class
