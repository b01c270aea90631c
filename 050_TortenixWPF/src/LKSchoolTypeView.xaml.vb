Partial Public Class LKSchoolTypeView
    Inherits Core.WPF.LKBaseView
End Class
