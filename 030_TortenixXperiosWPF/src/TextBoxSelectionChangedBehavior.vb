' Copies a TextBox's selection start and length into two bindable dependency properties, and
' pushes bound start values back into the box. The box's SelectionChanged event writes both
' properties. Each property's change callback raises PropertyChanged. Only the start callback
' writes to the TextBox, so a bound length value never moves the selection.
Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.Xaml.Behaviors

Public Class TextBoxSelectionChangedBehavior
    Inherits Behavior(Of TextBox)
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' The handler added here is removed again in OnDetaching, so a detached behavior stops writing
    ''' the properties.
    ''' </summary>
    Protected Overrides Sub OnAttached()
        MyBase.OnAttached()
        AddHandler AssociatedObject.SelectionChanged, AddressOf SelectionChanged
    End Sub

    Protected Overrides Sub OnDetaching()
        MyBase.OnDetaching()
        RemoveHandler AssociatedObject.SelectionChanged, AddressOf SelectionChanged
    End Sub

    ''' <summary>
    ''' Defaults to 0. WPF calls the change callback only when the value really differs, so
    ''' reselecting at the same start raises nothing.
    ''' </summary>
    Public Shared ReadOnly SelectionStartProperty As DependencyProperty = DependencyProperty.Register(
    "SelectionStart",
    GetType(Integer),
    GetType(TextBoxSelectionChangedBehavior),
    New FrameworkPropertyMetadata(0, AddressOf OnSelectionStartChanged))

    Public Property SelectionStart As Integer
        Get
            Return GetValue(SelectionStartProperty)
        End Get
        Set(ByVal value As Integer)
            SetValue(SelectionStartProperty, value)
        End Set
    End Property

    Private Shared Sub OnSelectionStartChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim oldSelectionStart As Integer = e.OldValue
        Dim newSelectionStart As Integer = CType(d, TextBoxSelectionChangedBehavior).SelectionStart
        CType(d, TextBoxSelectionChangedBehavior).OnSelectionStartChanged(oldSelectionStart, newSelectionStart)
    End Sub

    Protected Overridable Sub OnSelectionStartChanged(ByVal oldSelectionStart As Integer, ByVal newSelectionStart As Integer)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("SelectionStart"))
        ' This comparison breaks the loop. When the change came from the TextBox itself, the
        ' values already match and the box is left untouched.
        If AssociatedObject.SelectionStart <> newSelectionStart Then
            AssociatedObject.SelectionStart = newSelectionStart
        End If
    End Sub

    Public Shared ReadOnly SelectionLengthProperty As DependencyProperty = DependencyProperty.Register(
    "SelectionLength",
    GetType(Integer),
    GetType(TextBoxSelectionChangedBehavior),
    New FrameworkPropertyMetadata(0, AddressOf OnSelectionLengthChanged))

    Public Property SelectionLength As Integer
        Get
            Return GetValue(SelectionLengthProperty)
        End Get
        Set(ByVal value As Integer)
            SetValue(SelectionLengthProperty, value)
        End Set
    End Property

    Private Shared Sub OnSelectionLengthChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim oldSelectionLength As Integer = e.OldValue
        Dim newSelectionLength As Integer = CType(d, TextBoxSelectionChangedBehavior).SelectionLength
        CType(d, TextBoxSelectionChangedBehavior).OnSelectionLengthChanged(oldSelectionLength, newSelectionLength)
    End Sub

    Protected Overridable Sub OnSelectionLengthChanged(ByVal oldSelectionLength As Integer, ByVal newSelectionLength As Integer)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("SelectionLength"))

    End Sub

    ''' <summary>
    ''' Start is written before length, so SelectionStart listeners still see the old length. For
    ''' example, selecting 3 characters from index 5 sets start to 5 first and length to 3
    ''' afterwards.
    ''' </summary>
    Private Sub SelectionChanged(sender As Object, e As RoutedEventArgs)
        Me.SelectionStart = CType(e.Source, TextBox).SelectionStart
        Me.SelectionLength = CType(e.Source, TextBox).SelectionLength
    End Sub


    ''' <summary>
    ''' Raised only by the two change callbacks, with the changed property's name as the argument.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged


End Class
