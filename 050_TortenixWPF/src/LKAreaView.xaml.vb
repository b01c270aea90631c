' Declares no members of its own; all code-side behaviour is inherited from LKBaseView.
Imports Tortenix.Core.WPF


Public Class LKAreaView
    Inherits LKBaseView
End Class
