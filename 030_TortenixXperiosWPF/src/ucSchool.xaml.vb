''' <summary>
''' Declares a view class with no members, so everything it does comes from UserControlBaseView.
''' </summary>
Public Class ucSchool
    Inherits UserControlBaseView

End Class
