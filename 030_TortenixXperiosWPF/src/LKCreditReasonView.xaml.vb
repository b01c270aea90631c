Partial Public Class LKCreditReasonView
    Inherits LKBaseView

End Class
