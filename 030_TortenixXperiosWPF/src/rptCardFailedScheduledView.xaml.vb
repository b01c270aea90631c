''' <summary>
''' Print view for failed scheduled cards, adding nothing to PrintBaseView.
''' </summary>
Public Class rptCardFailedScheduledView
    Inherits PrintBaseView
End Class
