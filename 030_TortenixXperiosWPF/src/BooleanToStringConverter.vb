' Picks one of two texts held in the parameter as "true text|false text", and maps that text back
' to a Boolean.
Imports System.Globalization
Imports System.Windows.Data

Public Class BooleanToStringConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' Nothing for either argument gives an empty string. Otherwise the parameter must contain
        ' a "|", or values(1) throws.
        If value Is Nothing OrElse parameter Is Nothing Then
            Return ""
        Else
            Dim values() = CStr(parameter).Split("|")
            Dim TrueValue = values(0)
            Dim FalseValue = values(1)
            If CBool(value) Then
                Return TrueValue
            Else
                Return FalseValue
            End If
        End If
    End Function


    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Dim values() = CStr(parameter).Split("|")
        Dim TrueValue = values(0)
        Dim FalseValue = values(1)
        ' The comparison is exact and case-sensitive: with "Yes|No", "Yes" gives True, and any
        ' other text, including "yes", gives False.
        If CStr(value) = TrueValue Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
