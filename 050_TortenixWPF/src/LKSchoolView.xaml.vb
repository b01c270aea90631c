Partial Public Class LKSchoolView
    Inherits Core.WPF.LKBaseView
End Class
