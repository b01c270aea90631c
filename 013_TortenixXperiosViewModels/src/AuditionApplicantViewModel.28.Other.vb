Imports Tortenix.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.Models
Imports Zendevio.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.Core
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels

Partial Public Class AuditionApplicantViewModel
    Public Overrides Async Function LoadLKAuditionTimeSlotAsync() As Task

        Await Me.EnsureAuditionTimeSlot_AuditionTimeSlotLKLoadedAsync()

    End Function


End Class
