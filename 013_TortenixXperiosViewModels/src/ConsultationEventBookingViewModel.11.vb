' Groups the view model's lookup loading into one awaitable step that finishes only once the
' TuitionApplicant_TuitionApplicantLK lookup has loaded.
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Models.Booking
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.Consultation
Imports Tortenix.Xperios.Utility
Imports Tortenix.Xperios.DataProxy

Partial Public Class ConsultationEventBookingViewModel

#Region "Methods"

    Private Async Function EnsureLookupsLoadedAsync() As Task
        ' Awaiting here means callers continue only after this load completes.
        Await EnsureTuitionApplicant_TuitionApplicantLKLoadedAsync()

    End Function

#End Region
End Class
