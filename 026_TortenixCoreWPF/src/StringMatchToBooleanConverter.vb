' Compares a bound value's text with the converter parameter, ignoring case, and maps True back to
' the parameter text.
Imports System.Globalization
Imports System.Windows.Data

Public Class StringMatchToBooleanConverter
    Implements IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As Type,
                            ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' //  Equality
        If value Is Nothing OrElse parameter Is Nothing Then
            Return False
        End If

        Dim sv As String = value.ToString()
        Dim param As String = parameter.ToString()

        ' For example "Active" and "ACTIVE" match, while "Active" and "Active " do not, since the
        ' trailing space is kept.
        Return sv.Equals(param, StringComparison.InvariantCultureIgnoreCase)
    End Function
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type,
                                ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        If value Is Nothing OrElse parameter Is Nothing Then
            Return Nothing
        End If

        Dim bv As Boolean = value
        Dim param As String = parameter.ToString()

        ' True yields the parameter string; False yields 0 for a Byte target and Nothing for any
        ' other target.
        If bv = True Then
            Return param
        ElseIf targetType Is GetType(Byte) Then
            Return 0
        Else
            Return Nothing
        End If
    End Function
End Class
