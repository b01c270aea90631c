Partial Public Class ucSchedule
    Inherits UserControlBaseView
End Class
