''' <summary>
''' Declares no members of its own, so all behaviour comes from UserControlBaseView.
''' </summary>
Public Class TableView
    Inherits Tortenix.Core.WPF.UserControlBaseView

End Class
