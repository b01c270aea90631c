''' <summary>
''' Adds nothing of its own; all behaviour comes from UserControlBaseView.
''' </summary>
Public Class ucTuitionTransfer
    Inherits UserControlBaseView

End Class
