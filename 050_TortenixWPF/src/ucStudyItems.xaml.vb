Imports Tortenix.Core.WPF

Partial Public Class ucStudyItems
    Inherits UserControlBaseView
End Class
