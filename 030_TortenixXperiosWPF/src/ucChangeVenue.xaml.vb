''' <summary>
''' Adds nothing of its own; all behaviour comes from UserControlBaseView.
''' </summary>
Public Class ucChangeVenue
    Inherits UserControlBaseView

End Class
