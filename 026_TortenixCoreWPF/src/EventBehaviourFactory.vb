Imports System.Windows
Imports System.Windows.Input

''' <summary>
''' Makes attached properties that hook a routed event of the element they are set on: when the event
''' is raised, the property's value, if it is an ICommand that can execute, is executed with the event
''' arguments. Setting the property to Nothing unhooks the event.
''' </summary>
Public NotInheritable Class EventBehaviourFactory

    Private Sub New()
    End Sub

    Public Shared Function CreateCommandExecutionEventBehaviour(ByVal routedEvent As RoutedEvent, ByVal propertyName As String, ByVal ownerType As Type) As DependencyProperty
        Dim behaviour As New ExecuteCommandOnRoutedEventBehaviour(routedEvent)
        Dim [property] = DependencyProperty.RegisterAttached(propertyName, GetType(ICommand), ownerType,
            New PropertyMetadata(Nothing, AddressOf behaviour.PropertyChangedHandler))
        behaviour.Property = [property]
        Return [property]
    End Function

    ''' <summary>
    ''' Adds the event handler when the property gets a value on an element, removes it when the value
    ''' goes back to Nothing.
    ''' </summary>
    Private Class ExecuteCommandOnRoutedEventBehaviour

        Private ReadOnly m_RoutedEvent As RoutedEvent

        Public Sub New(ByVal routedEvent As RoutedEvent)
            m_RoutedEvent = routedEvent
        End Sub

        Public Property [Property] As DependencyProperty

        Public Sub PropertyChangedHandler(ByVal sender As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
            Dim element = TryCast(sender, UIElement)
            If element Is Nothing Then Return
            If e.OldValue IsNot Nothing AndAlso e.NewValue Is Nothing Then
                element.RemoveHandler(m_RoutedEvent, New RoutedEventHandler(AddressOf EventHandler))
            ElseIf e.OldValue Is Nothing AndAlso e.NewValue IsNot Nothing Then
                element.AddHandler(m_RoutedEvent, New RoutedEventHandler(AddressOf EventHandler))
            End If
        End Sub

        Private Sub EventHandler(ByVal sender As Object, ByVal e As RoutedEventArgs)
            Dim element = TryCast(sender, DependencyObject)
            If element Is Nothing Then Return
            Dim command = TryCast(element.GetValue([Property]), ICommand)
            If command IsNot Nothing AndAlso command.CanExecute(e) Then
                command.Execute(e)
            End If
        End Sub
    End Class

End Class
