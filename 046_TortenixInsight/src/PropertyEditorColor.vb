' Edits SolidColorBrush properties with a ColorPicker in a drop-down. GetEditControl loads the
' current brush's A, R, G and B channels into the picker. A click on the picker closes the
' drop-down, and GetEditedValue builds a brush from the picker's value. PaintValue fills the
' grid's swatch area with the brush color.
Imports Tortenix.CoreV4.TortenixDrawing

Public Class PropertyEditorColor
    Inherits PropertyEditorBase

    WithEvents ColorPicker As New ColorPicker
    ''' <summary>
    ''' Holds the incoming brush, which is read only while loading the picker.
    ''' </summary>
    Dim OrgColorBrush As System.Windows.Media.SolidColorBrush

    Protected Overrides Function GetEditControl(ByVal PropertyName As String, ByVal CurrentValue As Object) As System.Windows.Forms.Control
        ' CurrentValue must be a SolidColorBrush, since its Color channels are read directly.
        OrgColorBrush = CurrentValue
        ColorPicker.Value = System.Drawing.Color.FromArgb(OrgColorBrush.Color.A, OrgColorBrush.Color.R, OrgColorBrush.Color.G, OrgColorBrush.Color.B)
        Return ColorPicker
    End Function

    Protected Overrides Function GetEditedValue(ByVal EditControl As System.Windows.Forms.Control, ByVal PropertyName As String, ByVal OldValue As Object) As Object
        Dim pickerColor As System.Drawing.Color = ColorPicker.Value
        ' FromArgb keeps alpha, so a half-transparent red comes
        ' back as half-transparent red.
        Dim NewColorbrush As New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromArgb(pickerColor.A, pickerColor.R, pickerColor.G, pickerColor.B))
        ' A new brush is returned even when the color is unchanged.
        Return NewColorbrush
    End Function

    ''' <summary>
    ''' Despite its name, this handles the ColorPicker's Click.
    ''' </summary>
    Private Sub ListBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPicker.Click
        CloseDropDownWindow()
    End Sub

    Public Overrides Sub PaintValue(ByVal e As System.Drawing.Design.PaintValueEventArgs)
        If e.Value IsNot Nothing AndAlso e.Value.[GetType]() Is GetType(System.Windows.Media.SolidColorBrush) Then
            Dim brush As System.Windows.Media.SolidColorBrush = CType(e.Value, System.Windows.Media.SolidColorBrush)
            Dim c As System.Drawing.Color = System.Drawing.Color.FromArgb(brush.Color.A, brush.Color.R, brush.Color.G, brush.Color.B)
            Using fillBrush As New System.Drawing.SolidBrush(c)
                e.Graphics.FillRectangle(fillBrush, e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' True tells the grid to call PaintValue for each value it shows.
    ''' </summary>
    Public Overrides Function GetPaintValueSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

End Class
