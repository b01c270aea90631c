Partial Public Class TuitionApplicantViewModel
  Inherits PupilActivityViewModel
End Class
