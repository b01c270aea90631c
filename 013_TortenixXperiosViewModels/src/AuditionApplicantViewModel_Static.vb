Partial Public Class AuditionApplicantViewModel
    Inherits PupilActivityViewModel
End Class
