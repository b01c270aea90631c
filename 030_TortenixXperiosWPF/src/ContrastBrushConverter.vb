' Chooses black or white foreground for a background SolidColorBrush by its weighted brightness.
' Any other value, including Nothing, gives black.
Imports System.Globalization
Imports System.Windows.Data
Imports System.Windows.Media

Public Class ContrastBrushConverter
    Implements IValueConverter


    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim brush As SolidColorBrush = TryCast(value, SolidColorBrush)
        If brush IsNot Nothing Then
            Dim c = brush.Color
            ' Brightness above 186 picks black: yellow (255,255,0) scores about 226 and gets
            ' black, while pure blue (0,0,255) scores about 29 and gets white.
            If c.R * 0.299 + c.G * 0.587 + c.B * 0.114 > 186 Then
                Return Brushes.Black
            Else
                Return Brushes.White
            End If
        Else
            Return Brushes.Black
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
