Partial Public Class ucGroupMemberTransfer
    Inherits UserControlBaseView
End Class
