Partial Public Class FacultyView
    Inherits UserControlBaseView

End Class
