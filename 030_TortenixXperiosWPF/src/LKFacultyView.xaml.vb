#Region " Imports "


#End Region

Partial Public Class LKFacultyView
	Inherits LKBaseView


End Class
