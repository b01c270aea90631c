''' <summary>
''' Declares no members, so everything it does is inherited from LKBaseView.
''' </summary>
Public Class LKBursaryView
    Inherits LKBaseView

End Class
