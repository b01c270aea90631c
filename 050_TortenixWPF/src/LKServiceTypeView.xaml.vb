Partial Public Class LKServiceTypeView
    Inherits Core.WPF.LKBaseView
End Class
