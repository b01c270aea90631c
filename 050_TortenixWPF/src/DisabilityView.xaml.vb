''' <summary>
''' WPF view code-behind with no members beyond those UserControlBaseView provides.
''' </summary>
Public Class DisabilityView : Inherits Tortenix.Core.WPF.UserControlBaseView

End Class
