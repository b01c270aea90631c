''' <summary>
''' Footer view that declares no members of its own beyond inheriting UserControlBaseView.
''' </summary>
Public Class ucFooter
    Inherits UserControlBaseView
End Class
