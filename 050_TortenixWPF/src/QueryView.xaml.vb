' Code-behind whose constructor runs the base constructor first, then loads the XAML content.
Imports Tortenix.Core.WPF

Public Class  QueryView
	Inherits UserControlBaseView

Public Sub New()	
	MyBase.New()
	InitializeComponent()

End Sub

End Class
