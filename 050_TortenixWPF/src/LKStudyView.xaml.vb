Partial Public Class LKStudyView
    Inherits Core.WPF.LKBaseView
End Class
