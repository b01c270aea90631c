''' <summary>
''' Adds nothing of its own; all behaviour comes from UserControlBaseView.
''' </summary>
Public Class ucAddPupilManager
    Inherits UserControlBaseView

End Class
