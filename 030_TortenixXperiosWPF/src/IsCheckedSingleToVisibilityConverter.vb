Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows

''' <summary>
''' Class IsCheckedSingleToVisibilityConverter
''' </summary>
Public Class IsCheckedSingleToVisibilityConverter
    Implements IValueConverter
    ''' <summary>
    ''' Converts the specified values.
    ''' </summary>
    ''' <param name="value">The values.</param>
    ''' <param name="targetType">Type of the target.</param>
    ''' <param name="parameter">The parameter.</param>
    ''' <param name="culture">The culture.</param>
    ''' <returns>System.Object.</returns>
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' A null value collapses the element.
        If value Is Nothing Then Return Visibility.Collapsed
        ' Any value that CBool reads as True shows the element. False collapses it and frees its
        ' layout space.
        Return If(Not CBool(value), Visibility.Collapsed, Visibility.Visible)
    End Function

    ''' <summary>
    ''' Converts back.
    ''' </summary>
    ''' <param name="value">The value.</param>
    ''' <param name="targetType">Type of the target.</param>
    ''' <param name="parameter">The parameter.</param>
    ''' <param name="culture">The culture.</param>
    ''' <returns>System.Object[].</returns>
    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' Bindings using this converter must be one-way, because writing back throws.
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class
