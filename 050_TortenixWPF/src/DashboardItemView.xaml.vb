''' <summary>
''' Empty code-behind whose behaviour comes entirely from its XAML and UserControlBaseView.
''' </summary>
Public Class DashboardItemView : Inherits Tortenix.Core.WPF.UserControlBaseView

End Class
