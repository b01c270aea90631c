' Adds no members; its code-side behaviour is exactly what it inherits from LKBaseView.
Imports Tortenix.Core.WPF


Public Class LKBookerView
    Inherits LKBaseView
End Class
