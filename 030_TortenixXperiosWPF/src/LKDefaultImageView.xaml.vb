Partial Public Class LKDefaultImageView
    Inherits LKBaseView

End Class
