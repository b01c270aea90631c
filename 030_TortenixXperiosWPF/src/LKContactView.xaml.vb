Partial Public Class LKContactView
    Inherits LKBaseView

End Class
