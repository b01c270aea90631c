Imports Tortenix.Xperios.Core

Partial Public Class TuitionApplicantViewModel
  Inherits PupilActivityViewModel
End Class
