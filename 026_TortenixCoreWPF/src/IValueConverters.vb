Imports System.Globalization
Imports System.IO
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports Infragistics
Imports Infragistics.Documents.RichText
Imports Tortenix.Core.ViewModels

''' <summary>
'''     Converts from a stream to a bitmap image.
''' </summary>
Public Class BitmapImageFromStreamConverter
    Implements IValueConverter
    ''' <summary>
    ''' Returns Nothing for anything other than a Stream, and also when the stream cannot be rewound
    ''' or decoded, so a bad image shows as blank rather than throwing.
    ''' </summary>
    Protected Function IValueConverter_Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        If (value IsNot Nothing) And TypeOf (value) Is Stream Then

            Dim bitmapImage As New BitmapImage()

            Try
                ' Rewinds first because the stream may already have been read to the end; a stream
                ' that cannot seek fails here and falls into the catch.
                DirectCast(value, Stream).Position = 0
                bitmapImage.BeginInit()
                bitmapImage.StreamSource = DirectCast(value, Stream)
                bitmapImage.EndInit()
            Catch e As Exception
                Return Nothing
            End Try
            Return bitmapImage
        Else
            Return Nothing
        End If
    End Function

    Protected Function IValueConverter_ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class

''' <summary>
'''     This Value Converter lets you convert an integer and a desired bit
'''     number in the format of a string "1,3,5,8" into a boolean value.
''' </summary>
Public Class BitwiseConverter
    Implements IValueConverter
    Private ObjectValue As Integer = 0

    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' Kept so ConvertBack can rebuild the integer. ConvertBack therefore always starts from
        ' the value last passed to Convert on this same instance.
        ObjectValue = CType(value, Integer)
        ' The parameter is a mask, and the result is True only when every bit of it is set in the
        ' value. For example, value 13 with mask 5 gives 13 And 5 = 5, so True; with mask 6 it
        ' gives 4, which is not 6, so False.
        If ((CType(value, Integer)) And CType(parameter, Integer)) = CType(parameter, Integer) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        ' True sets the mask bits with Or; False applies the mask with Xor.
        If CBool(value) = True Then
            ObjectValue = ObjectValue Or CType(parameter, Integer)
        Else
            ObjectValue = ObjectValue Xor CType(parameter, Integer)
        End If
        Return ObjectValue
    End Function


End Class

''' <summary>
'''     This value converter allows the convertion of a boolean value to a
'''     string. The parameter the converter expects is in the format of
'''     "TrueString|FalseString". It takes the parameter and returns one of the
'''     two values depending on the value of the boolean.
''' </summary>
Public Class BooleanToStringConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        If (value Is Nothing) OrElse (parameter Is Nothing) Then Return ""
        ' The parameter must contain at least one "|". Only the first two parts are used, and any
        ' further parts are ignored.
        Dim strs As String() = CType(parameter, String).Split("|")
        Dim strTrue As String = strs(0)
        Dim strFalse As String = strs(1)
        If CBool(value) Then
            Return strTrue
        Else
            Return strFalse
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Dim strs As String() = CType(parameter, String).Split("|")
        Dim strTrue As String = strs(0)
        Dim strFalse As String = strs(1)
        ' The comparison is exact, so any text other than the true string, including the false
        ' string, gives False.
        If CType(value, String) = strTrue Then
            Return True
        End If
        Return False
    End Function
End Class

Public Class CursorConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) _
        As Object Implements IValueConverter.Convert
        ' A null value converts to False and therefore gives the arrow cursor.
        Dim val As Boolean = CType(value, Boolean)
        If val = False Then Return Cursors.Arrow
        Return Cursors.Hand
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) _
        As Object Implements IValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class

''' <summary>
'''     Converts a DateRange to an Infragistics.DateRange and the other way around.
''' </summary>
Public Class DateRangeConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IValueConverter.Convert
        ' Null converts to null in both directions. Only the start and end are carried across.
        Dim returnValue As Infragistics.DateRange = Nothing
        If value IsNot Nothing Then
            Dim daRa As DateRange = CType(value, DateRange)
            returnValue = New Infragistics.DateRange() With {.Start = daRa.StartDateRange, .End = daRa.EndDateTime}
        End If
        Return returnValue
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object _
        Implements IValueConverter.ConvertBack
        Dim returnValue As DateRange = Nothing
        If value IsNot Nothing Then
            Dim daRa As Infragistics.DateRange = CType(value, Infragistics.DateRange)
            returnValue = New DateRange() With {.StartDateRange = daRa.Start, .EndDateTime = daRa.End}
        End If
        Return returnValue
    End Function
