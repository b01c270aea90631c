Partial Public Class ucGroupMemberAdd
    Inherits UserControlBaseView
End Class
