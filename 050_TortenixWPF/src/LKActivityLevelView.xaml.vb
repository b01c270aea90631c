Partial Public Class LKActivityLevelView
    Inherits Tortenix.Core.WPF.LKBaseView
End Class