End Class

''' <summary>
'''     This Value Converter lets you convert an enumeration value
'''     into a boolean and the converse.  It's useful for dealing with
'''     RadioButtons, where you want to use an enumeration to set which
'''     button was checked.
''' </summary>
Public Class EnumMatchToBooleanConverter
    Implements IValueConverter
    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing OrElse parameter Is Nothing Then Return False
        Dim checkValue As String = value.ToString()
        Dim targetValue As String = parameter.ToString()
        ' The comparison ignores case and uses invariant culture. A null value or parameter gives
        ' False.
        Return checkValue.Equals(targetValue, StringComparison.InvariantCultureIgnoreCase)
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        If value Is Nothing OrElse parameter Is Nothing Then Return Nothing
        Dim useValue As Boolean = CBool(value)
        Dim targetValue As String = parameter.ToString()
        If useValue Then
            ' Enum.Parse throws when the parameter is not a name or number of targetType. An
            ' unchecked button returns Nothing rather than a value.
            Return [Enum].Parse(targetType, targetValue)
        Else
            Return Nothing
        End If
    End Function
End Class

''' <summary>
'''     This converter will take a string containing firstly the font family a comma and then the desired
'''     style, for example "Calibri,Bold" and will convert it into a System.Windows.Media.FontFamily.
'''     Converting it back will simply give a string of the font name.
''' </summary>
Public Class FontNameToFontFamily
    Implements IValueConverter
    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) _
        As Object Implements System.Windows.Data.IValueConverter.Convert
        ' Any value the FontFamily constructor rejects, null included, gives Nothing instead of an
        ' exception.
        Try
            Return New System.Windows.Media.FontFamily(CType(value, String))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) _
        As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        If value Is Nothing Then Return ""

        Dim fontFamily As FontFamily = CType(value, FontFamily)
        ' Gives back the family's source string, or "" for null.
        Return fontFamily.ToString()
    End Function
End Class

''' <summary>
'''     Converts between a highlight color value and an actual solid colored brush.
''' </summary>
Public Class HighlightConverter
    Implements System.Windows.Data.IValueConverter

    Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' Values that are not HighlightColor, or that have no case below, give Nothing. Each call
        ' creates a new brush.
        If TypeOf value Is HighlightColor Then
            Select Case CType(value, HighlightColor)

                ' None maps to transparent, so no highlight is drawn.
                Case HighlightColor.None
                    Return New SolidColorBrush(Colors.Transparent)

                Case HighlightColor.Black
                    Return New SolidColorBrush(Colors.Black)

                Case HighlightColor.Blue
                    Return New SolidColorBrush(Colors.Blue)

                Case HighlightColor.Cyan
                    Return New SolidColorBrush(Colors.Cyan)

                Case HighlightColor.Green
                    Return New SolidColorBrush(Colors.Green)

                Case HighlightColor.Magenta
                    Return New SolidColorBrush(Colors.Magenta)

                Case HighlightColor.Red
                    Return New SolidColorBrush(Colors.Red)

                Case HighlightColor.Yellow
                    Return New SolidColorBrush(Colors.Yellow)

                Case HighlightColor.White
                    Return New SolidColorBrush(Colors.White)

                Case HighlightColor.DarkBlue
                    ' &H8B is 139, so this is ARGB (255, 0, 0, 139).
                    Return New SolidColorBrush(Color.FromArgb(255, 0, 0, &H8B))

                Case HighlightColor.DarkCyan
                    Return New SolidColorBrush(Color.FromArgb(255, 0, &H8B, &H8B))

                Case HighlightColor.DarkGreen
                    Return New SolidColorBrush(Color.FromArgb(255, 0, &H64, 0))

                Case HighlightColor.DarkMagenta
                    Return New SolidColorBrush(Color.FromArgb(255, 128, 0, 128))

                Case HighlightColor.DarkRed
                    Return New SolidColorBrush(Color.FromArgb(255, &H8B, 0, 0))

                Case HighlightColor.DarkYellow
                    Return New SolidColorBrush(Color.FromArgb(255, 128, 128, 0))

                Case HighlightColor.DarkGray
                    Return New SolidColorBrush(Colors.DarkGray)

                Case HighlightColor.LightGray
                    Return New SolidColorBrush(Colors.LightGray)
            End Select
        End If
        Return Nothing
    End Function

    Private Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function

