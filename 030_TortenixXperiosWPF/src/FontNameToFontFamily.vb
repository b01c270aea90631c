Imports System.Windows.Media
Imports System.Globalization
Imports System.Windows.Data

''' <summary>
''' Used to take the given font and return a fontfamily object from it
''' </summary>
Public Class FontNameToFontFamily
    Implements IValueConverter

    ''' <summary>
    ''' Do a conversion from string to font family
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="targetType"></param>
    ''' <param name="parameter"></param>
    ''' <param name="culture"></param>
    ''' <returns></returns>
    Public Function Convert(ByVal value As Object, ByVal targetType As Type,
                ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' Any failure building the family, such as an unusable name, yields Nothing instead of an
        ' exception inside the binding.
        Try
            Return New FontFamily(CStr(value))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Do a conversion from font family to string
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="targetType"></param>
    ''' <param name="parameter"></param>
    ''' <param name="culture"></param>
    ''' <returns></returns>
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type,
                    ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        ' A null family converts back to an empty string rather than Nothing.
        If value Is Nothing Then Return ""
        Dim fam As FontFamily = CType(value, FontFamily)
        ' ToString gives the family's source name, so "Segoe UI" round-trips as "Segoe UI".
        Return fam.ToString
    End Function
End Class
