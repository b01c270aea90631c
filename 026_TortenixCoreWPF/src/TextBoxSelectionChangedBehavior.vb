' Mirrors a TextBox's selection into two bindable dependency properties. SelectionChanged on the
' TextBox copies SelectionStart and SelectionLength into the properties; each property change
' raises PropertyChanged, and a new SelectionStart coming from a binding is also pushed back into
' the TextBox, while SelectionLength only flows outward.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.Xaml.Behaviors

Public Class TextBoxSelectionChangedBehavior
    Inherits Behavior(Of TextBox)
    Implements INotifyPropertyChanged


    ''' <summary>
    ''' The metadata is built without BindsTwoWayByDefault, so a binding must state Mode=TwoWay for
    ''' selection changes to reach its source.
    ''' </summary>
    Public Shared ReadOnly SelectionStartProperty As DependencyProperty =
       DependencyProperty.Register("SelectionStart", GetType(Integer), GetType(TextBoxSelectionChangedBehavior),
       New FrameworkPropertyMetadata(0, New PropertyChangedCallback(AddressOf OnSelectionStartChanged)))
    Public Shared ReadOnly SelectionLengthProperty As DependencyProperty =
  DependencyProperty.Register("SelectionLength", GetType(Integer), GetType(TextBoxSelectionChangedBehavior),
  New FrameworkPropertyMetadata(0, New PropertyChangedCallback(AddressOf OnSelectionLengthChanged)))

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The base class sets AssociatedObject before this runs; OnDetaching removes the same handler
    ''' so the behavior stops updating once detached.
    ''' </summary>
    Protected Overrides Sub OnAttached()
        MyBase.OnAttached()
        AddHandler AssociatedObject.SelectionChanged, AddressOf SelectionChanged

    End Sub

    Protected Overrides Sub OnDetaching()
        MyBase.OnDetaching()
        RemoveHandler AssociatedObject.SelectionChanged, AddressOf SelectionChanged

    End Sub

    Public Property SelectionStart As Integer
        Get
            Return GetValue(SelectionStartProperty)
        End Get
        Set(value As Integer)
            SetValue(SelectionStartProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Runs only when the stored value actually changes, so writing the same start back does not
    ''' reach the instance method.
    ''' </summary>
    Private Shared Sub OnSelectionStartChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        With CType(d, TextBoxSelectionChangedBehavior)
            .OnSelectionStartChanged(
                CStr(e.OldValue),
                .SelectionStart)

        End With
    End Sub

    Protected Overridable Sub OnSelectionStartChanged(
oldSelectionStart As Integer,
newSelectionStart As Integer)

        ' Raise the PropertyChanged event so bindings can 
        ' use the property as a source.

        RaiseEvent PropertyChanged(
      Me, New PropertyChangedEventArgs(NameOf(SelectionStart)))

        ' This comparison breaks the loop: setting the TextBox start raises SelectionChanged,
        ' which writes the same value back, and the unchanged property raises no further callback.
        If (AssociatedObject.SelectionStart <> newSelectionStart) Then
            ' The property value changed, so update the 
            ' Selection to match the property value.
            AssociatedObject.SelectionStart = newSelectionStart
        End If
    End Sub
    Public Property SelectionLength As Integer
        Get
            Return GetValue(SelectionLengthProperty)
        End Get
        Set(value As Integer)
            SetValue(SelectionLengthProperty, value)
        End Set
    End Property
    Private Shared Sub OnSelectionLengthChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        With CType(d, TextBoxSelectionChangedBehavior)
            .OnSelectionLengthChanged(
                CStr(e.OldValue),
                .SelectionLength)
        End With
    End Sub

    Protected Overridable Sub OnSelectionLengthChanged(
oldSelectionLength As Integer,
newSelectionLength As Integer)

        ' Raise the PropertyChanged event so bindings can 
        ' use the property as a source.
        RaiseEvent PropertyChanged(
      Me, New PropertyChangedEventArgs(NameOf(SelectionLength)))
    End Sub
    ''' <summary>
    ''' e.Source must be a TextBox, which holds for the attached box; both values are read from it
    ''' after the selection has changed.
    ''' </summary>
    Private Sub SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.SelectionStart = DirectCast(e.Source, System.Windows.Controls.TextBox).SelectionStart
        Me.SelectionLength = DirectCast(e.Source, System.Windows.Controls.TextBox).SelectionLength
    End Sub
End Class
