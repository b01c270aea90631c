''' <summary>
''' Declares a view with no members of its own, inheriting everything from UserControlBaseView.
''' </summary>
Public Class ucTeachingContractYear
    Inherits UserControlBaseView
End Class
