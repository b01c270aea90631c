' Keeps the children of the attached StackPanel stacked in reverse order: after every layout pass,
' earlier children get a higher ZIndex. The handler is added on attach and removed on detach.
Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.Xaml.Behaviors

Public Class StackPanelReverseZIndex
    Inherits Behavior(Of StackPanel)

    Protected Overrides Sub OnAttached()
        MyBase.OnAttached()
        AddHandler AssociatedObject.LayoutUpdated, AddressOf AssociatedObject_LayoutUpdated
    End Sub

    Protected Sub AssociatedObject_LayoutUpdated(sender As Object, e As EventArgs)
        ' With three children, the loop assigns 3, 2 and 1, so the first child draws on top.
        Dim astart As Integer = AssociatedObject.Children.Count

        For Each ele In AssociatedObject.Children
            CType(ele, FrameworkElement).SetValue(StackPanel.ZIndexProperty, astart)
            astart -= 1
        Next

    End Sub

    Protected Overrides Sub OnDetaching()
        MyBase.OnDetaching()
        RemoveHandler AssociatedObject.LayoutUpdated, AddressOf AssociatedObject_LayoutUpdated
    End Sub

End Class
