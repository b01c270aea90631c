Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
    <VSEditor("tblActivityRate", "FreeIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition As Boolean
        Get
            ' Design mode and a missing linked rate both give False for this flag.
            If Bootstrapper.IsDesignMode = True Then Return Nothing
            Return Me.ActivityRate_ActivityRateLK?.FreeIfPupilInCentreTuition
        End Get

    End Property
End Class
