Partial Public Class ucMessageContentViewEmail
    Inherits UserControlBaseView
End Class
