' Registers an attached string property, ImageSource, that any dependency object can carry, with
' Nothing as its default.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup
Imports System.Windows.Media

Public Class ImageSourceExtension
	Public Shared ReadOnly ImageSourceProperty As DependencyProperty =
	   DependencyProperty.RegisterAttached("ImageSource", GetType(String),
										   GetType(ImageSourceExtension), New PropertyMetadata(Nothing))

	''' <summary>
	''' XAML finds these accessors through the Get and Set prefixes on the registered name.
	''' </summary>
	Public Shared Function GetImageSource(ByVal target As DependencyObject) As String
		Return DirectCast(target.GetValue(ImageSourceProperty), String)
	End Function


	Public Shared Sub SetImageSource(ByVal target As DependencyObject, ByVal value As String)
		target.SetValue(ImageSourceProperty, value)
	End Sub

End Class
