Partial Public Class ucMessageContentServiceType
    Inherits UserControlBaseView
End Class
