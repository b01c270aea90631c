Partial Public Class ucGroupSubject
    Inherits UserControlBaseView

End Class
