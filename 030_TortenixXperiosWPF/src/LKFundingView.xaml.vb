#Region " Imports "


#End Region
Partial Public Class LKFundingView
Inherits LKBaseView


End Class
