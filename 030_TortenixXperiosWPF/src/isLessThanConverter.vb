Imports System.Globalization
Imports System.Windows.Data

''' <summary>
''' Class isLessThanConverter.
''' Implements the <see cref="IValueConverter" />
''' </summary>
Public Class isLessThanConverter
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
        ' A null value gives False.
        If value Is Nothing Then Return False
        ' The comparison is strictly less-than, so 5 against "5" is False. A string parameter is
        ' parsed with the current culture, and a null parameter compares as 0.
        Return If(CDbl(value) < CDbl(parameter), True, False)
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
