Partial Public Class ucReportDisciplineComment
    Inherits UserControlBaseView
End Class
