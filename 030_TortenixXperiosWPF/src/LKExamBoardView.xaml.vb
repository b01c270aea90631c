#Region " Imports "


#End Region

Partial Public Class LKExamBoardView
	Inherits LKBaseView


End Class
