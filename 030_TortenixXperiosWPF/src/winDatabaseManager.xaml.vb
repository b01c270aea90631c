''' <summary>
''' Base type must match the XAML root element, WindowBase, or the build fails.
''' </summary>
Public Class winDatabaseManager
    Inherits WindowBase

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
