''' <summary>
''' Adds nothing of its own; all behaviour comes from UserControlBaseView.
''' </summary>
Public Class ucProcessTuitionApplicant
    Inherits UserControlBaseView

End Class
