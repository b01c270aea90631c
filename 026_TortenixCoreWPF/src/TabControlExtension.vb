'************************************************************************************************************************
' Purpose:
'           Provides ability to hide Tab head
'************************************************************************************************************************
Imports System.Windows
''' <summary>
''' Stores a nullable flag on a tab control. No callback is registered, so the value has an effect
''' only where something reads it.
''' </summary>
Public Class TabControlExtension

    Public Shared ReadOnly HideTabHeaderProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "HideTabHeader", GetType(Boolean?), GetType(TabControlExtension), New PropertyMetadata(Nothing))

    ''' <summary>
    ''' Returns Nothing until a value is set, so readers see three states.
    ''' </summary>
    Public Shared Function GetHideTabHeader(ByVal o As DependencyObject) As Boolean?
        Return DirectCast(o.GetValue(HideTabHeaderProperty), Boolean?)
    End Function

    Public Shared Sub SetHideTabHeader(ByVal o As DependencyObject, ByVal value As Boolean?)
        o.SetValue(HideTabHeaderProperty, value)
    End Sub
End Class
