Partial Public Class ucSchoolEdit
    Inherits UserControlBaseView
    ''' <summary>
    ''' Elements declared in the layout exist only once InitializeComponent has returned.
    ''' </summary>
    Public Sub New()

        ' Der Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
End Class
