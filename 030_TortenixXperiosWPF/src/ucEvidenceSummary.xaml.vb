''' <summary>
''' No code-behind logic; the evidence list is declared in the XAML.
''' </summary>
Public Class ucEvidenceSummary
    Inherits UserControlBaseView

End Class
