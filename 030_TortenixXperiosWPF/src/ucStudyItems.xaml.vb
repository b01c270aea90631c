Partial Public Class ucStudyItems
    Inherits UserControlBaseView
    ''' <summary>
    ''' Named elements from the layout are assigned only by InitializeComponent here.
    ''' </summary>
    Public Sub New()

        ' Der Aufruf ist f+ör den Designer erforderlich.
        InitializeComponent()

        ' F+ügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
End Class
