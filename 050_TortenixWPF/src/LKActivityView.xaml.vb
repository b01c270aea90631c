' Declares no members of its own, so its code behaviour is inherited from LKBaseView.
Imports Tortenix.Core.WPF


Public Class LKActivityView
    Inherits LKBaseView
End Class
