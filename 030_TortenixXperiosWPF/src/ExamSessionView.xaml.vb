Partial Public Class ExamSessionView
    Inherits UserControlBaseView

End Class
