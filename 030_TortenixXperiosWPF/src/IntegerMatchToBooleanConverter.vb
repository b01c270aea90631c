Imports System.Globalization
Imports System.Windows.Data

''' <summary>
''' Class IntegerMatchToBooleanConverter.
''' Implements IValueConverter
''' </summary>
Public Class IntegerMatchToBooleanConverter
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
        ' A null value or parameter gives False.
        If value Is Nothing OrElse parameter Is Nothing Then Return False
        Dim intParam As Integer
        ' The parameter usually arrives from XAML as text, so it is parsed. A parameter that does
        ' not parse gives False.
        If Not Integer.TryParse(parameter.ToString(), intParam) Then Return False
        ' The value goes through CType, so enums and other numeric types compare by number. For
        ' example, a value of 2 with parameter "2" gives True.
        Return CType(value, Integer) = intParam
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
        ' Binding.DoNothing leaves the source property untouched.
        If value Is Nothing OrElse parameter Is Nothing Then Return Binding.DoNothing
        Dim intParam As Integer
        ' Only True writes the parameter back, so an unchecked option never overwrites the value
        ' set by the checked one.
        If CBool(value) = True AndAlso Integer.TryParse(parameter.ToString(), intParam) Then
            Return intParam
        Else
            Return Binding.DoNothing
        End If
    End Function
End Class
