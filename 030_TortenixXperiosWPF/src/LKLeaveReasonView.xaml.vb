''' <summary>
''' Inherits LKBaseView without overriding or adding anything, so the base class defines its
''' behavior.
''' </summary>
Public Class LKLeaveReasonView
    Inherits LKBaseView

End Class
