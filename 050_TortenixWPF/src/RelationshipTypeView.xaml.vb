Imports Tortenix.Core.WPF

''' <summary>
''' Renaming Tab0_Col0 in the XAML renames its field and breaks code that uses it.
''' </summary>
Public Class  RelationshipTypeView
	Inherits UserControlBaseView

Public Sub New()
	
	MyBase.New()

	' This call is required by the designer.
	InitializeComponent()

End Sub

End Class
