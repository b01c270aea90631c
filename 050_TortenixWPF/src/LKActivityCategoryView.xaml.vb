Partial Public Class LKActivityCategoryView
    Inherits Tortenix.Core.WPF.LKBaseView
End Class
