' Declares no members, so all code behaviour is inherited unchanged from LKBaseView.
Imports Tortenix.Core.WPF


Public Class LKBursaryView
    Inherits LKBaseView
End Class
