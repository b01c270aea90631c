' Lines of another version moved out of TuitionApplicantViewModel.5.vb (out of the build, see the vbproj)
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.Reflection
Imports Tortenix.Core.ViewModels
Imports Tortenix.Galsania.Models
Imports Tortenix.Galsania.Shared
Imports Tortenix.Galsania.Shared.ViewModels
Imports System.ComponentModel
Imports Tortenix.Galsania.ClientServices.PupilService
Imports Tortenix.Galsania.ViewModels.ActivityJournalViewModel
Imports Tortenix.Galsania.Models.ServiceTypeModel

Namespace Global.Tortenix.Xperios.ViewModels

    Partial Public Class TuitionApplicantViewModel

        Public Overrides Async Function GetPupilActivityAsync() As Task(Of Core.ServerReplyContext)
            Return Await MyBase.GetPupilActivityAsync()
        End Function

End Class

End Namespace
