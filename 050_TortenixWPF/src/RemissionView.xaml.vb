Imports Tortenix.Core.WPF

Public Class  RemissionView
	Inherits UserControlBaseView
	
''' <summary>
''' With no explicit MyBase.New, the base constructor still runs before InitializeComponent.
''' </summary>
Public Sub New()

	' This call is required by the designer.
	InitializeComponent()

End Sub
End Class
