''' <summary>
''' Declares no members and relies on UserControlBaseView and its XAML markup.
''' </summary>
Public Class EmailTemplateView : Inherits Tortenix.Core.WPF.UserControlBaseView

End Class
