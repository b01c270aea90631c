''' <summary>
''' Adds no members of its own; all its state and behaviour come from TaskViewModel.
''' </summary>
Public Class RefundApprovalTaskViewModel
    Inherits TaskViewModel

End Class
