' Loads a BitmapImage from a bound URL string. A non-string, or a string that fails to parse or
' load, gives Nothing, and converting back is unsupported.
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media.Imaging


Public Class BitmapImageFromURLConverter
    Implements IValueConverter

    Private Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert

        If value IsNot Nothing And TypeOf value Is String Then
            Dim img As New BitmapImage
            Try

                img.BeginInit()
                ' UriKind.Absolute makes a relative path or bare file name throw, and the catch
                ' turns that into Nothing.
                img.UriSource = New Uri(CStr(value), UriKind.Absolute)
                img.EndInit()
            Catch ex As Exception
                Return Nothing
            End Try

            Return img
        Else
            Return Nothing
        End If
    End Function

    Private Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class
