''' <summary>
''' Entry type created for each adjustment; it adds no members.
''' </summary>
Public Class CreditApprovalTaskViewModel
    Inherits TaskViewModel

End Class
