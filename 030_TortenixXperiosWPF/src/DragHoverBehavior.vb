' Sets a Boolean property on an element's DataContext to True while something is dragged over the
' element. It sets the property back to False when the drag leaves or is dropped. The property is
' chosen by name through the attached HoverPropertyName value and looked up by reflection at each
' event, so the DataContext can change without any rewiring.
Imports System.Windows

Public Class DragHoverBehavior

    ' Attached property for the name of the property to bind to in the datacontext
    Public Shared ReadOnly HoverPropertyNameProperty As DependencyProperty = _
        DependencyProperty.RegisterAttached("HoverPropertyName", _
                                            GetType(String), _
                                            GetType(DragHoverBehavior), _
                                            New PropertyMetadata(Nothing, AddressOf OnHoverPropertyNameChanged))

    Public Shared Sub SetHoverPropertyName(element As UIElement, value As String)
        element.SetValue(HoverPropertyNameProperty, value)
    End Sub

    Public Shared Function GetHoverPropertyName(element As UIElement) As String
        Return CType(element.GetValue(HoverPropertyNameProperty), String)
    End Function

    Private Shared Sub OnHoverPropertyNameChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim element As UIElement = TryCast(d, UIElement)
        If element IsNot Nothing Then
            ' Removing before adding keeps one subscription per event when the name changes
            ' repeatedly. Handlers stay attached if the name is cleared, and then they do nothing.
            RemoveHandler element.DragLeave, AddressOf OnDragLeave
            RemoveHandler element.DragEnter, AddressOf OnDragEnter
            RemoveHandler element.Drop, AddressOf OnDrop

            AddHandler element.Drop, AddressOf OnDrop
            AddHandler element.DragLeave, AddressOf OnDragLeave
            AddHandler element.DragEnter, AddressOf OnDragEnter
        End If
    End Sub

    Private Shared Sub OnDragEnter(sender As Object, e As DragEventArgs)
        SetHoverProperty(sender, True)
    End Sub

    Private Shared Sub OnDragLeave(sender As Object, e As DragEventArgs)
        SetHoverProperty(sender, False)
    End Sub

    Private Shared Sub OnDrop(sender As Object, e As DragEventArgs)
        SetHoverProperty(sender, False)
    End Sub

    Private Shared Sub SetHoverProperty(sender As Object, value As Boolean)
        ' Only FrameworkElement hosts have a DataContext, so other UIElements are ignored here.
        Dim element As FrameworkElement = TryCast(sender, FrameworkElement)
        If element IsNot Nothing Then
            Dim propertyName As String = GetHoverPropertyName(element)
            If Not String.IsNullOrEmpty(propertyName) Then
                Dim dataContext As Object = element.DataContext
                If dataContext IsNot Nothing Then
                    Dim propInfo As System.Reflection.PropertyInfo = dataContext.GetType().GetProperty(propertyName)
                    ' The property must be public, writable and exactly Boolean. A Nullable(Of
                    ' Boolean) property, or a missing one, is skipped without any error.
                    If propInfo IsNot Nothing AndAlso propInfo.CanWrite AndAlso propInfo.PropertyType Is GetType(Boolean) Then
                        propInfo.SetValue(dataContext, value)
                    End If
                End If
            End If
        End If
    End Sub
End Class
