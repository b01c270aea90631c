Namespace TortenixDrawing
''' <summary>
''' Carries the colour that ColorPicker.Value was set to.
''' </summary>
Public Class ColorPickerChangedEventArgs
    Inherits EventArgs

    Public Sub New(value As Color)
        Me.Value = value
    End Sub

    Public ReadOnly Property Value As Color
End Class
End Namespace
