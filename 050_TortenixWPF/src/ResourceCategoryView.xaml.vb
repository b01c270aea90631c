Imports Tortenix.Core.WPF

Public Class  ResourceCategoryView
	Inherits UserControlBaseView

''' <summary>
''' Named panels are Nothing until InitializeComponent has loaded the XAML.
''' </summary>
Public Sub New()
	
	MyBase.New()

	' This call is required by the designer.
	InitializeComponent()

End Sub
End Class
