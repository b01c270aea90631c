' Shows an element only when a TextBlock's text, measured with its own font settings, fits inside
' the width passed as the second binding value.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data

Public Class VisibleIfTextFitsConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' The width must arrive boxed as a Short of zero or more, and the first value must be
        ' exactly a TextBlock, not a subclass. Anything else gives Collapsed.
        If values(1).GetType() Is GetType(Short) AndAlso CShort(values(1)) >= 0 AndAlso values(0).GetType() Is GetType(Controls.TextBlock) Then
            Dim tb As Controls.TextBlock = CType(values(0), Controls.TextBlock)

            Dim dr = WPFHelper.GetTextSize(tb.Text, tb.FontFamily.ToString, tb.FontSize, tb.FontStyle, tb.FontWeight)

            ' Five units of room are kept: with a width of 100, the text must measure under 95 to
            ' be visible.
            If dr.Width < (CInt(values(1)) - 5) Then
                Return Visibility.Visible
            Else
                Return Visibility.Collapsed
            End If

        Else
            Return Visibility.Collapsed
        End If
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
