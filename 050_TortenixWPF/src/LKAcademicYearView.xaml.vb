Partial Public Class LKAcademicYearView
    Inherits Tortenix.Core.WPF.LKBaseView
End Class
