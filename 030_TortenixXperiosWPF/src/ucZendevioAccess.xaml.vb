Public Class ucZendevioAccess
    Inherits UserControlBaseView
    ''' <summary>
    ''' Code that reads elements named in the layout belongs after InitializeComponent.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

End Class
