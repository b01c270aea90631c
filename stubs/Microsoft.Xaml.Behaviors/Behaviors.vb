' Stands in for Microsoft.Xaml.Behaviors.Wpf (namespace Microsoft.Xaml.Behaviors, XAML namespace
' http://schemas.microsoft.com/xaml/behaviors): Interaction's attached Behaviors and Triggers collections,
' Behavior(Of T), TriggerBase/EventTrigger, TriggerAction(Of T), TargetedTriggerAction(Of T) and
' InvokeCommandAction (with its EventArgsConverter). Written from the members the program's parts call; the
' package isn't served here.
Imports System.Collections.Specialized
Imports System.Reflection
Imports System.Windows.Input
Imports System.Windows.Markup
Imports System.Windows.Media.Animation

<Assembly: XmlnsDefinition("http://schemas.microsoft.com/xaml/behaviors", "Microsoft.Xaml.Behaviors")>
<Assembly: XmlnsDefinition("http://schemas.microsoft.com/xaml/behaviors", "Microsoft.Xaml.Behaviors.Core")>
<Assembly: XmlnsPrefix("http://schemas.microsoft.com/xaml/behaviors", "b")>

Namespace Microsoft.Xaml.Behaviors

    ''' <summary>Something that attaches to one DependencyObject at a time.</summary>
    Public Interface IAttachedObject
        ReadOnly Property AssociatedObject As DependencyObject
        Sub Attach(dependencyObject As DependencyObject)
        Sub Detach()
    End Interface

    ''' <summary>Base of behaviors: holds the object it is attached to and calls OnAttached/OnDetaching.</summary>
    Public MustInherit Class Behavior
        Inherits Animatable
        Implements IAttachedObject

        Private ReadOnly m_AssociatedType As Type
        Private m_AssociatedObject As DependencyObject

        Friend Sub New(associatedType As Type)
            m_AssociatedType = associatedType
        End Sub

        Protected ReadOnly Property AssociatedType As Type
            Get
                Return m_AssociatedType
            End Get
        End Property

        Protected ReadOnly Property AssociatedObject As DependencyObject Implements IAttachedObject.AssociatedObject
            Get
                Return m_AssociatedObject
            End Get
        End Property

        Protected Overridable Sub OnAttached()
        End Sub

        Protected Overridable Sub OnDetaching()
        End Sub

        Public Sub Attach(dependencyObject As DependencyObject) Implements IAttachedObject.Attach
            If dependencyObject Is m_AssociatedObject Then Return
            If m_AssociatedObject IsNot Nothing Then Throw New InvalidOperationException("The behavior is already attached to another object.")
            If dependencyObject IsNot Nothing AndAlso Not m_AssociatedType.IsAssignableFrom(dependencyObject.GetType()) Then
                Throw New InvalidOperationException($"{Me.GetType().Name} can only be attached to a {m_AssociatedType.Name}.")
            End If
            WritePreamble()
            m_AssociatedObject = dependencyObject
            WritePostscript()
            OnAttached()
        End Sub

        Public Sub Detach() Implements IAttachedObject.Detach
            OnDetaching()
            WritePreamble()
            m_AssociatedObject = Nothing
            WritePostscript()
        End Sub

        Protected Overrides Function CreateInstanceCore() As Freezable
            Return DirectCast(Activator.CreateInstance(Me.GetType()), Freezable)
        End Function
    End Class

    ''' <summary>A behavior for objects of type T.</summary>
    Public MustInherit Class Behavior(Of T As DependencyObject)
        Inherits Behavior

        Protected Sub New()
            MyBase.New(GetType(T))
        End Sub

        Protected Shadows ReadOnly Property AssociatedObject As T
            Get
                Return DirectCast(MyBase.AssociatedObject, T)
            End Get
        End Property
    End Class

    ''' <summary>A collection that attaches its items to the owner it is attached to.</summary>
    Public MustInherit Class AttachableCollection(Of T As {DependencyObject, IAttachedObject})
        Inherits FreezableCollection(Of T)
        Implements IAttachedObject

        Private m_AssociatedObject As DependencyObject
        Private ReadOnly m_Snapshot As New List(Of T)

        Friend Sub New()
            AddHandler DirectCast(Me, INotifyCollectionChanged).CollectionChanged, AddressOf OnCollectionChanged
        End Sub

        Protected ReadOnly Property AssociatedObject As DependencyObject Implements IAttachedObject.AssociatedObject
            Get
                Return m_AssociatedObject
            End Get
        End Property

        Private Sub OnCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            Select Case e.Action
                Case NotifyCollectionChangedAction.Add
                    For Each item As T In e.NewItems
                        ItemAdded(item)
                    Next
                Case NotifyCollectionChangedAction.Remove
                    For Each item As T In e.OldItems
                        ItemRemoved(item)
                    Next
                Case NotifyCollectionChangedAction.Replace
                    For Each item As T In e.OldItems
                        ItemRemoved(item)
                    Next
                    For Each item As T In e.NewItems
                        ItemAdded(item)
                    Next
                Case NotifyCollectionChangedAction.Reset
                    For Each item As T In m_Snapshot.ToArray()
                        ItemRemoved(item)
                    Next
                    For Each item As T In Me
                        ItemAdded(item)
                    Next
            End Select
        End Sub

        Private Sub ItemAdded(item As T)
            m_Snapshot.Add(item)
            If m_AssociatedObject IsNot Nothing Then item.Attach(m_AssociatedObject)
        End Sub

        Private Sub ItemRemoved(item As T)
            m_Snapshot.Remove(item)
            If item.AssociatedObject IsNot Nothing Then item.Detach()
        End Sub

        Public Sub Attach(dependencyObject As DependencyObject) Implements IAttachedObject.Attach
            If dependencyObject Is m_AssociatedObject Then Return
            If m_AssociatedObject IsNot Nothing Then Throw New InvalidOperationException("The collection is already attached to another object.")
            WritePreamble()
            m_AssociatedObject = dependencyObject
            WritePostscript()
            For Each item As T In Me
                item.Attach(dependencyObject)
            Next
        End Sub

        Public Sub Detach() Implements IAttachedObject.Detach
            For Each item As T In Me
                item.Detach()
            Next
            WritePreamble()
            m_AssociatedObject = Nothing
            WritePostscript()
        End Sub
    End Class

    Public NotInheritable Class BehaviorCollection
        Inherits AttachableCollection(Of Behavior)

        Protected Overrides Function CreateInstanceCore() As Freezable
            Return New BehaviorCollection()
        End Function
    End Class

    Public NotInheritable Class TriggerCollection
        Inherits AttachableCollection(Of TriggerBase)

        Protected Overrides Function CreateInstanceCore() As Freezable
            Return New TriggerCollection()
        End Function
    End Class

    Public Class TriggerActionCollection
        Inherits AttachableCollection(Of TriggerAction)

        Protected Overrides Function CreateInstanceCore() As Freezable
            Return New TriggerActionCollection()
        End Function
    End Class

    ''' <summary>Holds the attached Behaviors and Triggers collections of an element.</summary>
    Public NotInheritable Class Interaction

        Private Sub New()
        End Sub

        Private Shared ReadOnly TriggersProperty As DependencyProperty = DependencyProperty.RegisterAttached(
            "ShadowTriggers", GetType(TriggerCollection), GetType(Interaction), New FrameworkPropertyMetadata(Nothing, AddressOf OnCollectionChanged))

        Private Shared ReadOnly BehaviorsProperty As DependencyProperty = DependencyProperty.RegisterAttached(
            "ShadowBehaviors", GetType(BehaviorCollection), GetType(Interaction), New FrameworkPropertyMetadata(Nothing, AddressOf OnCollectionChanged))

        Public Shared Function GetTriggers(obj As DependencyObject) As TriggerCollection
            Dim triggers = DirectCast(obj.GetValue(TriggersProperty), TriggerCollection)
            If triggers Is Nothing Then
                triggers = New TriggerCollection()
                obj.SetValue(TriggersProperty, triggers)
            End If
            Return triggers
        End Function

        Public Shared Function GetBehaviors(obj As DependencyObject) As BehaviorCollection
            Dim behaviors = DirectCast(obj.GetValue(BehaviorsProperty), BehaviorCollection)
            If behaviors Is Nothing Then
                behaviors = New BehaviorCollection()
                obj.SetValue(BehaviorsProperty, behaviors)
            End If
            Return behaviors
        End Function

        Private Shared Sub OnCollectionChanged(obj As DependencyObject, e As DependencyPropertyChangedEventArgs)
            Dim oldCollection = TryCast(e.OldValue, IAttachedObject)
            Dim newCollection = TryCast(e.NewValue, IAttachedObject)
            If oldCollection IsNot Nothing AndAlso oldCollection.AssociatedObject IsNot Nothing Then oldCollection.Detach()
            If newCollection IsNot Nothing AndAlso obj IsNot Nothing Then newCollection.Attach(obj)
        End Sub
    End Class

    ''' <summary>Base of triggers: runs its Actions when fired.</summary>
    <ContentProperty("Actions")>
    Public MustInherit Class TriggerBase
        Inherits Animatable
        Implements IAttachedObject

        Private m_AssociatedObject As DependencyObject
        Private ReadOnly m_Actions As New TriggerActionCollection()

        Protected ReadOnly Property AssociatedObject As DependencyObject Implements IAttachedObject.AssociatedObject
            Get
                Return m_AssociatedObject
            End Get
        End Property

        Public ReadOnly Property Actions As TriggerActionCollection
            Get
                Return m_Actions
            End Get
        End Property

        Protected Sub InvokeActions(parameter As Object)
            For Each action As TriggerAction In m_Actions
                action.CallInvoke(parameter)
            Next
        End Sub

        Protected Overridable Sub OnAttached()
        End Sub

        Protected Overridable Sub OnDetaching()
        End Sub

        Public Sub Attach(dependencyObject As DependencyObject) Implements IAttachedObject.Attach
            If dependencyObject Is m_AssociatedObject Then Return
            If m_AssociatedObject IsNot Nothing Then Throw New InvalidOperationException("The trigger is already attached to another object.")
            WritePreamble()
            m_AssociatedObject = dependencyObject
            WritePostscript()
            m_Actions.Attach(dependencyObject)
            OnAttached()
        End Sub

        Public Sub Detach() Implements IAttachedObject.Detach
            OnDetaching()
            WritePreamble()
            m_AssociatedObject = Nothing
            WritePostscript()
            m_Actions.Detach()
        End Sub

        Protected Overrides Function CreateInstanceCore() As Freezable
            Return DirectCast(Activator.CreateInstance(Me.GetType()), Freezable)
        End Function
    End Class

    ''' <summary>Fires its actions when the named event of the source (by default the associated object) is raised.</summary>
    Public Class EventTrigger
        Inherits TriggerBase

        Public Shared ReadOnly EventNameProperty As DependencyProperty = DependencyProperty.Register(
            "EventName", GetType(String), GetType(EventTrigger), New FrameworkPropertyMetadata("Loaded", AddressOf OnEventNameChanged))

        Public Shared ReadOnly SourceObjectProperty As DependencyProperty = DependencyProperty.Register(
            "SourceObject", GetType(Object), GetType(EventTrigger), New PropertyMetadata(Nothing, AddressOf OnSourceObjectChanged))

        Private m_Source As Object
        Private m_Event As EventInfo
        Private m_Handler As [Delegate]

        Public Sub New()
        End Sub

        Public Sub New(eventName As String)
            Me.EventName = eventName
        End Sub

        Public Property EventName As String
            Get
                Return CStr(GetValue(EventNameProperty))
            End Get
            Set(value As String)
                SetValue(EventNameProperty, value)
            End Set
        End Property

        Public Property SourceObject As Object
            Get
                Return GetValue(SourceObjectProperty)
            End Get
            Set(value As Object)
                SetValue(SourceObjectProperty, value)
            End Set
        End Property

        Private Shared Sub OnEventNameChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            DirectCast(d, EventTrigger).Rehook()
        End Sub

        Private Shared Sub OnSourceObjectChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
            DirectCast(d, EventTrigger).Rehook()
        End Sub

        Protected Overrides Sub OnAttached()
            MyBase.OnAttached()
            Rehook()
        End Sub

        Protected Overrides Sub OnDetaching()
            Unhook()
            MyBase.OnDetaching()
        End Sub

        Private Sub Rehook()
            Unhook()
            Dim source = If(SourceObject, CObj(AssociatedObject))
            If source Is Nothing OrElse String.IsNullOrEmpty(EventName) Then Return
            Dim info = source.GetType().GetEvent(EventName)
            If info Is Nothing Then Throw New ArgumentException($"The event '{EventName}' is not found on {source.GetType().Name}.")
            Dim invokeMethod = info.EventHandlerType.GetMethod("Invoke")
            Dim parameters = invokeMethod.GetParameters()
            If parameters.Length <> 2 OrElse invokeMethod.ReturnType IsNot GetType(Void) Then
                Throw New ArgumentException($"The event '{EventName}' has no (sender, e) signature.")
            End If
            m_Handler = [Delegate].CreateDelegate(info.EventHandlerType, Me, GetType(EventTrigger).GetMethod(NameOf(OnEvent), BindingFlags.NonPublic Or BindingFlags.Instance))
            info.AddEventHandler(source, m_Handler)
            m_Source = source
            m_Event = info
        End Sub

        Private Sub Unhook()
            If m_Source IsNot Nothing AndAlso m_Event IsNot Nothing Then m_Event.RemoveEventHandler(m_Source, m_Handler)
            m_Source = Nothing
            m_Event = Nothing
            m_Handler = Nothing
        End Sub

        Private Sub OnEvent(sender As Object, eventArgs As EventArgs)
            InvokeActions(eventArgs)
        End Sub
    End Class

    ''' <summary>Base of actions that a trigger runs.</summary>
    Public MustInherit Class TriggerAction
        Inherits Animatable
        Implements IAttachedObject

        Public Shared ReadOnly IsEnabledProperty As DependencyProperty = DependencyProperty.Register(
            "IsEnabled", GetType(Boolean), GetType(TriggerAction), New FrameworkPropertyMetadata(True))

        Private ReadOnly m_AssociatedType As Type
        Private m_AssociatedObject As DependencyObject

        Friend Sub New(associatedType As Type)
            m_AssociatedType = associatedType
        End Sub

        Public Property IsEnabled As Boolean
            Get
                Return CBool(GetValue(IsEnabledProperty))
            End Get
            Set(value As Boolean)
                SetValue(IsEnabledProperty, value)
            End Set
        End Property

        Protected ReadOnly Property AssociatedObject As DependencyObject Implements IAttachedObject.AssociatedObject
            Get
                Return m_AssociatedObject
            End Get
        End Property

        Friend Sub CallInvoke(parameter As Object)
            If IsEnabled Then Invoke(parameter)
        End Sub

        Protected MustOverride Sub Invoke(parameter As Object)

        Protected Overridable Sub OnAttached()
        End Sub

        Protected Overridable Sub OnDetaching()
        End Sub

        Public Sub Attach(dependencyObject As DependencyObject) Implements IAttachedObject.Attach
            If dependencyObject Is m_AssociatedObject Then Return
            If m_AssociatedObject IsNot Nothing Then Throw New InvalidOperationException("The action is already attached to another object.")
            If dependencyObject IsNot Nothing AndAlso Not m_AssociatedType.IsAssignableFrom(dependencyObject.GetType()) Then
                Throw New InvalidOperationException($"{Me.GetType().Name} can only be attached to a {m_AssociatedType.Name}.")
            End If
            WritePreamble()
            m_AssociatedObject = dependencyObject
            WritePostscript()
            OnAttached()
        End Sub

        Public Sub Detach() Implements IAttachedObject.Detach
            OnDetaching()
            WritePreamble()
            m_AssociatedObject = Nothing
            WritePostscript()
        End Sub

        Protected Overrides Function CreateInstanceCore() As Freezable
            Return DirectCast(Activator.CreateInstance(Me.GetType()), Freezable)
        End Function
    End Class

    ''' <summary>An action for objects of type T.</summary>
    Public MustInherit Class TriggerAction(Of T As DependencyObject)
        Inherits TriggerAction

        Protected Sub New()
            MyBase.New(GetType(T))
        End Sub

        Protected Shadows ReadOnly Property AssociatedObject As T
            Get
                Return DirectCast(MyBase.AssociatedObject, T)
            End Get
        End Property
    End Class

    ''' <summary>An action that works on a Target: TargetObject if set, else the element named TargetName, else the associated object.</summary>
    Public MustInherit Class TargetedTriggerAction(Of T As Class)
        Inherits TriggerAction

        Public Shared ReadOnly TargetObjectProperty As DependencyProperty = DependencyProperty.Register(
            "TargetObject", GetType(Object), GetType(TargetedTriggerAction(Of T)), New FrameworkPropertyMetadata(Nothing))

        Public Shared ReadOnly TargetNameProperty As DependencyProperty = DependencyProperty.Register(
            "TargetName", GetType(String), GetType(TargetedTriggerAction(Of T)), New FrameworkPropertyMetadata(Nothing))

        Protected Sub New()
            MyBase.New(GetType(DependencyObject))
        End Sub

        Public Property TargetObject As Object
            Get
                Return GetValue(TargetObjectProperty)
            End Get
            Set(value As Object)
                SetValue(TargetObjectProperty, value)
            End Set
        End Property

        Public Property TargetName As String
            Get
                Return CStr(GetValue(TargetNameProperty))
            End Get
            Set(value As String)
                SetValue(TargetNameProperty, value)
            End Set
        End Property

        Protected ReadOnly Property Target As T
            Get
                If TargetObject IsNot Nothing Then Return TryCast(TargetObject, T)
                Dim element = TryCast(AssociatedObject, FrameworkElement)
                If Not String.IsNullOrEmpty(TargetName) AndAlso element IsNot Nothing Then Return TryCast(element.FindName(TargetName), T)
                Return TryCast(AssociatedObject, T)
            End Get
        End Property
    End Class

    ''' <summary>Runs a command (with CommandParameter, else the event args as EventArgsConverter turns them, or as they are when PassEventArgsToCommand) when triggered.</summary>
    Public NotInheritable Class InvokeCommandAction
        Inherits TriggerAction(Of DependencyObject)

        Public Shared ReadOnly CommandProperty As DependencyProperty = DependencyProperty.Register(
            "Command", GetType(ICommand), GetType(InvokeCommandAction), Nothing)

        Public Shared ReadOnly CommandParameterProperty As DependencyProperty = DependencyProperty.Register(
            "CommandParameter", GetType(Object), GetType(InvokeCommandAction), Nothing)

        Public Shared ReadOnly PassEventArgsToCommandProperty As DependencyProperty = DependencyProperty.Register(
            "PassEventArgsToCommand", GetType(Boolean), GetType(InvokeCommandAction), New PropertyMetadata(False))

        Public Shared ReadOnly EventArgsConverterProperty As DependencyProperty = DependencyProperty.Register(
            "EventArgsConverter", GetType(System.Windows.Data.IValueConverter), GetType(InvokeCommandAction), Nothing)

        Public Shared ReadOnly EventArgsConverterParameterProperty As DependencyProperty = DependencyProperty.Register(
            "EventArgsConverterParameter", GetType(Object), GetType(InvokeCommandAction), Nothing)

        Public Property Command As ICommand
            Get
                Return DirectCast(GetValue(CommandProperty), ICommand)
            End Get
            Set(value As ICommand)
                SetValue(CommandProperty, value)
            End Set
        End Property

        Public Property CommandParameter As Object
            Get
                Return GetValue(CommandParameterProperty)
            End Get
            Set(value As Object)
                SetValue(CommandParameterProperty, value)
            End Set
        End Property

        Public Property PassEventArgsToCommand As Boolean
            Get
                Return CBool(GetValue(PassEventArgsToCommandProperty))
            End Get
            Set(value As Boolean)
                SetValue(PassEventArgsToCommandProperty, value)
            End Set
        End Property

        Public Property EventArgsConverter As System.Windows.Data.IValueConverter
            Get
                Return DirectCast(GetValue(EventArgsConverterProperty), System.Windows.Data.IValueConverter)
            End Get
            Set(value As System.Windows.Data.IValueConverter)
                SetValue(EventArgsConverterProperty, value)
            End Set
        End Property

        Public Property EventArgsConverterParameter As Object
            Get
                Return GetValue(EventArgsConverterParameterProperty)
            End Get
            Set(value As Object)
                SetValue(EventArgsConverterParameterProperty, value)
            End Set
        End Property

        Protected Overrides Sub Invoke(parameter As Object)
            If AssociatedObject Is Nothing OrElse Command Is Nothing Then Return
            Dim commandParameter = If(Me.CommandParameter, EventArgsConverter?.Convert(parameter, GetType(Object), EventArgsConverterParameter, Globalization.CultureInfo.CurrentCulture))
            If commandParameter Is Nothing AndAlso PassEventArgsToCommand Then commandParameter = parameter
            If Command.CanExecute(commandParameter) Then Command.Execute(commandParameter)
        End Sub
    End Class

End Namespace
