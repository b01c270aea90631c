Public Class ucStudyMemberEdit
    Inherits UserControlBaseView

    ''' <summary>
    ''' InitializeComponent builds the layout and wires its declared event handlers.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist f+ör den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    Private Sub UserControl_Drop(sender As Object, e As DragEventArgs)

    End Sub
End Class
