Partial Public Class LKDashboardItemView
    Inherits LKBaseView

End Class
