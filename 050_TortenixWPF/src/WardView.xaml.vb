Partial Public Class WardView
    Inherits Tortenix.Core.WPF.UserControlBaseView
End Class
