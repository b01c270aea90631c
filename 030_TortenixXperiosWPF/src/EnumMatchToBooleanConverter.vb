Imports System.Globalization
Imports System.Windows.Data

''' <summary>
''' Class EnumMatchToBooleanConverter.
''' Implements IValueConverter
''' </summary>
Public Class EnumMatchToBooleanConverter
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
        ' A null value or parameter gives False, so an unset binding shows as unmatched.
        If value Is Nothing OrElse parameter Is Nothing Then Return False
        Dim val As String = value.ToString()
        Dim param As String = parameter.ToString()
        ' The match ignores case and culture, so "Active" and "ACTIVE" are equal here.
        Return val.Equals(param, StringComparison.InvariantCultureIgnoreCase)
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
        If value Is Nothing OrElse parameter Is Nothing Then Return Nothing
        Dim boolval As Boolean = CType(value, Boolean)
        Dim param As String = parameter.ToString()
        ' Only True maps back to an enum member. False returns Nothing rather than a member.
        If boolval = True Then
            ' Enum.Parse here is case-sensitive, unlike Convert. The parameter must be a member
            ' name or number of targetType, or Parse throws.
            Return [Enum].Parse(targetType, param)
        Else
            Return Nothing
        End If
    End Function
End Class
