''' <summary>
''' Carries the text describing what the mouse is currently over.
''' </summary>
Public Class DesignUICanvas_UIElementMouseOver_EventArgs
    Inherits EventArgs
    Public MouseOverDescription As String
    Public Sub New(MouseOverDescription As String)
        Me.MouseOverDescription = MouseOverDescription
    End Sub
End Class
