''' <summary>
''' Empty code-behind, so the XAML markup and base view define everything.
''' </summary>
Public Class DiscountCodeView : Inherits Tortenix.Core.WPF.UserControlBaseView

End Class
