''' <summary>
''' Code-behind with no members, so all behaviour comes from UserControlBaseView.
''' </summary>
Public Class ErrorLogView : Inherits Tortenix.Core.WPF.UserControlBaseView

End Class
