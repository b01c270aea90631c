Partial Public Class LKSubjectView
    Inherits Core.WPF.LKBaseView
End Class
