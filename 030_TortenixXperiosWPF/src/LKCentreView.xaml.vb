''' <summary>
''' Adds no members, so all its behaviour comes from inheriting LKBaseView.
''' </summary>
Public Class LKCentreView
    Inherits LKBaseView

End Class
