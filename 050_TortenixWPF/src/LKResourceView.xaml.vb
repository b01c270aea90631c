Partial Public Class LKResourceView
    Inherits Core.WPF.LKBaseView
End Class
