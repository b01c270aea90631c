' Shows a hand cursor where the bound Boolean allows clicking and the arrow otherwise. Converting
' back is unsupported.
Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows.Input


Public Class CursorConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' Nothing converts to False and so gives the arrow. A value that cannot convert to Boolean
        ' throws.
        Dim AllowClick As Boolean = CType(value, Boolean)
        If Not AllowClick Then Return Cursors.Arrow
        Return Cursors.Hand
    End Function
    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function

End Class
