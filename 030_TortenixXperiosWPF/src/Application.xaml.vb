''' <summary>
''' Application object whose constructor loads the class's markup half through InitializeComponent.
''' </summary>
Class Application

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
