''' <summary>
''' Holds no code of its own, so all its behavior is inherited from LKBaseView.
''' </summary>
Public Class LKLeaveRequestInfoView
    Inherits LKBaseView

End Class
