' Maps an Infragistics rich-text HighlightColor value to a WPF SolidColorBrush for one-way
' binding. Convert first checks that the value really is a HighlightColor, then switches on its
' number and builds a new brush on each call. Any other input gives Nothing, and ConvertBack
' throws, so bindings using this converter must be one-way.
Imports System.Windows.Media.Animation
Imports System.Windows.Media
Imports Infragistics.Documents.RichText

''' <summary>
''' Used for highlighting a section of a rich text editor
''' </summary>
Public Class HighlightConverter
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' Take a value and return a converted result primarily to use as a highlight
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="targetType"></param>
    ''' <param name="parameter"></param>
    ''' <param name="culture"></param>
    ''' <returns></returns>
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' The type test guards the CInt below: a plain Integer with the same number is not a
        ' HighlightColor, so it falls through to Nothing instead of being mapped.
        If TypeOf value Is HighlightColor Then
            ' CInt of the boxed enum gives its underlying number, which is compared against each
            ' member in turn; the first matching case returns.
            Select Case CInt(value)
                Case HighlightColor.None
                    ' None gives a transparent brush rather than Nothing, so the target still
                    ' receives a brush and the content beneath shows through.
                    Return New SolidColorBrush(Colors.Transparent)
                Case HighlightColor.Black
                    Return New SolidColorBrush(Colors.Black)
                Case HighlightColor.Blue
                    Return New SolidColorBrush(Colors.Blue)
                Case HighlightColor.Cyan
                    Return New SolidColorBrush(Colors.Cyan)
                Case HighlightColor.Green
                    Return New SolidColorBrush(Colors.Green)
                Case HighlightColor.Magenta
                    Return New SolidColorBrush(Colors.Magenta)
                Case HighlightColor.Red
                    Return New SolidColorBrush(Colors.Red)
                Case HighlightColor.Yellow
                    Return New SolidColorBrush(Colors.Yellow)
                Case HighlightColor.White
                    Return New SolidColorBrush(Colors.White)
                Case HighlightColor.DarkBlue
                    ' Dark shades that are not taken from Colors are built from explicit channels
                    ' with full alpha 255; for example, DarkBlue is red 0, green 0, blue 139.
                    Return New SolidColorBrush(Color.FromArgb(255, 0, 0, 139))
                Case HighlightColor.DarkCyan
                    Return New SolidColorBrush(Color.FromArgb(255, 0, 139, 139))
                Case HighlightColor.DarkGreen
                    Return New SolidColorBrush(Color.FromArgb(255, 0, 100, 0))
                Case HighlightColor.DarkMagenta
                    ' DarkMagenta and DarkYellow use channels of 128 rather than the 139 used for
                    ' DarkBlue, DarkCyan and DarkRed.
                    Return New SolidColorBrush(Color.FromArgb(255, 128, 0, 128))
                Case HighlightColor.DarkRed
                    Return New SolidColorBrush(Color.FromArgb(255, 139, 0, 0))
                Case HighlightColor.DarkYellow
                    Return New SolidColorBrush(Color.FromArgb(255, 128, 128, 0))
                Case HighlightColor.DarkGray
                    ' The two grays come back to the named Colors values instead of explicit
                    ' channels.
                    Return New SolidColorBrush(Colors.DarkGray)
                Case HighlightColor.LightGray
                    Return New SolidColorBrush(Colors.LightGray)
            End Select
        End If
        ' Reached for a value that is not a HighlightColor, or for a member not listed above; the
        ' binding then receives a null brush.
        Return Nothing
    End Function

    ''' <summary>
    ''' Not supported.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="targetType"></param>
    ''' <param name="parameter"></param>
    ''' <param name="culture"></param>
    ''' <returns></returns>
    Private Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class
