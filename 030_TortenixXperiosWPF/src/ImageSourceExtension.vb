' Defines an attached string property, ImageSource, that any WPF element can carry, with the Get
' and Set accessor pair XAML uses to read and write it.
Imports System.Windows
Imports Tortenix.Xperios.Core

Public Class ImageSourceExtension
    ''' <summary>
    ''' The default is Nothing, so GetImageSource returns Nothing for elements where the property
    ''' was never set.
    ''' </summary>
    Public Shared ReadOnly ImageSourceProperty As DependencyProperty =
           DependencyProperty.RegisterAttached("ImageSource",
           GetType(String), GetType(ImageSourceExtension), New PropertyMetadata(Nothing))

    Public Shared Function GetImageSource(target As DependencyObject) As String
        Return CStr(target.GetValue(ImageSourceProperty))
    End Function

    Public Shared Sub SetImageSource(target As DependencyObject, value As String)
        target.SetValue(ImageSourceProperty, value)
    End Sub
End Class
