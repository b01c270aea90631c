Partial Public Class LKActivitySectionView
    Inherits Tortenix.Core.WPF.LKBaseView
End Class
