Public Class ucStudyMemberSummary
    Inherits UserControlBaseView
    ''' <summary>
    ''' Setup touching named layout elements must wait until InitializeComponent has run.
    ''' </summary>
    Public Sub New()

        ' Der Aufruf ist f+ör den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
End Class
