''' <summary>
''' Theme view that declares no members of its own beyond inheriting UserControlBaseView.
''' </summary>
Public Class ucTheme
    Inherits UserControlBaseView
End Class
