''' <summary>
''' No code-behind logic; the checkbox is declared in the XAML.
''' </summary>
Public Class ucEventDelegateSummary
    Inherits UserControlBaseView

End Class
