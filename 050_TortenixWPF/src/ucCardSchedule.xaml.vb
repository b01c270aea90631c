' Code-behind for a plain WPF user control; construction only builds its XAML-declared content.
Imports System.Windows.Controls

Partial Public Class ucCardSchedule
	Inherits UserControl

	Public Sub New()
		InitializeComponent()
	End Sub
End Class
