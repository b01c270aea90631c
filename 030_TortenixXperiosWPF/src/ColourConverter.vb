' Wraps a bound Color in a new SolidColorBrush on every call. Any other value, including Nothing,
' gives Nothing, and converting back is unsupported.
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media

Public Class ColourConverter
    Implements IValueConverter

    Private Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        ' A boxed Color struct passes this check, but a brush or a colour string does not.
        If TypeOf (value) Is Color Then
            Dim ColourValue As Color = value
            Return New SolidColorBrush(ColourValue)
        Else
            Return Nothing
        End If
    End Function

    Private Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class
