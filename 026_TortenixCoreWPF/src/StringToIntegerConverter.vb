Imports System.Globalization
Imports System.Windows.Data

''' <summary>
''' Binds a tab control's SelectedIndex to a String property (StringToIntegerConverter in the themes, read by
''' 030's StudyView and ServiceTypeView): text that is no whole number gives 0.
''' </summary>
Public Class StringToIntegerConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim returnvalue As Integer = 0
        If value IsNot Nothing Then Integer.TryParse(value.ToString(), returnvalue)
        Return returnvalue
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Return If(value Is Nothing, Nothing, value.ToString())
    End Function
End Class
