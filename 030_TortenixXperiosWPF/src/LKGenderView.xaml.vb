#Region " Imports "


#End Region

Partial Public Class LKGenderView
	Inherits LKBaseView


End Class
