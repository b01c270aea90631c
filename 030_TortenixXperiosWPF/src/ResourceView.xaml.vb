Partial Public Class ResourceView
    Inherits UserControlBaseView

End Class
