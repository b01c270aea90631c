' Code-behind for a WPF user control; the constructor only builds the XAML-defined content.
Imports System.Windows.Controls

Partial Public Class ucReSchedulePayments
    Inherits UserControl


	Public Sub New()
		InitializeComponent()


	End Sub
End Class
