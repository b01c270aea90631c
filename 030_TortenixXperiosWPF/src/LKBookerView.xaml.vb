''' <summary>
''' Adds nothing to LKBaseView; every member and behaviour is inherited unchanged.
''' </summary>
Public Class LKBookerView
    Inherits LKBaseView

End Class
