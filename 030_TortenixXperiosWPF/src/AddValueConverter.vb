' Adds a numeric binding parameter to the bound value and clamps the sum at zero. Non-numeric
' input gives Nothing, and converting back is unsupported.
Imports System.Windows
Imports System.Windows.Data
Public Class AddValueConverter
    Implements IValueConverter

    Private Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        If IsNumeric(value) AndAlso IsNumeric(parameter) Then
            ' Both values are rounded to Integer first, so value 3 with parameter "-5" sums to -2
            ' and returns 0.
            If CInt(value) + CInt(parameter) < 0 Then
                Return 0
            Else
                Return CInt(value) + CInt(parameter)
            End If
        Else
            Return Nothing
        End If
    End Function

    Private Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class
