Imports System.Windows
Imports System.Windows.Controls
Imports Infragistics.Documents.ExcelDataPresenter
Imports Infragistics.Windows.DataPresenter

Partial Public Class ucUserRightsView
	Inherits UserControlBaseView

	''' <summary>
	''' Loads the XAML that lays out the Allocate and De-Allocate buttons.
	''' </summary>
	Public Sub New()
		' This call is required by the designer.
		InitializeComponent()
	End Sub

End Class
