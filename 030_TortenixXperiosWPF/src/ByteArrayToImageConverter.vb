' Decodes a bound byte array into a frozen BitmapImage. Nothing, a non-array value or an empty
' array gives Nothing.
Imports System.Globalization
Imports System.IO
Imports System.Windows.Data
Imports System.Windows.Media.Imaging
Public Class ByteArrayToImageConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim imageData = TryCast(value, Byte())

        If imageData Is Nothing OrElse imageData.Length = 0 Then

            Return Nothing

        End If

        Dim img As New BitmapImage

        Using ms = New MemoryStream(imageData)

            img.BeginInit()
            ' OnLoad decodes all pixels during EndInit, which lets the Using block dispose the
            ' stream once the image is returned.
            img.CacheOption = BitmapCacheOption.OnLoad
            img.StreamSource = ms
            img.EndInit()
            ' Freezing makes the image read-only, so it can be shared across threads.
            img.Freeze()

            Return img

        End Using
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
