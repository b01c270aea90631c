Partial Public Class LKActivityGroupView
    Inherits Tortenix.Core.WPF.LKBaseView
End Class
