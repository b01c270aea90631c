' Declares the discount code view's code-behind, adding no members beyond those inherited from
' LKBaseView.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.WPF
Imports Tortenix.ViewModels

Public Class LKDiscountCodeView
    Inherits LKBaseView

End Class
