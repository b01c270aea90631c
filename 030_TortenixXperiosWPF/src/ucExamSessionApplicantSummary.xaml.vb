''' <summary>
''' No code-behind logic beyond what UserControlBaseView supplies.
''' </summary>
Public Class ucExamSessionApplicantSummary
    Inherits UserControlBaseView

End Class
