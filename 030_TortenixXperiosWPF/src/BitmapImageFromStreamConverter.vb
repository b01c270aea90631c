' Turns a bound Stream into a BitmapImage. Any other value, or a failed decode, gives Nothing, and
' converting back is unsupported.
Imports System.IO
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media.Imaging
Public Class BitmapImageFromStreamConverter
    Implements IValueConverter

    Private Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert

        If value IsNot Nothing And TypeOf value Is Stream Then
            Dim img As New BitmapImage
            Try
                ' Rewinding first means a stream already read elsewhere is decoded from its start.
                ' A stream that cannot seek throws here and falls to the catch.
                DirectCast(value, Stream).Position = 0
                img.BeginInit()
                img.StreamSource = DirectCast(value, Stream)
                img.EndInit()
            Catch ex As Exception
                ' Bad image data or a closed stream yields no image instead of an exception inside
                ' the binding.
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
