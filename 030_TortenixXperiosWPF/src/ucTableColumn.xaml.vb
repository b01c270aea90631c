Imports System.Windows.Controls
Imports Infragistics.Windows.DataPresenter

Partial Public Class ucTableColumn
	Inherits UserControlBaseView

	''' <summary>
	''' Loads the XAML markup; this view declares no child elements.
	''' </summary>
	Public Sub New()
		' This call is required by the designer.
		InitializeComponent()
	End Sub

End Class
