' Supplies ICommand objects built from delegates. GenericCommand answers three factory interfaces
' with identical signatures and returns either a plain delegate command or a text-box command,
' typed as Object. NativeCommand forwards CanExecute and Execute straight to the stored predicate
' and action. NativeTextChangedCommand expects key event arguments from a bound TextBox and passes
' its action the binding path rather than the event parameter.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Threading

''' <summary>
''' Generic Command Framework Go from top to bottom.
''' </summary>

Public Interface ICommandFactory
    Function CreateCommandInstance(action As Action(Of Object), predicate As Func(Of Object, Boolean)) As Object
    Function CreateTextChangedCommandInstance(action As Action(Of Object), predicate As Func(Of Object, Boolean)) As Object
End Interface

Public Class GenericCommand
    Implements ICommandFactory, Global.Tortenix.Core.ICommandFactory, Global.Tortenix.Xperios.Core.ICommandFactory

    ''' <summary>
    ''' One method body serves all three interfaces, so every factory hands out the same command
    ''' type.
    ''' </summary>
    Public Function CreateCommandInstance(action As Action(Of Object), predicate As Func(Of Object, Boolean)) As Object Implements ICommandFactory.CreateCommandInstance, Global.Tortenix.Core.ICommandFactory.CreateCommandInstance, Global.Tortenix.Xperios.Core.ICommandFactory.CreateCommandInstance
        Return New NativeCommand(action, predicate)
    End Function

    Public Function CreateTextChangedCommandInstance(action As Action(Of Object), predicate As Func(Of Object, Boolean)) As Object Implements ICommandFactory.CreateTextChangedCommandInstance, Global.Tortenix.Core.ICommandFactory.CreateTextChangedCommandInstance, Global.Tortenix.Xperios.Core.ICommandFactory.CreateTextChangedCommandInstance
        Return New NativeTextChangedCommand(action, predicate)
    End Function


End Class

Partial Public Class NativeCommand
    Implements ICommand
    Private ReadOnly CommandAction As Action(Of Object)
    Private ReadOnly CommandPredicate As Func(Of Object, Boolean)

    ''' <summary>
    ''' Both delegates are invoked without a null check, so callers must supply a predicate and an
    ''' action.
    ''' </summary>
    Sub New(action As Action(Of Object), predicate As Func(Of Object, Boolean))
        Me.CommandAction = action
        Me.CommandPredicate = predicate
    End Sub


    Public Function CanExecute(parameter As Object) As Boolean Implements ICommand.CanExecute
        Return CommandPredicate.Invoke(parameter)
    End Function

    Public Sub Execute(parameter As Object) Implements ICommand.Execute
        CommandAction.Invoke(parameter)
    End Sub

    Public Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged
End Class

Public Class NativeTextChangedCommand
    Implements ICommand
    Private ReadOnly CommandAction As Action(Of Object)
    Private ReadOnly CommandPredicate As Func(Of Object, Boolean)

    Sub New(action As Action(Of Object), predicate As Func(Of Object, Boolean))
        Me.CommandAction = action
        Me.CommandPredicate = predicate
    End Sub


    Public Function CanExecute(parameter As Object) As Boolean Implements ICommand.CanExecute
        Return CommandPredicate.Invoke(parameter)
    End Function

    Public Sub Execute(parameter As Object) Implements ICommand.Execute
        ' The parameter must be KeyEventArgs whose Source is a TextBox, or DirectCast throws; the
        ' binding on Text is read, and an unbound box does nothing.
        Dim e As System.Windows.Data.Binding = System.Windows.Data.BindingOperations.GetBinding(DirectCast(DirectCast(parameter, KeyEventArgs).Source, TextBox), TextBox.TextProperty)
        If e IsNot Nothing Then
            ' The path string becomes the action's argument: a Text bound to {Binding
            ' CustomerName} calls the action with "CustomerName".
            Dim _PropertyName As String = e.Path.Path
            CommandAction.Invoke(_PropertyName)
        End If
    End Sub

    Public Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged
End Class
