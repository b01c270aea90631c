Public Class ucSchoolYearRange
    Inherits UserControlBaseView
    ''' <summary>
    ''' Any setup of named layout elements must follow InitializeComponent in this constructor.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

End Class
