''' <summary>
''' Adds no fields or methods; behaviour rests wholly on UserControlBaseView.
''' </summary>
Public Class ucAuditionItem
    Inherits UserControlBaseView

End Class
