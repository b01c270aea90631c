' Builds a brush that paints the bound text as a faint, light grey label, aligned left and centred
' vertically.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media

Public Class TextAsWatermarkVisualBrushConverter
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As Type,
                            ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim dr As New VisualBrush
        dr.AlignmentX = AlignmentX.Left
        dr.AlignmentY = AlignmentY.Center
        ' Stretch.None keeps the label at its natural size instead of scaling it to fill the
        ' painted area.
        dr.Stretch = Stretch.None

        ' A new label and brush are built on each call, so every converted value gets its own
        ' visual.
        Dim r As New Controls.Label() With {
            .Content = CStr(value),
            .Foreground = Brushes.LightGray,
            .Opacity = 0.5
        }
        dr.Visual = r

        Return dr
    End Function
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type,
                                ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
