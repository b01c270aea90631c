Partial Public Class ucGroupMemberBillingEdit
    Inherits UserControlBaseView
End Class
