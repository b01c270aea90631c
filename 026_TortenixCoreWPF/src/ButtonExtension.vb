'************************************************************************************************************************
' Purpose:
'           Create Attached DependencyProperty
'           Create our own DependencyProeprties
'Modify History:
'   ** Update the attached to include a command key
'************************************************************************************************************************
Imports System.Windows
Imports System.Windows.Input
''' <summary>
''' Holds attached properties that any DependencyObject can carry. None registers a change callback,
''' so setting a value only stores it for whatever reads it, such as a style or a template binding.
''' Each Get/Set pair follows the WPF naming pattern that lets XAML write ButtonExtension.Name on an
''' element.
''' </summary>
Public Class ButtonExtension
    ''' <summary>
    ''' Image reference text that is unset by default (Nothing), so a reader must handle a missing
    ''' value.
    ''' </summary>
    Public Shared ReadOnly ButtonImagesProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "ButtonImages", GetType(String), GetType(ButtonExtension), New PropertyMetadata(Nothing))

    ''' <summary>
    ''' DirectCast passes Nothing through when the property was never set on o.
    ''' </summary>
    Public Shared Function GetButtonImages(ByVal o As DependencyObject) As String
        Return DirectCast(o.GetValue(ButtonImagesProperty), String)
    End Function

    Public Shared Sub SetButtonImages(ByVal o As DependencyObject, ByVal value As String)
        o.SetValue(ButtonImagesProperty, value)
    End Sub

    ''' <summary>
    ''' The nullable Boolean gives three states: Nothing (never set, the default), True and False,
    ''' so a reader can tell unset apart from False.
    ''' </summary>
    Public Shared ReadOnly ButtonIsExpandedProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "ButtonIsExpanded", GetType(Boolean?), GetType(ButtonExtension), New PropertyMetadata(Nothing))

    ''' <summary>
    ''' Returns Nothing until a value is set on o.
    ''' </summary>
    Public Shared Function GetButtonIsExpanded(ByVal o As DependencyObject) As Boolean?
        Return DirectCast(o.GetValue(ButtonIsExpandedProperty), Boolean?)
    End Function

    Public Shared Sub SetButtonIsExpanded(ByVal o As DependencyObject, ByVal value As Boolean?)
        o.SetValue(ButtonIsExpandedProperty, value)
    End Sub

    ''' <summary>
    ''' Path text with a default of Nothing; it is stored as given, with no checking.
    ''' </summary>
    Public Shared ReadOnly ButtonPathProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "ButtonPath", GetType(String), GetType(ButtonExtension), New PropertyMetadata(Nothing))

    Public Shared Function GetButtonPath(ByVal o As DependencyObject) As String
        Return DirectCast(o.GetValue(ButtonPathProperty), String)
    End Function

    Public Shared Sub SetButtonPath(ByVal o As DependencyObject, ByVal value As String)
        o.SetValue(ButtonPathProperty, value)
    End Sub
    ''' <summary>
    ''' The overlay text defaults to an empty string rather than Nothing, so a binding to it shows
    ''' no text without needing a null case.
    ''' </summary>
    Public Shared ReadOnly ButtonSupperImposeTextProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "ButtonSupperImposeText", GetType(String), GetType(ButtonExtension), New PropertyMetadata(""))

    Public Shared Function GetButtonSupperImposeText(ByVal o As DependencyObject) As String
        Return DirectCast(o.GetValue(ButtonSupperImposeTextProperty), String)
    End Function

    Public Shared Sub SetButtonSupperImposeText(ByVal o As DependencyObject, ByVal value As String)
        o.SetValue(ButtonSupperImposeTextProperty, value)
    End Sub
    ''' <summary>
    ''' The default is Collapsed, the Visibility value that hides an element and takes no layout
    ''' space, so anything bound to it stays hidden until it is set to Visible.
    ''' </summary>
    Public Shared ReadOnly ButtonSupperImposeTextVisibilityProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "ButtonSupperImposeTextVisibility", GetType(Visibility), GetType(ButtonExtension), New PropertyMetadata(Visibility.Collapsed))

    Public Shared Function GetButtonSupperImposeTextVisibility(ByVal o As DependencyObject) As Visibility
        Return DirectCast(o.GetValue(ButtonSupperImposeTextVisibilityProperty), Visibility)
    End Function

    Public Shared Sub SetButtonSupperImposeTextVisibility(ByVal o As DependencyObject, ByVal value As Visibility)
        o.SetValue(ButtonSupperImposeTextVisibilityProperty, value)
    End Sub


    ''' <summary>
    ''' Command key text with a default of Nothing; this class only stores it and runs no command
    ''' itself.
    ''' </summary>
    Public Shared ReadOnly ButtonCommandKeyProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "ButtonCommandKey", GetType(String), GetType(ButtonExtension), New PropertyMetadata(Nothing))

    Public Shared Function GetButtonCommandKey(ByVal o As DependencyObject) As String
        Return DirectCast(o.GetValue(ButtonCommandKeyProperty), String)
    End Function

    Public Shared Sub SetButtonCommandKey(ByVal o As DependencyObject, ByVal value As String)
        o.SetValue(ButtonCommandKeyProperty, value)
    End Sub

    ''' <summary>
    ''' The thickness is stored as a Double, and the getter unboxes it with DirectCast, so the
    ''' stored value must be a boxed Double.
    ''' </summary>
    Public Shared ReadOnly ButtonStrokeThicknessProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "ButtonStrokeThickness", GetType(Double), GetType(ButtonExtension), New PropertyMetadata(Nothing))

    Public Shared Function GetButtonStrokeThickness(ByVal o As DependencyObject) As Double
        Return DirectCast(o.GetValue(ButtonStrokeThicknessProperty), Double)
    End Function

    Public Shared Sub SetButtonStrokeThickness(ByVal o As DependencyObject, ByVal value As Double)
        o.SetValue(ButtonStrokeThicknessProperty, value)
    End Sub

End Class
