Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows

''' <summary>
''' Class InvertedBooleanToVisibilityConverter.
''' Implements IValueConverter
''' </summary>
Public Class InvertedBooleanToVisibilityConverter
    Implements IValueConverter
    ''' <summary>
    ''' Converts the specified value.
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <param name="targetType">Type of the target.</param>
    ''' <param name="parameter">The parameter.</param>
    ''' <param name="culture">The culture.</param>
    ''' <returns>System.Object.</returns>
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' A null value collapses the element, the same as True.
        If value Is Nothing Then Return Visibility.Collapsed
        ' Collapsed is used rather than Hidden, so the element gives up its layout space.
        Return If(Not CBool(value), Visibility.Visible, Visibility.Collapsed)
    End Function

    ''' <summary>
    ''' Converts the back.
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <param name="targetType">Type of the target.</param>
    ''' <param name="parameter">The parameter.</param>
    ''' <param name="culture">The culture.</param>
    ''' <returns>System.Object.</returns>
    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' Bindings using this converter must be one-way, because writing back throws.
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class
