''' <summary>
''' Concrete image display object with no settings beyond BaseImage; its clone method simply
''' forwards to CloneBaseImage.
''' </summary>
Public Class ImageDisplay
    Inherits BaseImage

    Public Sub New(ByVal Parent As ReportElement,
                   ByVal Name As String)
        MyBase.New(Parent, Name)
    End Sub

    Public Overridable Sub CloneImageDisplay(ByVal ClonedImageDisplay As ImageDisplay)
        MyBase.CloneBaseImage(ClonedImageDisplay)
    End Sub

End Class
