Partial Public Class ucReportComment
    Inherits UserControlBaseView
End Class
