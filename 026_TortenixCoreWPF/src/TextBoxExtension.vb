'************************************************************************************************************************
' Purpose:
'           Create Attached DependencyProperty
'           Create our own DependencyProeprties
'************************************************************************************************************************
Imports System.Windows
Imports System.Windows.Media
''' <summary>
''' Carries one attached VisualBrush per element with no change callback, so setting it only stores
''' the brush for a style or template to use.
''' </summary>
Public Class TextBoxExtension
    Public Shared ReadOnly WatermarkVisualProperty As DependencyProperty = DependencyProperty.RegisterAttached(
        "WatermarkVisual", GetType(VisualBrush), GetType(TextBoxExtension), New PropertyMetadata(Nothing))

    ''' <summary>
    ''' Returns Nothing when no brush was set.
    ''' </summary>
    Public Shared Function GetWatermarkVisual(ByVal o As DependencyObject) As VisualBrush
        Return DirectCast(o.GetValue(WatermarkVisualProperty), VisualBrush)
    End Function

    Public Shared Sub SetWatermarkVisual(ByVal o As DependencyObject, ByVal value As VisualBrush)
        o.SetValue(WatermarkVisualProperty, value)
    End Sub

End Class
