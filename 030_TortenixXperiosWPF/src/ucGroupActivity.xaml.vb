Partial Public Class ucGroupActivity
    Inherits UserControlBaseView
End Class
