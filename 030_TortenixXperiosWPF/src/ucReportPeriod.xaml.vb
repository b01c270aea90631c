Partial Public Class ucReportPeriod
    Inherits UserControlBaseView
    ''' <summary>
    ''' InitializeComponent builds the declared layout; earlier access to its elements fails.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.


    End Sub


End Class
