' Gives each StackPanel child a descending ZIndex so earlier children draw above later ones,
' reapplied after every layout pass.
Imports System.Windows
Imports System.Windows.Controls

Public Class StackPanelReverseZIndex
    Inherits Microsoft.Xaml.Behaviors.Behavior(Of StackPanel)
    Protected Overrides Sub OnAttached()
        MyBase.OnAttached()
        AddHandler AssociatedObject.LayoutUpdated, New EventHandler(AddressOf AssociatedObject_LayoutUpdated)
    End Sub
    Protected Sub AssociatedObject_LayoutUpdated(sender As Object, e As EventArgs)
        ' For three children the values are 3, 2 and 1, so the first child is on top.
        Dim z As Integer = AssociatedObject.Children.Count
        ' Every child must be a FrameworkElement or the cast throws.
        For Each c As FrameworkElement In AssociatedObject.Children
            c.SetValue(Panel.ZIndexProperty, z)
            z -= 1
        Next
    End Sub
    Protected Overrides Sub OnDetaching()
        MyBase.OnDetaching()
        RemoveHandler AssociatedObject.LayoutUpdated, New EventHandler(AddressOf AssociatedObject_LayoutUpdated)
    End Sub
End Class
