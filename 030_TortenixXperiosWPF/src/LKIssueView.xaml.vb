''' <summary>
''' Adds nothing to LKBaseView; every member and behavior comes from that base class.
''' </summary>
Public Class LKIssueView
    Inherits LKBaseView

End Class
