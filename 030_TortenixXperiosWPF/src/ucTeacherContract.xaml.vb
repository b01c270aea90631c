''' <summary>
''' Declares a view with no members; its behaviour comes from UserControlBaseView.
''' </summary>
Public Class ucTeacherContract
    Inherits UserControlBaseView
End Class
