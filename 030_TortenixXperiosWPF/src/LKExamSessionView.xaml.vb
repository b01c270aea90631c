#Region " Imports "


#End Region

Partial Public Class LKExamSessionView
	Inherits LKBaseView


End Class
