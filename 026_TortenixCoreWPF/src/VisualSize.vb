''' <summary>
''' A width and height remembered apart from the element they were read from, such as the crop
''' rectangle's size when a resize drag starts.
''' </summary>
Public Structure VisualSize
    Public Sub New(ByVal width As Double, ByVal height As Double)
        Me.Width = width
        Me.Height = height
    End Sub

    Public Property Width As Double
    Public Property Height As Double
End Structure
