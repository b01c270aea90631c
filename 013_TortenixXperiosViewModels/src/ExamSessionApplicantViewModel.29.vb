' Declares a view model type that inherits PupilActivityViewModel unchanged, adding no members.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.OpenAI
Imports Zendevio.DataProxy


Public Class ExamSessionApplicantViewModel
    Inherits PupilActivityViewModel

End Class
