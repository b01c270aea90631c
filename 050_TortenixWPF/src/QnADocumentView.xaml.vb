' Code-behind for a UserControlBaseView control; construction only loads its XAML-defined layout.
Imports Tortenix.Core.WPF
Public Class QnADocumentView
	Inherits UserControlBaseView

	Public Sub New()
		InitializeComponent()
	End Sub
End Class
