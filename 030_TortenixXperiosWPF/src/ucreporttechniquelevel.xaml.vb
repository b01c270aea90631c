Partial Public Class ucReportTechniqueLevel
    Inherits UserControlBaseView
End Class
