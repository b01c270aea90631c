''' <summary>
''' No code-behind logic; the PivotPanel is declared in the XAML.
''' </summary>
Public Class ucEventActivity
    Inherits UserControlBaseView

End Class
