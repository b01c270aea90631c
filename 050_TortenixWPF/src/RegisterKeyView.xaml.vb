Imports Tortenix.Core.WPF

Public Class  RegisterKeyView
	Inherits UserControlBaseView

''' <summary>
''' Tab0_Col0 starts empty; shared view code fills it after construction.
''' </summary>
Public Sub New()
	
	MyBase.New()

	' This call is required by the designer.
	InitializeComponent()

End Sub

End Class
