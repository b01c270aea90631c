' Maps one flag of an integer bit mask to a Boolean and back. It remembers the last converted mask
' so ConvertBack can rebuild it.
Imports System.Globalization
Imports System.Windows.Data

Public Class BitwiseConverter
    Implements IValueConverter
    Private ObjectValue As Integer = 0
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ObjectValue = CInt(value)
        ' This is True only when every bit in the parameter is set: value 5 with parameter 4 is
        ' True, and with parameter 2 it is False.
        If (CInt(value) And CInt(parameter)) = CInt(parameter) Then Return True
        Return False
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        If CBool(value) Then
            ObjectValue = ObjectValue Or CInt(parameter)
        Else
            ' Xor flips the parameter's bits in the remembered mask.
            ObjectValue = ObjectValue Xor CInt(parameter)
        End If
        Return ObjectValue
    End Function
End Class
