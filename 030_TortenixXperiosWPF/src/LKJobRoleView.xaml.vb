''' <summary>
''' An empty subclass of LKBaseView, so it behaves exactly like its base class.
''' </summary>
Public Class LKJobRoleView
    Inherits LKBaseView

End Class
