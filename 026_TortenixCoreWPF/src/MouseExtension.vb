' Attaches an ICommand to a FrameworkElement and forwards the element's mouse activity to it.
' Setting the property runs MouseExtensionCommandChanged, which subscribes two shared handlers:
' one for the six button events and one for enter, leave and move. Each event builds a
' PassthroughKeyAndMouse that carries the element, the routed event's name, the pointer position
' relative to the element and the left and right button states. It then executes the command
' stored on that element at that moment. Only the change callback subscribes, so the property must
' be set before any events are forwarded.
Imports System.Windows
Public Class MouseExtension
    ''' <summary>
    ''' The property is registered with a change callback and no explicit default, so the value
    ''' starts as Nothing and no handlers exist until something sets it.
    ''' </summary>
    Public Shared ReadOnly MouseExtensionCommandProperty As DependencyProperty = DependencyProperty.RegisterAttached("MouseExtensionCommand", GetType(System.Windows.Input.ICommand), GetType(MouseExtension), New FrameworkPropertyMetadata(AddressOf MouseExtensionCommandChanged))
    ''' <summary>
    ''' Fires on every change of the command value. Each call removes and subscribes the handlers again,
    ''' so they stay attached once, and a non-FrameworkElement target throws on the cast.
    ''' </summary>
    Private Shared Sub MouseExtensionCommandChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim element = CType(d, FrameworkElement)
        RemoveHandler element.MouseUp, AddressOf element_MouseButtonHandler
        RemoveHandler element.MouseDown, AddressOf element_MouseButtonHandler
        RemoveHandler element.MouseLeftButtonDown, AddressOf element_MouseButtonHandler
        RemoveHandler element.MouseLeftButtonUp, AddressOf element_MouseButtonHandler
        RemoveHandler element.MouseRightButtonDown, AddressOf element_MouseButtonHandler
        RemoveHandler element.MouseRightButtonUp, AddressOf element_MouseButtonHandler
        RemoveHandler element.MouseEnter, AddressOf element_MouseHandler
        RemoveHandler element.MouseLeave, AddressOf element_MouseHandler
        RemoveHandler element.MouseMove, AddressOf element_MouseHandler
        ' A single left press raises both MouseDown and MouseLeftButtonDown here, so the command
        ' runs once for each event, and Gesture tells them apart.
        AddHandler element.MouseUp, AddressOf element_MouseButtonHandler
        AddHandler element.MouseDown, AddressOf element_MouseButtonHandler
        AddHandler element.MouseLeftButtonDown, AddressOf element_MouseButtonHandler
        AddHandler element.MouseLeftButtonUp, AddressOf element_MouseButtonHandler
        AddHandler element.MouseRightButtonDown, AddressOf element_MouseButtonHandler
        AddHandler element.MouseRightButtonUp, AddressOf element_MouseButtonHandler
        AddHandler element.MouseEnter, AddressOf element_MouseHandler
        AddHandler element.MouseLeave, AddressOf element_MouseHandler
        AddHandler element.MouseMove, AddressOf element_MouseHandler
    End Sub
    Private Shared Sub element_MouseButtonHandler(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Dim element = CType(sender, FrameworkElement)
        ' The command is read when the event fires, so a later replacement command is the one that
        ' runs. If the value is Nothing, nothing is executed.
        Dim command = GetMouseExtensionCommand(element)
        ' DataContext holds the element itself, not its data context. X and Y come from
        ' GetPosition relative to the element's top-left corner, so a press 10 px right of that
        ' corner and 5 px down from it gives X = 10 and Y = 5.
        Dim passthrough = New PassthroughKeyAndMouse With {
            .DataContext = element,
            .Gesture = e.RoutedEvent.Name,
            .X = e.GetPosition(element).X,
            .Y = e.GetPosition(element).Y,
            .LeftButtonPressed = e.LeftButton = System.Windows.Input.MouseButtonState.Pressed,
            .RightButtonPressed = e.RightButton = System.Windows.Input.MouseButtonState.Pressed}
        If command IsNot Nothing Then command.Execute(passthrough)
    End Sub
    ''' <summary>
    ''' Handles enter, leave and move the same way. MouseMove fires repeatedly while the pointer
    ''' moves, so the command runs on every move.
    ''' </summary>
    Private Shared Sub element_MouseHandler(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs)
        Dim element = CType(sender, FrameworkElement)
        Dim command = GetMouseExtensionCommand(element)
        Dim passthrough = New PassthroughKeyAndMouse With {
            .DataContext = element,
            .Gesture = e.RoutedEvent.Name,
            .X = e.GetPosition(element).X,
            .Y = e.GetPosition(element).Y,
            .LeftButtonPressed = e.LeftButton = System.Windows.Input.MouseButtonState.Pressed,
            .RightButtonPressed = e.RightButton = System.Windows.Input.MouseButtonState.Pressed
            }
        If command IsNot Nothing Then command.Execute(passthrough)
    End Sub
    Public Shared Sub SetMouseExtensionCommand(ByVal element As UIElement, ByVal value As System.Windows.Input.ICommand)
        element.SetValue(MouseExtensionCommandProperty, value)
    End Sub
    Public Shared Function GetMouseExtensionCommand(ByVal element As UIElement) As System.Windows.Input.ICommand
        Return CType(element.GetValue(MouseExtensionCommandProperty), System.Windows.Input.ICommand)
    End Function
End Class
