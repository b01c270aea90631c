' Code-behind whose constructor loads the control's XAML-declared content through
' InitializeComponent.
Imports Tortenix.Core.WPF

Public Class  PupilView
	Inherits UserControlBaseView

Public Sub New()
	InitializeComponent()
End Sub

End Class
