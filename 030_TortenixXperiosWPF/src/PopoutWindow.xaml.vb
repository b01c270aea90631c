''' <summary>
''' A window holding a display container popped out of the console: ViewLoader sets its size,
''' position and DataContext (the container view model) and closes it through the child view
''' model's CloseAction.
''' </summary>
Public Class PopoutWindow
    Inherits WindowBase

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
