''' <summary>
''' Plain data holder that groups a data context, a gesture name, pointer X and Y coordinates, and
''' left and right button states.
''' </summary>
Public Class PassthroughKeyAndMouse
    Public Sub New()
    End Sub

    Public Property DataContext As Object
    Public Property Gesture As String
    Public Property X As Double
    Public Property Y As Double
    Public Property LeftButtonPressed As Boolean = False
    Public Property RightButtonPressed As Boolean = False
End Class
