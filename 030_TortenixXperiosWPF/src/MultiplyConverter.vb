Imports System.Globalization
Imports System.Windows.Data

''' <summary>
''' Class MultiplyConverter.
''' Implements IMultiValueConverter
''' </summary>
Public Class MultiplyConverter
    Implements IMultiValueConverter
    ''' <summary>
    ''' Converts the specified values.
    ''' </summary>
    ''' <param name="values">The values.</param>
    ''' <param name="targetType">Type of the target.</param>
    ''' <param name="parameter">The parameter.</param>
    ''' <param name="culture">The culture.</param>
    ''' <returns>System.Object.</returns>
    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' The product starts at 1.0, so an empty values array returns 1.0.
        Dim multiplier As Double = 1.0
        For i As Integer = 0 To values.Count - 1
            ' Each value is multiplied late-bound as a Double. For example, 200 and 0.5 give
            ' 100.0.
            multiplier *= values(i)
        Next
        ' A Double is always returned, whatever targetType asks for.
        Return multiplier
    End Function

    ''' <summary>
    ''' Converts back.
    ''' </summary>
    ''' <param name="value">The values.</param>
    ''' <param name="targetTypes">The target types.</param>
    ''' <param name="parameter">The parameter.</param>
    ''' <param name="culture">The culture.</param>
    ''' <returns>System.Object[].</returns>
    ''' <exception cref="NotImplementedException"></exception>
    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
