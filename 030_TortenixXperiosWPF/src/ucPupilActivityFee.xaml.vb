''' <summary>
''' Adds nothing of its own; all behaviour comes from UserControlBaseView.
''' </summary>
Public Class ucPupilActivityFee
    Inherits UserControlBaseView

End Class