End Class

Public Class IconFromStringConverter
    Implements IValueConverter

    ''' <summary>
    ''' Both fonts are resolved once, on the first conversion, and then shared by every instance, so
    ''' the resources must be loadable by then.
    ''' </summary>
    Private Shared ReadOnly ContentFontFamily As New Lazy(Of FontFamily)(
            Function() CType(ResourceHelper.GetResource("Tortenix_ContentFontFamily"), FontFamily)
        )
    Private Shared ReadOnly MaterialDesignFontFamily As New Lazy(Of FontFamily)(
            Function() CType(ResourceHelper.GetResource("MaterialDesignIcons"), FontFamily)
        )
    Protected Function IValueConverter_Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim strIconString As String = Nothing
        ' A string parameter takes priority over the bound value. Only an exact String type
        ' counts, and the value is used only when it is longer than one character.
        If (parameter IsNot Nothing) AndAlso (parameter.GetType() Is GetType(String)) Then
            strIconString = parameter.ToString().ToUpper()
        ElseIf (value IsNot Nothing) AndAlso TypeOf (value) Is String AndAlso CType(value, String).Length > 1 Then
            strIconString = value.ToString().ToUpper()
        End If

        ' Text longer than three characters is treated as an icon name and looked up in upper
        ' case. Shorter text is used as the glyph itself.
        If Not String.IsNullOrWhiteSpace(strIconString) AndAlso (strIconString.Length > 3) Then strIconString = ResourceHelper.GetIcon(strIconString)
        ' For Geometry targets the glyph is drawn at 48 units from the origin with the icon font,
        ' and the content font serves as the fallback typeface.
        If targetType Is GetType(Geometry) Then
            Return New FormattedText(
                If(strIconString, String.Empty),
                CultureInfo.CurrentUICulture,
                FlowDirection.LeftToRight,
                New Typeface(
                    MaterialDesignFontFamily.Value,
                    FontStyles.Normal,
                    FontWeights.Light,
                    FontStretches.Normal,
                    ContentFontFamily.Value
                    ),
                48,
                Brushes.Black,
                1.0
            ).BuildHighlightGeometry(New Point(0, 0))
        Else
            Return strIconString
        End If
    End Function

    Protected Function IValueConverter_ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function

End Class


Public Class Int16ToDoubleConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' A null value, or text that does not parse as a number in the current culture, gives 0.0.
        If value Is Nothing Then Return 0.0
        Dim returnvalue As Double = 0.0
        If Double.TryParse(CType(value, String), returnvalue) Then
            Return returnvalue
        Else
            Return 0.0
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) _
        As Object Implements IValueConverter.ConvertBack
        ' Rounds to the nearest even value, so 2.5 gives 2 and 3.5 gives 4. Values outside -32768
        ' to 32767 throw OverflowException.
        Return CType(value, Int16)
    End Function
End Class


