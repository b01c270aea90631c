Partial Public Class SchoolTypeView
    Inherits UserControlBaseView

End Class
