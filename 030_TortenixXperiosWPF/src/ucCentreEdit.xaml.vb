''' <summary>
''' Declares no members, so all its behaviour comes from UserControlBaseView.
''' </summary>
Public Class ucCentreEdit
    Inherits UserControlBaseView

End Class
