' Shows the target only when every Boolean among the bound values is True.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data

Public Class BooleanToVisibilityIfAllMultiConverter
    Implements IMultiValueConverter


    Public Function Convert(values As Object(), targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' OfType drops non-Boolean entries such as unset values. All is True on an empty set, so
        ' with no Booleans at all the target is Visible.
        Dim boolValue = values.OfType(Of Boolean)()
        Return If(boolValue.All(Function(b) b), Visibility.Visible, Visibility.Collapsed)
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
