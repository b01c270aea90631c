Partial Public Class SchoolCategoryView
    Inherits UserControlBaseView

End Class
