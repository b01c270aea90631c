Partial Public Class ucGroupTransferList
    Inherits UserControlBaseView
End Class
