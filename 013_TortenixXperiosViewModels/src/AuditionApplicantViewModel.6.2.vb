Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantViewModel : Inherits PupilActivityViewModel

End Class
