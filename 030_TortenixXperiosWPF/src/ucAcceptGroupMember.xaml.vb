Partial Public Class ucAcceptGroupMember
    Inherits UserControlBaseView
End Class
