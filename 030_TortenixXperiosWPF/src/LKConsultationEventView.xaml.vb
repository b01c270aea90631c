Partial Public Class LKConsultationEventView
    Inherits LKBaseView

End Class
