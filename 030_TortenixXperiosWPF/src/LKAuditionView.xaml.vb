''' <summary>
''' Declares no members of its own, so all its behaviour comes from LKBaseView.
''' </summary>
Public Class LKAuditionView
    Inherits LKBaseView

End Class
