Partial Public Class LKDebtorView
    Inherits LKBaseView

End Class
