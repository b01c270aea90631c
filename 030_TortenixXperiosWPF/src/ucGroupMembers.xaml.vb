Partial Public Class ucGroupMembers
    Inherits UserControlBaseView
End Class
