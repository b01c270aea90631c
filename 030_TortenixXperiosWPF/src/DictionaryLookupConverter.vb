Imports System.Collections
Imports System.Globalization
Imports System.Windows.Data

''' <summary>
''' Provides a simple dictionary lookup function for the XAML interface for convert values to things based on input values.
''' </summary>
Public Class DictionaryLookupConverter
    Implements IMultiValueConverter

    ''' <summary>
    ''' Perform a lookup into the dictionary using the values provided
    ''' </summary>
    ''' <param name="values"></param>
    ''' <param name="targetType"></param>
    ''' <param name="parameter"></param>
    ''' <param name="culture"></param>
    ''' <returns></returns>
    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' values(0) must be an IDictionary. Anything else returns Nothing below rather than
        ' throwing.
        Dim map As IDictionary = TryCast(values(0), IDictionary)
        Dim keyToLookup As String = "Default"
        ' With a single binding the key stays "Default". A second value that is not a String gives
        ' a Nothing key, so the lookup returns Nothing.
        If values.Length > 1 Then keyToLookup = TryCast(values(1), String)

        'Cant do a lookup against a null map ...
        If map Is Nothing OrElse keyToLookup Is Nothing Then Return Nothing
        ' A missing key returns Nothing rather than raising, and key matching follows the
        ' dictionary's own comparer.
        If map.Contains(keyToLookup) = True Then
            Return map(keyToLookup)
        End If
        'Return nothing
        Return Nothing
    End Function

    ''' <summary>
    ''' This function is not currently supported
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="targetTypes"></param>
    ''' <param name="parameter"></param>
    ''' <param name="culture"></param>
    ''' <returns></returns>
    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
