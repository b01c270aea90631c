' Declares nothing of its own and relies entirely on LKBaseView for its code behaviour.
Imports Tortenix.Core.WPF


Public Class LKAuditionView
    Inherits LKBaseView
End Class
