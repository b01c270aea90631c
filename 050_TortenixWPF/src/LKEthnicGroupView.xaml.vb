' Declares the ethnic group view's code-behind, adding no members beyond those inherited from
' LKBaseView.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.WPF
Imports Tortenix.ViewModels

Public Class LKEthnicGroupView
    Inherits LKBaseView

End Class
