''' <summary>
''' Declares no members, relying entirely on what UserControlBaseView provides.
''' </summary>
Public Class ucAuditionOptions
    Inherits UserControlBaseView

End Class
