Partial Public Class ucPayScalePoint
    Inherits UserControlBaseView
End Class
