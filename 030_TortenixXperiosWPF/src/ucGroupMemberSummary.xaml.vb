Partial Public Class ucGroupMemberSummary
    Inherits UserControlBaseView
End Class
