' Adds nothing beyond LKBaseView, whose inherited members supply all its code-side behaviour.
Imports Tortenix.Core.WPF


Public Class LKBusinessTypeView
    Inherits LKBaseView
End Class
