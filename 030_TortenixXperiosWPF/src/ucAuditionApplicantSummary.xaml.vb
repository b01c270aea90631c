''' <summary>
''' Adds no members of its own, so all behaviour comes from UserControlBaseView.
''' </summary>
Public Class ucAuditionApplicantSummary
    Inherits UserControlBaseView


End Class
