Imports System.Globalization
Imports System.Windows.Data

''' <summary>
''' Class InvertedBooleanIsCheckedConverter.
''' Implements IValueConverter
''' </summary>
Public Class InvertedBooleanIsCheckedConverter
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
        ' A null value gives False, the same result as True.
        If value Is Nothing Then Return False
        ' CBool also accepts "True"/"False" strings and numbers, where any non-zero number counts
        ' as True.
        Return If(Not CBool(value), True, False)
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
        ' There is no null guard here. CBool(Nothing) is False, so a null writes True back to the
        ' source.
        Return If(Not CBool(value), True, False)
    End Function
End Class
