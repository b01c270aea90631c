''' <summary>
''' Code-behind for a WPF view that adds nothing to UserControlBaseView.
''' </summary>
Public Class ConfigurationView : Inherits Tortenix.Core.WPF.UserControlBaseView
End Class