''' <summary>
'''     This Value Converter allows you to convert the number value of an
'''     enumeration to a boolean value, this is useful in using RadioButtons
'''     as it allows you to have a target property and use an enumeration to
'''     set the desired property and have the property convert it to boolean
'''     for the RadioButton's IsChecked property.
''' </summary>
Public Class IntegerMatchToBooleanConverter
    Implements IValueConverter
    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing OrElse parameter Is Nothing Then Return False
        ' Both sides go through CInt, so the parameter "2" matches the value 2.
        Dim checkValue As Integer = CInt(value)
        Dim targetValue As Integer = CInt(parameter)
        Return checkValue = targetValue
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        If value Is Nothing OrElse parameter Is Nothing Then Return Nothing
        Dim useValue As Boolean = CBool(value)
        Dim targetValue As String = parameter.ToString()
        If useValue Then
            ' Returns the parameter text, not an Integer.
            Return targetValue
        Else
            Return Nothing
        End If
    End Function
End Class

''' <summary>
'''     This Value Converter simply inverts a booelan value.
'''     When the value is null, a false is returned.
''' </summary>
Public Class InvertedBooleanIsCheckedConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' Null gives False, not the inverse of an unset value.
        If value Is Nothing Then Return False
        Return Not CBool(value)
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' A null value is treated as False, so it comes back as True.
        Return Not CBool(value)
    End Function
End Class

''' <summary>
'''     This Value Converter lets you convert an boolean value Into a Visibility enum value.
'''     When the value is null, visibility enum value Of collapsed Is returned.
''' </summary>
Public Class InvertedBooleanToVisibilityConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' Null is treated like True and collapses the element, which frees its layout space.
        If value Is Nothing Then Return Visibility.Collapsed
        If Not CBool(value) Then Return Visibility.Visible
        Return Visibility.Collapsed
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class

''' <summary>
'''     This is a special Value Converter for IsChecked that allows you to convert the boolean value to a Visibility (enum).
''' </summary>
Public Class IsCheckedSingleToVisibilityConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing Then Return Visibility.Collapsed
        If CBool(value) Then Return Visibility.Visible
        Return Visibility.Collapsed
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class

''' <summary>
'''     This is a special Value Converter for IsChecked that makes the display of a section dependent on the check state of a CheckBox in the header.
''' </summary>
Public Class IsCheckedVisibilityConverter
    Implements IMultiValueConverter
    ''' <summary>
    ''' values(1) is the header check state and values(0) is the section's own flag. The section
    ''' shows only when the header is True and the flag is True or unset; for example, header True
    ''' with flag False collapses it.
    ''' </summary>
    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) _
        As Object Implements IMultiValueConverter.Convert
        Try
            ' The fallback is Visible: a wrong count, design mode, a null header, or any cast
            ' failure all leave the section shown.
            If values.Count <> 2 Then Return Visibility.Visible
            If Bootstrapper.IsDesignMode Or (values(1) Is Nothing) Then Return Visibility.Visible
            If TypeOf values(1) Is Boolean Then
                If CBool(values(1)) Then
                    If (values(0) Is DependencyProperty.UnsetValue) OrElse CBool(values(0)) Then Return Visibility.Visible
                    Return Visibility.Collapsed
                Else
                    Return Visibility.Collapsed
                End If
            Else
                ' A header value that is not Boolean collapses the section.
                Return Visibility.Collapsed
            End If
        Catch ex As Exception
            Return Visibility.Visible
        End Try
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) _
        As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

''' <summary>
'''     This Value Converter can be used as a way to convert a single
'''     Double to a Boolean in a DataBinding. For example, when you want
'''     to use a value to decide wether to enable a control, i.e. set
'''     Element.IsEnabled. With this, you can perform this test.
''' </summary>
Public Class isLessThanConverter
    Implements IValueConverter
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        If value Is Nothing Then Return False
        ' The test is strict, so value 4 with parameter 5 gives True and 5 with 5 gives False. A
        ' null parameter converts to 0.
        If CDbl(value) < CDbl(parameter) Then Return True
        Return False
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) _
        As Object Implements IValueConverter.ConvertBack
        Throw New Exception("The method or operation is not implemented.")
    End Function
End Class

''' <summary>
'''     Multiplies Value layers with each other.
'''     (Value1 x Value2 x ... x ValueN)
''' </summary>
Public Class MultiplyConverter
    Implements IMultiValueConverter
    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' An empty set of values returns 1.0. For example, 2, 0.5 and 10 give 10.0.
        Dim Result As Double = 1.0
        For i As Integer = 0 To values.Count - 1
            ' The multiplication is late-bound, and a value that cannot convert to a number, such
            ' as DependencyProperty.UnsetValue, throws.
            Result = CDbl(Result * (values(i)))
        Next
        Return Result
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) _
        As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
