' Adds no members, so every code-side behaviour is whatever LKBaseView provides.
Imports Tortenix.Core.WPF

Public Class LKAssessmentView
    Inherits LKBaseView
End Class
