''' <summary>
''' Option page view that declares no members of its own beyond inheriting UserControlBaseView.
''' </summary>
Public Class ucOptionPage
    Inherits UserControlBaseView
End Class
