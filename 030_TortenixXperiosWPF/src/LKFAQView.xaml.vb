#Region " Imports "


#End Region

Partial Public Class LKFAQView
	Inherits LKBaseView


End Class
