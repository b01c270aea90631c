Partial Public Class LKSchoolCategoryView
    Inherits Core.WPF.LKBaseView
End Class
