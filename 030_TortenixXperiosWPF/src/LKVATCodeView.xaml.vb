''' <summary>
''' Declares no members of its own, so everything it does comes from LKBaseView.
''' </summary>
Public Class LKVATCodeView
    Inherits LKBaseView

End Class
