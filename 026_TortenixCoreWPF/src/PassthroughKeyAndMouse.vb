Public Class PassthroughKeyAndMouse

    Public Property DataContext As Object
    Public Property Gesture As String
    Public Property X As Double
    Public Property Y As Double
    Public Property LeftButtonPressed As Boolean = False
    Public Property RightButtonPressed As Boolean = False
End Class
