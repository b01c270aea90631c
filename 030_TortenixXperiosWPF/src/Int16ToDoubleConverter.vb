Imports System.Globalization
Imports System.Windows.Data

''' <summary>
''' Class Int16ToDoubleConverter.
''' Implements IValueConverter
''' </summary>
Public Class Int16ToDoubleConverter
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
        ' A null value shows as 0.0.
        If value Is Nothing Then Return 0.0
        Dim answer As Double = 0.0
        ' The value is parsed from its text form with the current culture. Text that does not
        ' parse shows as 0.0 instead of raising a binding error.
        If Double.TryParse(CStr(value), answer) = True Then
            Return answer
        Else
            Return 0.0
        End If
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
        ' CType to Int16 rounds halves to even, so 2.5 becomes 2 and 3.5 becomes 4. It throws
        ' outside -32768 to 32767.
        Return CType(value, Int16)
    End Function
End Class
