Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Media
Imports System.Windows.Media.TextFormatting

''' <summary>
''' Used for taking an icon string name and converting it to the relevant font object
''' </summary>
Public Class IconFromStringConverter
    Implements IValueConverter

    ''' <summary>
    ''' You can set the "Tortenix_ContentFontFamily" resource to be what ever font you wish. If you define you own font and use it as a Content Font, you need to reference it into your application resource dictionary with
    ''' that value. Do not forget to remove the default statement shown below first. To set you content font family use
    ''' <Application.Resources><sys:String x:Key="Tortenix_ContentFontFamily">Font Awesome</sys:String></Application.Resources>
    ''' </summary>
    Private Shared ReadOnly ContentFontFamily As New Lazy(Of FontFamily)(Function() CType(ResourceHelper.GetResource("Tortenix_ContentFontFamily"), FontFamily))
    ''' <summary>
    ''' Both families resolve on first use, not when the type loads, so the resources must exist by
    ''' the first conversion. The result is then cached for the life of the process, and later
    ''' resource changes are not picked up.
    ''' </summary>
    Private Shared ReadOnly MaterialDesignFontFamily As New Lazy(Of FontFamily)(Function() CType(ResourceHelper.GetResource("MaterialDesignIcons"), FontFamily))

    ''' <summary>
    ''' Convert the icon string into an object to be passsed into the font family property of the UI
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="targetType"></param>
    ''' <param name="parameter"></param>
    ''' <param name="culture"></param>
    ''' <returns></returns>
    Private Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        'Get the icon string if it exists we can either pass it as a parameter ie the name of the icon (typically starting with vs_ in the path) or the icon (as a two character unicode character)
        Dim iconString As String = Nothing
        ' A String parameter takes priority over the bound value, and the type check is exact. The
        ' value is used only when it is a string longer than one character. Upper-casing makes
        ' "vs_home" and "VS_HOME" find the same key. Strings longer than three characters go
        ' through GetIcon, and shorter ones are used as the glyph itself.
        If parameter IsNot Nothing AndAlso parameter.GetType() Is GetType(String) Then
            'Get the string from the parameter - we ToUpper so we can compare with dictionary values 
            iconString = parameter.ToString().ToUpper()
        ElseIf value IsNot Nothing AndAlso TypeOf value Is String AndAlso CStr(value).Length > 1 Then
            'Get the string from the value. We ToUpper so we can compare with dictionary values
            iconString = value.ToString().ToUpper()
        End If

        'If the icon is not in the dictionary, continure to treat the iconString as the point value
        If Not String.IsNullOrWhiteSpace(iconString) AndAlso iconString.Length > 3 Then
            'get the icon from the result resources - if it is has not been overridden there are defaults from Material Icons, stored in Icons.xaml
            iconString = ResourceHelper.GetIcon(iconString)
        End If

        ' For a Geometry target the text is laid out at 48 units from the origin, in Light weight.
        ' The Material Design family is primary and the content family is the fallback, so the
        ' consumer must scale the result.
        If targetType Is GetType(System.Windows.Media.Geometry) Then
            'If we are going to use this in a web2d image element - then we want a geometry and not the font
            Return New FormattedText(If(iconString, String.Empty), CultureInfo.CurrentUICulture, FlowDirection.LeftToRight, New Typeface(MaterialDesignFontFamily.Value, FontStyles.Normal, FontWeights.Light, FontStretches.Normal, ContentFontFamily.Value), 48, Brushes.Black, 1.0).BuildHighlightGeometry(New Point(0, 0))
        End If
        'Return the string for the ui control to put in its icon property
        Return iconString
    End Function

    ''' <summary>
    ''' Not currently supported
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="targetType"></param>
    ''' <param name="parameter"></param>
    ''' <param name="culture"></param>
    ''' <returns></returns>
    Private Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' Bindings using this converter must be one-way, because writing back throws.
        Throw New Exception("The method or operation is not implemented.")
    End Function


End Class
