''' <summary>
''' No code-behind logic; content comes through the CentrePanel in the XAML.
''' </summary>
Public Class ucDatabaseManager
    Inherits UserControlBaseView

End Class
