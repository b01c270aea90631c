Partial Public Class GenderView
    Inherits UserControlBaseView

End Class
